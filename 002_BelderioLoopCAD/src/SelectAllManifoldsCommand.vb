' Clears the selection and refills it with every manifold entity on the current floorplan. Execute
' checks only that a document is open, so a current floorplan must also exist.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Public Class SelectAllManifoldsCommand
    Inherits CommandBase

    Public Overrides Sub Execute()
        If Not App.AW.CurrentDocument Is Nothing Then
            App.AW.CurrentDocument.SelectedObjects.Clear()
            App.AW.CurrentDocument.SelectedObjects = App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(Manifold))
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Select All Manifolds"
        End Get
    End Property
End Class
