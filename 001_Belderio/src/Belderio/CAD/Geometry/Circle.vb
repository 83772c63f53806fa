Namespace Belderio.CAD.Geometry

    ''' <summary>A circle: a centre and a radius.</summary>
    <Serializable()>
    Public Class Circle

#Region "Fields"
        Private m_Center As PointG
        Private m_Radius As Double
#End Region

#Region "Constructors"
        ''' <summary>A circle from its centre and radius.</summary>
        Public Sub New(ByVal center As PointG, ByVal radius As Double)
            m_Center = center
            m_Radius = radius
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The centre.</summary>
        Public Property Center As PointG
            Get
                Return m_Center
            End Get
            Set(ByVal value As PointG)
                m_Center = value
            End Set
        End Property

        ''' <summary>The radius.</summary>
        Public Property Radius As Double
            Get
                Return m_Radius
            End Get
            Set(ByVal value As Double)
                m_Radius = value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>True when p lies inside the circle; with includeEdge a point on the edge counts.</summary>
        Public Function IsPointInside(ByVal p As PointG, Optional ByVal includeEdge As Boolean = True) As Boolean
            Dim d As Double = m_Center.DistancePointToPoint(p)
            If includeEdge Then Return d <= m_Radius + PointG.Tolerance
            Return d < m_Radius - PointG.Tolerance
        End Function

        ''' <summary>True when both ends of the vector lie strictly inside (a circle is convex, so the whole vector does).</summary>
        Public Function StrictlyContainsVector(ByVal v As Vector) As Boolean
            Return IsPointInside(v.Point1, False) AndAlso IsPointInside(v.Point2, False)
        End Function

        ''' <summary>
        ''' A copy of the polyline with the parts inside the circle cut off at each end: the end
        ''' points inside are dropped and the line ends where it leaves the circle.
        ''' </summary>
        Public Function TrimPolyLineEnds(ByVal polyline As Polyline) As Polyline
            Dim pts As PointCollection = polyline.Points.Clone
            If pts.Count < 2 Then Return New Polyline(pts)
            If IsPointInside(pts.FirstPoint, False) Then
                While pts.Count > 1 AndAlso IsPointInside(pts(1), False)
                    pts.RemoveAt(0)
                End While
                If pts.Count > 1 Then pts(0) = ExitPoint(pts(0), pts(1))
            End If
            If pts.Count > 1 AndAlso IsPointInside(pts.LastPoint, False) Then
                While pts.Count > 1 AndAlso IsPointInside(pts(pts.Count - 2), False)
                    pts.RemoveAt(pts.Count - 1)
                End While
                If pts.Count > 1 Then pts(pts.Count - 1) = ExitPoint(pts(pts.Count - 1), pts(pts.Count - 2))
            End If
            Return New Polyline(pts)
        End Function

        ''' <summary>Where the segment from an inside point to an outside point crosses the circle.</summary>
        Private Function ExitPoint(ByVal inside As PointG, ByVal outside As PointG) As PointG
            Dim dx As Double = outside.X - inside.X, dy As Double = outside.Y - inside.Y
            Dim fx As Double = inside.X - m_Center.X, fy As Double = inside.Y - m_Center.Y
            Dim a As Double = dx * dx + dy * dy
            If a = 0 Then Return inside.Clone
            Dim b As Double = 2 * (fx * dx + fy * dy)
            Dim c As Double = fx * fx + fy * fy - m_Radius * m_Radius
            Dim t As Double = (-b + Math.Sqrt(Math.Max(0.0, b * b - 4 * a * c))) / (2 * a)
            Return New PointG(inside.X + t * dx, inside.Y + t * dy, inside.Z)
        End Function
#End Region

    End Class

End Namespace
