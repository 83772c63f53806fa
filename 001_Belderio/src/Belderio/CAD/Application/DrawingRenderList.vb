Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering

Namespace Belderio.CAD.Application

    ''' <summary>Builds the render list a drawing is shown and printed with.</summary>
    Public NotInheritable Class DrawingRenderList

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The render list of drawing through renderViews: each view adds to the drawing's list
        ''' before and after its entities, and to each visible entity's own list before and after
        ''' the entity's own drawing (an entity any view hides is left out).
        ''' </summary>
        Public Shared Function Build(ByVal drawing As CADDrawing, ByVal renderViews As IEnumerable(Of IRenderView)) As EntityList2D
            Dim views = If(renderViews, Enumerable.Empty(Of IRenderView)()).ToList()
            Dim result As New EntityList2D
            For Each v In views
                v.BeforeRenderDrawing(drawing, result)
            Next
            For Each entity As CADEntity In drawing.Entities
                If views.Any(Function(v) Not CBool(v.IsEntityVisible(entity))) Then Continue For
                Dim own As New EntityList2D
                For Each v In views
                    v.BeforeRenderEntity(entity, own)
                Next
                entity.DoRender2D(own, EntityRenderingContext.Normal)
                For Each v In views
                    v.AfterRenderEntity(entity, own)
                Next
                result.AddRange(own)
            Next
            For Each v In views
                v.AfterRenderDrawing(drawing, result)
            Next
            Dim floorplan = TryCast(drawing, FloorplanDrawing)
            If floorplan IsNot Nothing AndAlso floorplan.DebugOverlay.Count > 0 Then result.AddRange(floorplan.DebugOverlay)
            Return result
        End Function

    End Class

End Namespace
