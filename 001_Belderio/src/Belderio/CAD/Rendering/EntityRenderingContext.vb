Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' What an entity's 2D output is for; the entity and the render views choose what to draw
    ''' from it.
    ''' </summary>
    Public Enum EntityRenderingContext
        Undefined = 0
        [Default] = 1
        Normal = 2
        Display = 3
        Screen = 4
        Drawing = 5
        Selected = 6
        Snap = 7
        Invert = 8
        EntityLabel = 9
        WorldCoordinates = 10
    End Enum

End Namespace
