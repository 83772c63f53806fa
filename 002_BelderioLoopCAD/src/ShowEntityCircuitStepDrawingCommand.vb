' Selects a single floorplan entity, switches to that entity's floorplan when the document
' contains it, shows the circuit step view and zooms to the selection; nothing happens without an
' open document.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application

Public Class ShowEntityCircuitStepDrawingCommand
    Inherits CommandBase

#Region "Constructors"
    Public Sub New(ByVal entity As FloorplanEntity)
        _floorplanEntity = entity
    End Sub
#End Region

#Region "Properties"
    Private _floorplanEntity As FloorplanEntity

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Show In Drawing"
        End Get
    End Property
#End Region

#Region "Methods"
    Public Overrides Sub Execute()
        If App.AW.CurrentDocument IsNot Nothing Then
            App.AW.CurrentDocument.SelectedObjects.Clear()
            ' After the Clear, this makes the stored entity the only selected object.
            CType(App.AW.CurrentDocument.SelectedObjects, ICollection(Of CADEntity)).Add(_floorplanEntity)
            If Not App.AW.CurrentDocument.CurrentFloorplan Is _floorplanEntity.Floorplan Then
                'if selection is on a different floorplan
                If App.AW.CurrentDocument.Floorplans.Contains(_floorplanEntity.Floorplan) Then
                    App.AW.CurrentDocument.CurrentFloorplan = _floorplanEntity.Floorplan
                End If
            End If
            'set view to circuitstep
            App.AW.MainForm.ShowViewByName(CircuitStep.Name)
            ' Runs after the selection, floorplan and view are set, so it sees that state.
            Dim zoomCommand As New ZoomSelectedCommand
            zoomCommand.Execute()
        End If
    End Sub
#End Region

End Class
