Namespace Belderio.CAD.Geometry

    ' A copy of a path, so an entity's copy (or an editor's working copy) gets its own points; and a
    ' polyline taken as the straight-run path through its points.
    Partial Public MustInherit Class PathBase

        ''' <summary>The control points (the same list as ControlPoints), as for a polyline.</summary>
        Public ReadOnly Property Points As PointCollection
            Get
                Return m_ControlPoints
            End Get
        End Property

        ''' <summary>A path of the same kind through copies of the control points.</summary>
        Public Function Clone() As PathBase
            Dim c = DirectCast(MemberwiseClone(), PathBase)
            c.m_ControlPoints = If(m_ControlPoints Is Nothing, New PointCollection, m_ControlPoints.Clone())
            Return c
        End Function

        ''' <summary>A polyline as a path: the straight-run path through the polyline's own points.</summary>
        Public Shared Widening Operator CType(ByVal polyline As Polyline) As PathBase
            If polyline Is Nothing Then Return Nothing
            Return New PolylinePath(polyline.Points)
        End Operator

    End Class

End Namespace
