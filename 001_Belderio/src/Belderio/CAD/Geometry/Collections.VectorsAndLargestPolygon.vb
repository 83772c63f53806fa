Namespace Belderio.CAD.Geometry

    Partial Public Class PolylineCollection

        ''' <summary>The segments of every polyline, in order.</summary>
        Public ReadOnly Property Vectors As VectorCollection
            Get
                Dim vc As New VectorCollection
                For Each pl As Polyline In Me
                    vc.Add(pl.SequentialVectorization())
                Next
                Return vc
            End Get
        End Property

    End Class

    Partial Public Class PolygonCollection

        ''' <summary>The polygon of the greatest area, or Nothing when empty.</summary>
        Public ReadOnly Property LargestPolygon As Polygon
            Get
                Return Me.OrderByDescending(Function(pg) pg.Area).FirstOrDefault
            End Get
        End Property

    End Class

End Namespace
