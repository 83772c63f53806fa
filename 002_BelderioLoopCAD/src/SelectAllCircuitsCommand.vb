' Replaces the selection with every circuit entity on the current floorplan and then redraws the
' view. CanExecute requires both an open document and a current floorplan, but Execute checks only
' the document, so it depends on that precondition.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Public Class SelectAllCircuitsCommand
    Inherits CommandBase

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Select All Circuits"
        End Get
    End Property

    Public Overrides Sub Execute()
        If Not App.AW.CurrentDocument Is Nothing Then
            App.AW.CurrentDocument.SelectedObjects.Clear()
            App.AW.CurrentDocument.SelectedObjects = App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(Circuit))
            App.AW.MainForm.CurrentView.RefreshView()
        End If
    End Sub

    Public Overrides Function CanExecute() As Boolean
        If Not App.AW.CurrentDocument Is Nothing Then
            Return Not App.AW.CurrentDocument.CurrentFloorplan Is Nothing
        Else
            Return False
        End If
    End Function
End Class
