Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Application

    Partial Public Class RotateEntitySingleClickOperation

        ''' <summary>
        ''' Turns entity about center; the first of drawingVectors is the entity's present direction
        ''' (the angle is measured from it) and the others are snap directions.
        ''' </summary>
        Public Sub New(ByVal entity As CADEntity, ByVal center As PointG, ByVal drawingVectors As VectorCollection)
            Me.New(entity, center, drawingVectors, True)
        End Sub

    End Class

    ''' <summary>
    ''' Turns a circuit area about a point with one click: measured from its first edge, snapping to
    ''' the directions of its other edges.
    ''' </summary>
    Public Class RotateRoomObjectOperation
        Inherits RotateEntitySingleClickOperation

        Public Sub New(ByVal area As CircuitArea, ByVal center As PointG)
            MyBase.New(area, center, If(area IsNot Nothing AndAlso area.Polygon IsNot Nothing, area.Polygon.EdgeVectors, New VectorCollection), True)
        End Sub

    End Class

End Namespace
