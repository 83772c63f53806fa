Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Table

        ''' <summary>Draws the table where it stands on the floor plan (see Render2D).</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            Render2D(renderList, context)
        End Sub

    End Class

End Namespace
