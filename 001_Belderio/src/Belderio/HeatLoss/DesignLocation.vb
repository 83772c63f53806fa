Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' A place's design weather: the outdoor temperatures the loads are sized for, its latitude
    ''' and altitude for the cooling gains, and the ground conditions for the foundation losses.
    ''' </summary>
    Public Class DesignLocation

#Region "Fields"
        Private m_ID As String = ""
        Private m_Name As String = ""
        Private m_ProvState As String = ""
        Private m_Source As String = ""
        Private m_Latitude As Double
        Private m_Altitude As Measure(Of UnitLength)
        Private m_OutdoorHeatingDesignTemp As Measure(Of UnitTemperature)
        Private m_OutdoorCoolingDesignTemp As Measure(Of UnitTemperature)
        Private m_WetBulb As Measure(Of UnitTemperature)
        Private m_MeanSoilTemp As Measure(Of UnitTemperature)
        Private m_AvgAirTempMay As Measure(Of UnitTemperature)
        Private m_Strange As Measure(Of UnitTemperatureDiff)
        Private m_MJDailyRange As ManualJ.DailyRange = ManualJ.DailyRange.Medium
        Private m_Permafrost As Boolean
        Private m_BaseLocation As DesignLocation
        Private m_Country As String = ""
        Private m_DegDay As Double
        Private m_JanWind As Measure(Of UnitVelocity)
        Private m_JulWind As Measure(Of UnitVelocity)
        Private m_AvgAirTempJan As Measure(Of UnitTemperature)
        Private m_AvgAirTempFeb As Measure(Of UnitTemperature)
        Private m_AvgAirTempMarch As Measure(Of UnitTemperature)
        Private m_AvgAirTempApr As Measure(Of UnitTemperature)
        Private m_AvgAirTempJun As Measure(Of UnitTemperature)
        Private m_AvgAirTempJuly As Measure(Of UnitTemperature)
        Private m_AvgAirTempAug As Measure(Of UnitTemperature)
        Private m_AvgAirTempSept As Measure(Of UnitTemperature)
        Private m_AvgAirTempOct As Measure(Of UnitTemperature)
        Private m_AvgAirTempNov As Measure(Of UnitTemperature)
        Private m_AvgAirTempDec As Measure(Of UnitTemperature)
#End Region

#Region "Properties"
        ''' <summary>Key of the location within its source.</summary>
        Public Property ID As String
            Get
                Return m_ID
            End Get
            Set(value As String)
                m_ID = value
            End Set
        End Property

        ''' <summary>City or station name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Province or state.</summary>
        Public Property ProvState As String
            Get
                Return m_ProvState
            End Get
            Set(value As String)
                m_ProvState = value
            End Set
        End Property

        ''' <summary>The data set the location comes from (a method's climate data, or a user entry).</summary>
        Public Property Source As String
            Get
                Return m_Source
            End Get
            Set(value As String)
                m_Source = value
            End Set
        End Property

        ''' <summary>Latitude in degrees north.</summary>
        Public Property Latitude As Double
            Get
                Return m_Latitude
            End Get
            Set(value As Double)
                m_Latitude = value
            End Set
        End Property

        ''' <summary>Altitude above sea level; Nothing where not known.</summary>
        Public Property Altitude As Measure(Of UnitLength)
            Get
                Return m_Altitude
            End Get
            Set(value As Measure(Of UnitLength))
                m_Altitude = value
            End Set
        End Property

        ''' <summary>Outdoor dry bulb temperature the heating is sized for.</summary>
        Public Property OutdoorHeatingDesignTemp As Measure(Of UnitTemperature)
            Get
                Return m_OutdoorHeatingDesignTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_OutdoorHeatingDesignTemp = value
            End Set
        End Property

        ''' <summary>Outdoor dry bulb temperature the cooling is sized for; Nothing where not known.</summary>
        Public Property OutdoorCoolingDesignTemp As Measure(Of UnitTemperature)
            Get
                Return m_OutdoorCoolingDesignTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_OutdoorCoolingDesignTemp = value
            End Set
        End Property

        ''' <summary>Coincident wet bulb temperature at the cooling design condition; Nothing where not known.</summary>
        Public Property WetBulb As Measure(Of UnitTemperature)
            Get
                Return m_WetBulb
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_WetBulb = value
            End Set
        End Property

        ''' <summary>Mean annual soil (deep ground) temperature.</summary>
        Public Property MeanSoilTemp As Measure(Of UnitTemperature)
            Get
                Return m_MeanSoilTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_MeanSoilTemp = value
            End Set
        End Property

        ''' <summary>Average air temperature in May; Nothing where not known.</summary>
        Public Property AvgAirTempMay As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempMay
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempMay = value
            End Set
        End Property

        ''' <summary>Mean daily temperature range in summer.</summary>
        Public Property Strange As Measure(Of UnitTemperatureDiff)
            Get
                Return m_Strange
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Strange = value
            End Set
        End Property

        ''' <summary>Manual J daily range class (low below 16 °F, high above 25 °F).</summary>
        Public Property MJDailyRange As ManualJ.DailyRange
            Get
                Return m_MJDailyRange
            End Get
            Set(value As ManualJ.DailyRange)
                m_MJDailyRange = value
            End Set
        End Property

        ''' <summary>True where the ground is permanently frozen: no slab or basement loss is computed.</summary>
        Public Property Permafrost As Boolean
            Get
                Return m_Permafrost
            End Get
            Set(value As Boolean)
                m_Permafrost = value
            End Set
        End Property

        ''' <summary>For a location the user changed, the listed location it started from; otherwise Nothing.</summary>
        Public Property BaseLocation As DesignLocation
            Get
                Return m_BaseLocation
            End Get
            Set(value As DesignLocation)
                m_BaseLocation = value
            End Set
        End Property

        ''' <summary>True where the user changed the listed values.</summary>
        Public ReadOnly Property IsCustomLocation As Boolean
            Get
                Return m_BaseLocation IsNot Nothing
            End Get
        End Property

        ''' <summary>"Name, ProvState" of the listed location the values come from.</summary>
        Public ReadOnly Property BaseName As String
            Get
                Dim b = If(m_BaseLocation, Me)
                If String.IsNullOrEmpty(b.ProvState) Then Return b.Name
                Return b.Name & ", " & b.ProvState
            End Get
        End Property

        ''' <summary>Country: the one set, else Canada for a Canadian province or territory code and USA for any other code.</summary>
        Public Property Country As String
            Get
                If Not String.IsNullOrEmpty(m_Country) Then Return m_Country
                If String.IsNullOrEmpty(m_ProvState) Then Return ""
                Return If(Array.IndexOf(CanadianCodes, m_ProvState.ToUpperInvariant()) >= 0, "Canada", "USA")
            End Get
            Set(value As String)
                m_Country = value
            End Set
        End Property

        ''' <summary>Air pressure of the standard atmosphere at the altitude: 101.325 (1 − 2.25577e-5 z)^5.2559 kPa.</summary>
        Public ReadOnly Property StandardPressure As Measure(Of UnitPressure)
            Get
                Return PressureKPa() * UnitPressure.kPa
            End Get
        End Property

        ''' <summary>
        ''' Humidity ratio of the outdoor air at the cooling design dry and wet bulb (lb water per lb dry air),
        ''' W = ((2501 − 2.326 twb) Ws(twb) − 1.006 (tdb − twb)) / (2501 + 1.86 tdb − 4.186 twb); zero without a wet bulb.
        ''' </summary>
        Public ReadOnly Property HumidityRatio As Double
            Get
                If m_OutdoorCoolingDesignTemp Is Nothing OrElse m_WetBulb Is Nothing Then Return 0
                Dim tdb = m_OutdoorCoolingDesignTemp.ConvertTo(UnitTemperature.Celcius), twb = m_WetBulb.ConvertTo(UnitTemperature.Celcius)
                Dim pws = 0.6112 * Math.Exp(17.62 * twb / (243.12 + twb))
                Dim wsWb = 0.621945 * pws / (PressureKPa() - pws)
                Return Math.Round(((2501 - 2.326 * twb) * wsWb - 1.006 * (tdb - twb)) / (2501 + 1.86 * tdb - 4.186 * twb), 5)
            End Get
        End Property

        ''' <summary>Heating degree days (not in the shipped data; zero unless set).</summary>
        Public Property DegDay As Double
            Get
                Return m_DegDay
            End Get
            Set(value As Double)
                m_DegDay = value
            End Set
        End Property

        ''' <summary>Mean January wind speed (not in the shipped data; Nothing unless set).</summary>
        Public Property JanWind As Measure(Of UnitVelocity)
            Get
                Return m_JanWind
            End Get
            Set(value As Measure(Of UnitVelocity))
                m_JanWind = value
            End Set
        End Property

        ''' <summary>Mean July wind speed (not in the shipped data; Nothing unless set).</summary>
        Public Property JulWind As Measure(Of UnitVelocity)
            Get
                Return m_JulWind
            End Get
            Set(value As Measure(Of UnitVelocity))
                m_JulWind = value
            End Set
        End Property

        ''' <summary>Mean January air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempJan As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempJan
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempJan = value
            End Set
        End Property

        ''' <summary>Mean February air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempFeb As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempFeb
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempFeb = value
            End Set
        End Property

        ''' <summary>Mean March air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempMarch As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempMarch
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempMarch = value
            End Set
        End Property

        ''' <summary>Mean April air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempApr As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempApr
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempApr = value
            End Set
        End Property

        ''' <summary>Mean June air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempJun As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempJun
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempJun = value
            End Set
        End Property

        ''' <summary>Mean July air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempJuly As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempJuly
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempJuly = value
            End Set
        End Property

        ''' <summary>Mean August air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempAug As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempAug
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempAug = value
            End Set
        End Property

        ''' <summary>Mean September air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempSept As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempSept
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempSept = value
            End Set
        End Property

        ''' <summary>Mean October air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempOct As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempOct
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempOct = value
            End Set
        End Property

        ''' <summary>Mean November air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempNov As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempNov
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempNov = value
            End Set
        End Property

        ''' <summary>Mean December air temperature (not in the shipped data; Nothing unless set).</summary>
        Public Property AvgAirTempDec As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempDec
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempDec = value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' A copy the user may change: it keeps this location (or this location's own base) as
        ''' its base location.
        ''' </summary>
        Public Function CreateCustom(source As String) As DesignLocation
            Dim c = Clone()
            c.m_BaseLocation = If(m_BaseLocation, Me)
            c.m_Source = source
            Return c
        End Function

        ''' <summary>A copy of the location.</summary>
        Public Function Clone() As DesignLocation
            Return DirectCast(MemberwiseClone(), DesignLocation)
        End Function

        Private Shared ReadOnly CanadianCodes As String() = {"AB", "BC", "MB", "NB", "NL", "NS", "NT", "NU", "ON", "PE", "QC", "SK", "YT"}

        Private Function PressureKPa() As Double
            Dim z = If(m_Altitude Is Nothing, 0, m_Altitude.ConvertTo(UnitLength.Meters))
            Return 101.325 * Math.Pow(1 - 0.0000225577 * z, 5.2559)
        End Function

        Public Overrides Function ToString() As String
            If String.IsNullOrEmpty(m_ProvState) Then Return m_Name
            Return m_Name & ", " & m_ProvState
        End Function
#End Region
    End Class
End Namespace
