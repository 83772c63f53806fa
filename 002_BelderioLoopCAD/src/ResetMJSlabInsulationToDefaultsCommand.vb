' Resets Manual J slab insulation R-values on rooms and quick design areas to a supplied default,
' and reports whether any of them differ. Execute compares each room's and quick design area's
' value with the stored default, floorplan by floorplan, and clears the ones that differ inside a
' single transaction. DoCustomizationsExist runs the same comparison without changing anything and
' stops at the first difference.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss

Public Class ResetMJSlabInsulationToDefaultsCommand
    Inherits CommandBase

    ''' <summary>
    ''' Default R-value measure that every slab insulation value is compared against.
    ''' </summary>
    Private _insulation As Units.Measure(Of Units.UnitRValue)

    Public Sub New(Insulation As Units.Measure(Of Units.UnitRValue))
        _insulation = Insulation
    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return If(App.AW.CurrentDocument Is Nothing, False, True)
    End Function

    Public Overrides Sub Execute()
        If App.AW.CurrentDocument IsNot Nothing Then
            'This round, handles the Rooms
            App.AW.BeginTransaction("Reset Slab Insulation Settings")
            For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                For Each thisRoom As Room In floorplan.Rooms
                    'If this is ManualJ, only reset Slab insulation settings.
                    If thisRoom.JSlabInsulation.ApproxEqualTo(_insulation, 0.0000001) = False Then
                        thisRoom.OpenForWrite()
                        'reset to default settings
                        thisRoom.JSlabInsulation = Nothing
                    End If
                Next

                'handles the quick design areas.
                For Each qda As QuickDesignArea In floorplan.QuickDesignAreas()
                    'If this is ManualJ, only reset Slab insulation settings.
                    If qda.Constructions.SlabInsulation.ApproxEqualTo(_insulation, 0.0000001) = False Then
                        qda.OpenForWrite()
                        'reset to default settings
                        qda.Constructions.SlabInsulation = Nothing
                    End If
                Next
            Next
            ' The commit happens once, after every floorplan has been processed.
            App.AW.CommitTransaction()

        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Slab Insulation"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Resets existing slab inulation to default settings."
        End Get
    End Property

    Public Shared Function DoCustomizationsExist(Insulation As Units.Measure(Of Units.UnitRValue)) As Boolean
        If App.AW.CurrentDocument IsNot Nothing Then
            ' Floorplan documents check only rooms and any other document type checks only quick
            ' design areas, while Execute resets both.
            If App.AW.CurrentDocument.DocumentType = DocumentType.Floorplan Then
                For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    For Each thisRoom As Room In floorplan.Rooms
                        If thisRoom.JSlabInsulation.ApproxEqualTo(Insulation, 0.0000001) = False Then
                            Return True
                        End If
                    Next
                Next
            Else
                For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    'handles the quick design areas.
                    For Each qda As QuickDesignArea In floorplan.QuickDesignAreas()
                        If qda.Constructions.SlabInsulation.ApproxEqualTo(Insulation, 0.0000001) = False Then
                            Return True
                        End If
                    Next
                Next
            End If

            ' With no document open, control reaches End Function and the default False is
            ' returned.
            Return False
        End If
    End Function

End Class
