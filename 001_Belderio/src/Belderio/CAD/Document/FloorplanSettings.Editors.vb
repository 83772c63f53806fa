Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    Partial Public Class FloorplanSettings

        ''' <summary>The joists used where the floorplan has no joist area: along X, 16 in apart unless set.</summary>
        Public Property JoistSettings As JoistSettings = New JoistSettings(New Vector(0, 0, 1, 0), 16)

    End Class

End Namespace
