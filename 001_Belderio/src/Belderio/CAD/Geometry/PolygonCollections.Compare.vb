Namespace Belderio.CAD.Geometry

    ' The total area of a list of regions, by the name the heat loss code reads it under.
    Partial Public Class GeneralPolygonCollection

        ''' <summary>The sum of the regions' areas (same as Area).</summary>
        Public ReadOnly Property TotalArea As Double
            Get
                Return Area
            End Get
        End Property

    End Class

    ' Exact comparison of two lists of polygons, for caches keyed on the outlines they were made from.
    Partial Public Class PolygonCollection

        ''' <summary>
        ''' True when the other list holds as many polygons, in the same order, each with the same
        ''' points in the same order at exactly the same coordinates (no tolerance).
        ''' </summary>
        Public Function ExactIsEqual(ByVal other As PolygonCollection) As Boolean
            If other Is Nothing OrElse other.Count <> Count Then Return False
            For i = 0 To Count - 1
                Dim a = Me(i).Points, b = other(i).Points
                If a.Count <> b.Count Then Return False
                For j = 0 To a.Count - 1
                    If a(j).X <> b(j).X OrElse a(j).Y <> b(j).Y Then Return False
                Next
            Next
            Return True
        End Function

    End Class

End Namespace
