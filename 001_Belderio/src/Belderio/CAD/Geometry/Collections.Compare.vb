Namespace Belderio.CAD.Geometry

    Partial Public Class PolylineCollection

        ''' <summary>
        ''' True when other holds the same polylines in the same order: each with as many points,
        ''' point by point equal (within the geometry tolerance).
        ''' </summary>
        Public Function IsEqualTo(ByVal other As PolylineCollection) As Boolean
            If other Is Nothing OrElse other.Count <> Count Then Return False
            For i = 0 To Count - 1
                Dim a = Me(i).Points
                Dim b = other(i).Points
                If a.Count <> b.Count Then Return False
                For j = 0 To a.Count - 1
                    If Not a(j).IsEqualTo(b(j)) Then Return False
                Next
            Next
            Return True
        End Function

    End Class

End Namespace
