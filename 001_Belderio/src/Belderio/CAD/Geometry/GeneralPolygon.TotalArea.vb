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

End Namespace
