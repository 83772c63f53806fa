Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' The snow melt design settings of a project: the weather station, how much of the surface is
    ''' kept clear, how often the design must hold, and the outdoor design temperature (the
    ''' station's air temperature during snowfall at the chosen frequency unless typed in).
    ''' </summary>
    <Serializable()>
    Public Class SnowMeltSettings

        Private m_SnowMeltLocation As ASHRAESnowMeltLocation
        Private m_OutdoorDesignTemp As Measure(Of UnitTemperature)
        Private m_SnowFreeRatio As SnowFreeAreaRatio = SnowFreeAreaRatio.Full
        Private m_Confidence As SnowMeltConfidence = SnowMeltConfidence.Percent99
        Private m_WindSpeedMultiplier As Double = 1
        Private m_ChatacteristicLength As Measure(Of UnitLength)

        ''' <summary>The weather station, or Nothing.</summary>
        Public Property SnowMeltLocation As ASHRAESnowMeltLocation
            Get
                Return m_SnowMeltLocation
            End Get
            Set(value As ASHRAESnowMeltLocation)
                m_SnowMeltLocation = value
            End Set
        End Property

        ''' <summary>How much of the surface is kept clear of snow.</summary>
        Public Property SnowFreeRatio As SnowFreeAreaRatio
            Get
                Return m_SnowFreeRatio
            End Get
            Set(value As SnowFreeAreaRatio)
                m_SnowFreeRatio = value
            End Set
        End Property

        ''' <summary>The share of snowfall hours the design must handle.</summary>
        Public Property Confidence As SnowMeltConfidence
            Get
                Return m_Confidence
            End Get
            Set(value As SnowMeltConfidence)
                m_Confidence = value
            End Set
        End Property

        ''' <summary>The factor the station's wind speed is multiplied by for the site.</summary>
        Public Property WindSpeedMultiplier As Double
            Get
                Return m_WindSpeedMultiplier
            End Get
            Set(value As Double)
                m_WindSpeedMultiplier = value
            End Set
        End Property

        ''' <summary>The length of the slab along the wind, or Nothing for the method's default.</summary>
        Public Property ChatacteristicLength As Measure(Of UnitLength)
            Get
                Return m_ChatacteristicLength
            End Get
            Set(value As Measure(Of UnitLength))
                m_ChatacteristicLength = value
            End Set
        End Property

        ''' <summary>
        ''' The outdoor design temperature: the one typed in, else the station's air temperature
        ''' during snowfall at the chosen share of hours (99 % when none is chosen), else Nothing.
        ''' </summary>
        Public Property OutdoorDesignTemp As Measure(Of UnitTemperature)
            Get
                If m_OutdoorDesignTemp IsNot Nothing Then Return m_OutdoorDesignTemp
                If m_SnowMeltLocation Is Nothing Then Return Nothing
                Dim key = If(m_Confidence = SnowMeltConfidence.None, SnowMeltConfidence.Percent99, m_Confidence)
                Dim condition As SnowMeltCondition = Nothing
                If Not m_SnowMeltLocation.Conditions.TryGetValue(key, condition) Then Return Nothing
                Return New Measure(Of UnitTemperature)(condition.AirTemperature, UnitTemperature.Celcius)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_OutdoorDesignTemp = value
            End Set
        End Property

    End Class

End Namespace
