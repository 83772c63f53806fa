Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>A wall end: the point and every wall of the drawing ending there.</summary>
    Public Class WallNode

        Private ReadOnly m_Point As PointG
        Private ReadOnly m_Walls As New List(Of Wall)

        ''' <summary>Makes the node at point with the walls ending there.</summary>
        Public Sub New(ByVal point As PointG, ByVal walls As IEnumerable(Of Wall))
            m_Point = point
            m_Walls.AddRange(walls)
        End Sub

        ''' <summary>Where the walls meet.</summary>
        Public ReadOnly Property Point As PointG
            Get
                Return m_Point
            End Get
        End Property

        ''' <summary>The walls ending at the point (the wall asked for included).</summary>
        Public ReadOnly Property Walls As List(Of Wall)
            Get
                Return m_Walls
            End Get
        End Property

    End Class

    Partial Public Class Wall

        ''' <summary>The node at the wall's first end (Vector.Point1).</summary>
        Public ReadOnly Property Node1 As WallNode
            Get
                Return NodeAt(Vector.Point1)
            End Get
        End Property

        ''' <summary>The node at the wall's second end (Vector.Point2).</summary>
        Public ReadOnly Property Node2 As WallNode
            Get
                Return NodeAt(Vector.Point2)
            End Get
        End Property

        ''' <summary>The walls of the same drawing with an end on point (this wall alone when it is on no drawing).</summary>
        Private Function NodeAt(ByVal point As PointG) As WallNode
            If ParentDrawing Is Nothing Then Return New WallNode(point, {Me})
            Dim walls = ParentDrawing.Walls.Where(Function(w) w.Vector IsNot Nothing AndAlso (w.Vector.Point1.IsEqualTo(point) OrElse w.Vector.Point2.IsEqualTo(point)))
            Return New WallNode(point, walls)
        End Function

    End Class

End Namespace
