Namespace Belderio.CAD.Geometry

    ''' <summary>Geometry helpers called on shapes from outside their classes.</summary>
    Public Module GeneralFunctions

        ''' <summary>A copy of the polygon grown outward by distance on every edge, corners mitred.</summary>
        Public Function InflatePolygon(ByVal polygon As Polygon, ByVal distance As Double) As Polygon
            Return polygon.InflatePolygon(distance)
        End Function

    End Module

End Namespace
