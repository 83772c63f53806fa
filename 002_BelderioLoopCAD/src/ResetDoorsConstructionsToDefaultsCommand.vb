' Provides a command that clears per-door construction overrides in the current document, plus a
' shared check that reports whether any door construction differs from a given one. Execute and
' DoCustomizationsExist both reach the open document through App.AW.CurrentDocument and compare
' each door construction with a BuildingConstruction supplied from outside. Execute visits
' floor-plan doors and quick design areas in one transaction. The check looks only at floor-plan
' doors for AccurateH documents and only at quick design areas for other types.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.HeatlossSurfaces
Imports Belderio.CAD.Document.GenericHeatlossSurfaces
Imports Belderio.HeatLoss
Public Class ResetDoorsConstructionsToDefaultsCommand
    Inherits CommandBase
    ''' <summary>
    ''' Construction the doors are compared against; set once by the constructor and read by
    ''' Execute.
    ''' </summary>
    Private buildingConstruction As BuildingConstruction
    Public Sub New(construction As BuildingConstruction)
        buildingConstruction = construction
    End Sub

    Public Overrides Function CanExecute() As Boolean
        ' Enabled only while a document is open; Execute repeats the same test before editing.
        Return If(Belderio.CAD.Application.App.AW.CurrentDocument IsNot Nothing, True, False)
    End Function

    Public Overloads Overrides Sub Execute()
        If Belderio.CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            ' All edits below happen inside this transaction, which is committed once after every
            ' floor has been visited.
            App.AW.BeginTransaction("Reset Door Settings")
            For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans

                'doors on floor plan
                For Each door As Door In floor.Entities.EntitiesByType(GetType(Door))
                    ' Only doors whose construction differs are opened for write and cleared to
                    ' Nothing, so matching doors are left untouched.
                    If Not door.Construction.IsEqualTo(Me.buildingConstruction) Then
                        door.OpenForWrite()
                        door.Construction = Nothing
                    End If
                Next
                For Each area As QuickDesignArea In floor.QuickDesignAreas
                    ' Quick design areas are processed here for every document type, while
                    ' DoCustomizationsExist reads them only for non-AccurateH documents.
                    If Not area.Constructions.Door.IsEqualTo(Me.buildingConstruction) Then
                        area.OpenForWrite()
                        area.Constructions.Door = Nothing
                    End If

                Next
            Next

            App.AW.CommitTransaction()
        End If

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Existing Doors"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Resets existing doors to the default settings."
        End Get
    End Property

    Public Shared Function DoCustomizationsExist(construction As BuildingConstruction) As Boolean
        If Belderio.CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            If Belderio.CAD.Application.App.AW.CurrentDocument.DocumentType = DocumentType.AccurateH Then

                For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans

                    'doors on floor plan
                    For Each door As Door In floor.Entities.EntitiesByType(GetType(Door))
                        ' Returns True at the first mismatch; with two floors where only the
                        ' second has a differing door, the first floor is scanned fully before
                        ' that door ends the search.
                        If Not door.Construction.IsEqualTo(construction) Then
                            Return True
                        End If
                    Next
                Next
            Else
                For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans
                    For Each area As QuickDesignArea In floor.QuickDesignAreas
                        If Not area.Constructions.Door.IsEqualTo(construction) Then
                            Return True
                        End If
                    Next
                Next
            End If
        End If


        Return False
    End Function

End Class
