Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' A quick snow melt area's design values: the snow melt conditions it is designed for (each
    ' following the project's snow melt settings until set), the unit load the user may give it,
    ' the unit load the snow melt method gave it and the snow melting load that follows.
    Partial Public Class QuickSnowMeltArea

#Region "Fields"
        Private m_SnowFreeRatio As SnowFreeAreaRatio?
        Private m_Confidence As SnowMeltConfidence?
        Private m_WindSpeedMultiplier As Double?
        Private m_CharacteristicLength As Measure(Of UnitLength)
        Private m_DesignSurfaceTemperature As Measure(Of UnitTemperature)
        Private m_IsUserUnitLoad As Boolean
        Private m_UserUnitLoad As Measure(Of UnitPowerFlux)
        Private m_CalculatedLoad As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero
#End Region

        ' The project's snow melt settings, or Nothing outside a document.
        Private ReadOnly Property ProjectSnowMeltSettings As SnowMeltSettings
            Get
                If Document Is Nothing Then Return Nothing
                Return Document.RadiantDesignDefaults.SnowMeltSettings
            End Get
        End Property

#Region "Snow melt conditions"
        ''' <summary>How much of the area is kept clear of snow: its own when set, else the project's.</summary>
        Public Property SnowFreeRatio As SnowFreeAreaRatio
            Get
                If m_SnowFreeRatio.HasValue Then Return m_SnowFreeRatio.Value
                If ProjectSnowMeltSettings Is Nothing Then Return SnowFreeAreaRatio.Full
                Return ProjectSnowMeltSettings.SnowFreeRatio
            End Get
            Set(value As SnowFreeAreaRatio)
                m_SnowFreeRatio = value
            End Set
        End Property

        ''' <summary>The share of snowfall hours the area must keep up with: its own when set, else the project's.</summary>
        Public Property Confidence As SnowMeltConfidence
            Get
                If m_Confidence.HasValue Then Return m_Confidence.Value
                If ProjectSnowMeltSettings Is Nothing Then Return SnowMeltConfidence.Percent99
                Return ProjectSnowMeltSettings.Confidence
            End Get
            Set(value As SnowMeltConfidence)
                m_Confidence = value
            End Set
        End Property

        ''' <summary>The factor the station's wind speed is multiplied by at the area: its own when set, else the project's.</summary>
        Public Property WindSpeedMultiplier As Double
            Get
                If m_WindSpeedMultiplier.HasValue Then Return m_WindSpeedMultiplier.Value
                If ProjectSnowMeltSettings Is Nothing Then Return 1
                Return ProjectSnowMeltSettings.WindSpeedMultiplier
            End Get
            Set(value As Double)
                m_WindSpeedMultiplier = value
            End Set
        End Property

        ''' <summary>
        ''' The length of the slab along the wind: its own when set, else the project's, else the
        ''' side of a square of the area's size.
        ''' </summary>
        Public Property CharacteristicLength As Measure(Of UnitLength)
            Get
                If m_CharacteristicLength IsNot Nothing Then Return m_CharacteristicLength
                If ProjectSnowMeltSettings IsNot Nothing AndAlso ProjectSnowMeltSettings.ChatacteristicLength IsNot Nothing Then Return ProjectSnowMeltSettings.ChatacteristicLength
                Return Math.Sqrt(Math.Max(0, Area.ConvertTo(UnitArea.Meters2))) * UnitLength.Meters
            End Get
            Set(value As Measure(Of UnitLength))
                m_CharacteristicLength = value
            End Set
        End Property

        ''' <summary>
        ''' The surface temperature the slab holds while snow melts: ASHRAE's wet surface (film)
        ''' temperature of 0.5 °C unless set.
        ''' </summary>
        Public Property DesignSurfaceTemperature As Measure(Of UnitTemperature)
            Get
                If m_DesignSurfaceTemperature IsNot Nothing Then Return m_DesignSurfaceTemperature
                Return New Measure(Of UnitTemperature)(0.5, UnitTemperature.Celcius)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_DesignSurfaceTemperature = value
            End Set
        End Property
#End Region

#Region "Loads"
        ''' <summary>True when the area is designed for the unit load the user gave it.</summary>
        Public Property IsUserUnitLoad As Boolean
            Get
                Return m_IsUserUnitLoad
            End Get
            Set(value As Boolean)
                m_IsUserUnitLoad = value
            End Set
        End Property

        ''' <summary>
        ''' The unit load the user gave the area; reads the one the snow melt method gave it while
        ''' the user has given none.
        ''' </summary>
        Public Property UnitLoad As Measure(Of UnitPowerFlux)
            Get
                If m_UserUnitLoad IsNot Nothing Then Return m_UserUnitLoad
                Return CalculatedLoad
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                m_UserUnitLoad = value
            End Set
        End Property

        ''' <summary>The unit load the project's snow melt method gave the area (zero until worked out).</summary>
        Public Property CalculatedLoad As Measure(Of UnitPowerFlux)
            Get
                Return m_CalculatedLoad
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                m_CalculatedLoad = If(value, UnitPowerFlux.Zero)
            End Set
        End Property

        ''' <summary>The snow melting load of the area: the method's unit load x area.</summary>
        Public ReadOnly Property SnowMeltLoad As Measure(Of UnitPower)
            Get
                Return CalculatedLoad * Area
            End Get
        End Property
#End Region

    End Class

End Namespace
