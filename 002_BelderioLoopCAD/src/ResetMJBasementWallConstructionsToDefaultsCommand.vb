' Resets Manual J below-grade wall constructions back to a supplied default, and reports whether
' any of them differ from it. The constructor stores the default. Execute walks every floorplan's
' walls and then its quick design areas inside one transaction. The shared DoCustomizationsExist
' runs the same comparison without changing anything, so a caller can decide whether the command
' is worth offering.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss

Public Class ResetMJBasementWallConstructionsToDefaultsCommand
    Inherits CommandBase

    ''' <summary>
    ''' Default construction that every wall and quick design area is compared against through
    ''' IsEqualTo; it is never modified here.
    ''' </summary>
    Private _construction As ManualJ.JWallBelowGradeConstruction

    Public Sub New(Construction As ManualJ.JWallBelowGradeConstruction)
        _construction = Construction
    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return If(App.AW.CurrentDocument Is Nothing, False, True)
    End Function

    Public Overrides Sub Execute()
        If App.AW.CurrentDocument IsNot Nothing Then
            ' One transaction wraps every change, so the whole reset is committed together at the
            ' end.
            App.AW.BeginTransaction("Reset Wall Settings")
            For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                For Each thisWall As Wall In floorplan.Walls
                    ' Only walls that differ from the default are opened for write, so matching
                    ' walls are left untouched.
                    If thisWall.BasementWallConstruction.IsEqualTo(_construction) = False Then
                        thisWall.OpenForWrite()
                        'reset to default settings
                        thisWall.BasementWallConstruction = Nothing
                    End If
                Next
            Next
            'handles the quick design areas.
            For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                ' Quick design areas are handled in a second pass over the same floorplans, after
                ' every wall has been processed.
                For Each qda As QuickDesignArea In floorplan.QuickDesignAreas
                    If qda.Constructions.BasementWall.IsEqualTo(_construction) = False Then
                        qda.OpenForWrite()
                        'reset to default settings
                        qda.Constructions.BasementWall = Nothing
                    End If
                Next
            Next
            App.AW.CommitTransaction()
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Basement Walls"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Resets existing basement walls to the default settings."
        End Get
    End Property

    Public Shared Function DoCustomizationsExist(Construction As ManualJ.JWallBelowGradeConstruction) As Boolean
        If App.AW.CurrentDocument IsNot Nothing Then
            ' For floorplan documents only walls are checked, and for any other document type only
            ' quick design areas, while Execute resets both; the first mismatch returns True at
            ' once.
            If App.AW.CurrentDocument.DocumentType = DocumentType.Floorplan Then
                For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    For Each thisWall As Wall In floorplan.Walls
                        If thisWall.BasementWallConstruction.IsEqualTo(Construction) = False Then
                            Return True
                        End If
                    Next
                Next
            Else
                For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    'handles the quick design areas.
                    For Each qda As QuickDesignArea In floorplan.QuickDesignAreas
                        If qda.Constructions.BasementWall.IsEqualTo(Construction) = False Then
                            Return True
                        End If
                    Next
                Next
            End If

            ' Reached when nothing differs; with no document open the function ends without a
            ' Return and yields the default False.
            Return False
        End If
    End Function

End Class
