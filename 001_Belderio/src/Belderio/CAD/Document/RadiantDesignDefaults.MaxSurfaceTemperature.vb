Imports Belderio.Units

Namespace Belderio.CAD.Document

    Partial Public Class RadiantDesignDefaults

        Private m_MaxSurfaceTemperature As Double = 85

        ''' <summary>The highest floor surface temperature allowed in heating (85 °F, 29 °C, the usual comfort limit of occupied floors).</summary>
        Public Property MaxSurfaceTemperature As Measure(Of UnitTemperature)
            Get
                Return New Measure(Of UnitTemperature)(m_MaxSurfaceTemperature, UnitTemperature.Fahernheit)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_MaxSurfaceTemperature = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

    End Class

End Namespace
