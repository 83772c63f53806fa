Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ

    Partial Public Class JLocation

#Region "Constructors"
        ''' <summary>Makes a place with no design weather set.</summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Makes the Manual J weather of a design location: its name, latitude, elevation, heating
        ''' and cooling design temperatures, coincident wet bulb and daily range.
        ''' </summary>
        Public Sub New(ByVal location As DesignLocation)
            If location Is Nothing Then Throw New ArgumentNullException(NameOf(location))
            m_Name = location.Name
            m_Latitude = location.Latitude
            m_Elevation = location.Altitude
            m_HeatingDryBulb = location.OutdoorHeatingDesignTemp
            m_CoolingDryBulb = location.OutdoorCoolingDesignTemp
            m_WebBulb = location.WetBulb
            m_DailyRange = location.MJDailyRange
        End Sub
#End Region

    End Class

End Namespace
