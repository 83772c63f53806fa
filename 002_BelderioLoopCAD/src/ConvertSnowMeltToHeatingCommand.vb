''' <summary>
''' Turns a snow melt project back into a heating project inside one transaction. It clears the snow
''' melt flag and empties the heat loss method. On each floorplan it then turns every snow melt edge
''' into a wall on the same vector, deletes the snow melt areas and sets the structure type to
''' unheated basement. CanExecute allows this only when the open document is a snow melt project.
''' </summary>
Public Class ConvertSnowMeltToHeatingCommand
    Inherits Belderio.CAD.Application.CommandBase

    Public Overrides Function CanExecute() As Boolean
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            Return CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject
        Else
            Return False
        End If
    End Function

    Public Overrides Sub Execute()
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            CAD.Application.App.AW.BeginTransaction("Convert to Heating")
            CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject = False
            ' The heat loss method is left empty rather than set to any particular method.
            CAD.Application.App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = String.Empty

            For Each floorplan As CAD.Document.FloorplanDrawing In CAD.Application.App.AW.CurrentDocument.Floorplans
                Dim vectorCollection As New CAD.Geometry.VectorCollection
                Dim edge As CAD.Document.DrawingEntities.EdgeBase
                For Each edge In floorplan.SnowMeltEdges
                    ' Vectors are cloned and collected before the edges are deleted, because walls
                    ' are built only after all removals and the first Update.
                    Dim vector As CAD.Geometry.Vector = edge.Vector.Clone
                    vectorCollection.Add(vector)
                    edge.Delete()
                Next
                For Each area As CAD.Document.DrawingEntities.SnowMeltArea In floorplan.SnowMeltAreas
                    area.Delete()
                Next
                floorplan.Update()

                floorplan.Settings.StructureType = HeatLoss.FloorplanStructureType.UnheatedBasement

                For Each vector As CAD.Geometry.Vector In vectorCollection
                    Dim newWall As New CAD.Document.DrawingEntities.Wall(vector)
                    floorplan.AddWall(newWall)
                Next
                floorplan.Update()
            Next
            CAD.Application.App.AW.CommitTransaction()
        End If
    End Sub

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Convert Snow Melt To Heating"
        End Get
    End Property
End Class
