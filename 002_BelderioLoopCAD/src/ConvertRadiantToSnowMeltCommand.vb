''' <summary>
''' Turns a radiant heating document into a snow melt project inside one transaction. It sets the
''' snow melt flag and a manual snow melt method. On each floorplan it then replaces every wall with
''' a snow melt edge along the same vector, deletes the rooms and switches the structure type to
''' snow melt. Finally it assigns a fixed snow melt location. CanExecute allows this only when a
''' document is open and is not already a snow melt project.
''' </summary>
Public Class ConvertRadiantToSnowMeltCommand
    Inherits Belderio.CAD.Application.CommandBase

    Public Overrides Function CanExecute() As Boolean
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            Return Not CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject
        Else
            Return False
        End If
    End Function

    Public Overrides Sub Execute()
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            CAD.Application.App.AW.BeginTransaction("Convert to snowmelt")
            CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject = True
            CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.SnowMeltMethodID = "MANUALSNOWMELT"
            For Each floorplan As CAD.Document.FloorplanDrawing In CAD.Application.App.AW.CurrentDocument.Floorplans
                Dim vectorCollection As New CAD.Geometry.VectorCollection
                For Each wall As CAD.Document.DrawingEntities.Wall In floorplan.Walls
                    ' The wall's vector is cloned and stored before the wall is deleted, and edges
                    ' are built from these stored vectors only after all walls and rooms are gone.
                    Dim vector As CAD.Geometry.Vector = wall.Vector.Clone
                    vectorCollection.Add(vector)
                    wall.Delete()
                Next
                For Each room As CAD.Document.DrawingEntities.Room In floorplan.Rooms
                    room.Delete()
                Next
                ' Update is called once after the removals and again after the new edges are
                ' added.
                floorplan.Update()

                floorplan.Settings.StructureType = HeatLoss.FloorplanStructureType.Snowmelt

                For Each vector As CAD.Geometry.Vector In vectorCollection
                    Dim newEdge As New CAD.Document.DrawingEntities.EdgeBase(vector)
                    floorplan.AddSnowMeltEdge(newEdge)
                Next
                floorplan.Update()
            Next
            ' The location is looked up by a fixed key in the snow melt data, so every converted
            ' document gets the same location.
            CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation = HeatLoss.ASHRAE.SnowMelting.SnowMeltData.Locations().Item("725370")
            CAD.Application.App.AW.CommitTransaction()
        End If
    End Sub

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Convert Radiant To Snow Melt"
        End Get
    End Property

End Class
