Imports System.ComponentModel
Imports System.Globalization
Imports Belderio.Units

Namespace Belderio.HeatLoss.ASHRAE.SnowMelting
    ''' <summary>Share of the surface to be kept free of snow while it falls (ASHRAE's Ar).</summary>
    Public Enum SnowFreeAreaRatio
        <Description("0 (snow may cover the surface)")> None = 0
        <Description("0.5 (half kept clear)")> Half = 1
        <Description("1 (kept clear)")> Full = 2
    End Enum

    ''' <summary>Share of snowfall hours the system keeps up with.</summary>
    Public Enum SnowMeltConfidence
        <Description("Not chosen (99 %)")> None = 0
        <Description("75 %")> Percent75 = 1
        <Description("90 %")> Percent90 = 2
        <Description("95 %")> Percent95 = 3
        <Description("98 %")> Percent98 = 4
        <Description("99 %")> Percent99 = 5
        <Description("100 %")> Percent100 = 6
    End Enum

    ''' <summary>Weather during snowfall at one frequency: air temperature, wind speed and snowfall rate.</summary>
    Public Class SnowMeltCondition
        ''' <summary>Air temperature, °C.</summary>
        Public Property AirTemperature As Double
        ''' <summary>Wind speed, m/s.</summary>
        Public Property WindSpeed As Double
        ''' <summary>Snowfall rate as water, mm/h.</summary>
        Public Property SnowfallRate As Double
    End Class

    ''' <summary>
    ''' A weather station's snowfall design conditions, and the ASHRAE snow melting heat flux:
    ''' q = q_s + q_m + Ar·(q_e + q_h), the sensible heat to warm the snow to melting, the heat of
    ''' melting, and (on the share kept clear) evaporation and the convection and radiation off the
    ''' wet surface at 0.5 °C.
    ''' </summary>
    Public Class ASHRAESnowMeltLocation

#Region "Constants"
        Private Const FilmTemp As Double = 0.5           ' °C, wet surface
        Private Const IceSpecificHeat As Double = 2100   ' J/(kg·K)
        Private Const WaterSpecificHeat As Double = 4186 ' J/(kg·K)
        Private Const HeatOfFusion As Double = 334000    ' J/kg
        Private Const HeatOfVaporisation As Double = 2501000 ' J/kg
        Private Const Emittance As Double = 0.9
        Private Const StefanBoltzmann As Double = 0.0000000567
        Private Const AirConductivity As Double = 0.0244 ' W/(m·K)
        Private Const AirViscosity As Double = 0.0000132 ' m²/s
        Private Const AirPrandtl As Double = 0.71
        Private Const AirDensity As Double = 1.29        ' kg/m³ near 0 °C
        Private Const AirSpecificHeat As Double = 1006   ' J/(kg·K)
#End Region

        Private m_ID As String = ""
        Private m_Name As String = ""
        Private m_State As String = ""
        Private ReadOnly m_Conditions As New Dictionary(Of SnowMeltConfidence, SnowMeltCondition)

        ''' <summary>Station (WMO) number.</summary>
        Public Property ID As String
            Get
                Return m_ID
            End Get
            Set(value As String)
                m_ID = value
            End Set
        End Property

        ''' <summary>Station name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>State or province.</summary>
        Public Property State As String
            Get
                Return m_State
            End Get
            Set(value As String)
                m_State = value
            End Set
        End Property

        ''' <summary>Design weather at each frequency.</summary>
        Public ReadOnly Property Conditions As Dictionary(Of SnowMeltConfidence, SnowMeltCondition)
            Get
                Return m_Conditions
            End Get
        End Property

        ''' <summary>
        ''' Heat flux a slab must deliver to its surface to melt snow at this station: the ASHRAE
        ''' balance for the chosen frequency, the wind scaled by <paramref name="windSpeedMultiplier"/>,
        ''' and the convection coefficient of a surface of <paramref name="characteristicLength"/>
        ''' (h = 0.037 k/L Re^0.8 Pr^1/3).
        ''' </summary>
        Public Function Load(snowFreeRatio As SnowFreeAreaRatio, confidence As SnowMeltConfidence, windSpeedMultiplier As Double, characteristicLength As Measure(Of UnitLength)) As Measure(Of UnitPowerFlux)
            If characteristicLength Is Nothing OrElse characteristicLength.ConvertTo(UnitLength.Meters) <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(characteristicLength), "The characteristic length must be positive.")
            Dim key = If(confidence = SnowMeltConfidence.None, SnowMeltConfidence.Percent99, confidence)
            Dim c As SnowMeltCondition = Nothing
            If Not m_Conditions.TryGetValue(key, c) Then Throw New InvalidOperationException("Station '" & m_Name & "' has no snowfall data at that frequency.")
            Dim ar As Double = Choose(CInt(snowFreeRatio) + 1, 0.0, 0.5, 1.0)
            Dim ta = c.AirTemperature
            Dim snowKgPerM2s = c.SnowfallRate / 3600.0 ' 1 mm of water on 1 m² is 1 kg

            ' Sensible and melting: warm the snow to 0 °C, melt it, warm the water to the film temperature.
            Dim qs = snowKgPerM2s * (IceSpecificHeat * Math.Max(0, 0 - ta) + WaterSpecificHeat * FilmTemp)
            Dim qm = snowKgPerM2s * HeatOfFusion

            ' Convection and radiation off the wet surface, sky at air temperature during snowfall.
            Dim length = characteristicLength.ConvertTo(UnitLength.Meters)
            Dim v = c.WindSpeed * If(windSpeedMultiplier > 0, windSpeedMultiplier, 1.0)
            Dim re = v * length / AirViscosity
            Dim hc = 0.037 * AirConductivity / length * Math.Pow(re, 0.8) * Math.Pow(AirPrandtl, 1.0 / 3.0)
            Dim tf = FilmTemp + 273.15
            Dim tmr = ta + 273.15
            Dim qh = hc * (FilmTemp - ta) + StefanBoltzmann * Emittance * (tf ^ 4 - tmr ^ 4)

            ' Evaporation: mass transfer by the Chilton-Colburn analogy, air saturated while it snows.
            Dim hm = hc / (AirDensity * AirSpecificHeat * Math.Pow(0.85, 2.0 / 3.0))
            Dim qe = AirDensity * hm * Math.Max(0, HumidityRatio(FilmTemp) - HumidityRatio(ta)) * HeatOfVaporisation

            Return (qs + qm + ar * (qe + qh)) * UnitPowerFlux.Watts_Per_m2
        End Function

        ''' <summary>Saturation humidity ratio at a temperature (°C), over ice below 0 °C, at sea level pressure.</summary>
        Public Shared Function HumidityRatio(celsius As Double) As Double
            Dim p = If(celsius < 0, 611.2 * Math.Exp(22.46 * celsius / (272.62 + celsius)), 611.2 * Math.Exp(17.62 * celsius / (243.12 + celsius)))
            Return 0.622 * p / (101325 - p)
        End Function

        Public Overrides Function ToString() As String
            Return m_Name & ", " & m_State
        End Function
    End Class

    ''' <summary>Snow melt stations, found by station number.</summary>
    Public Class ASHRAESnowMeltLocationCollection
        Inherits System.Collections.ObjectModel.Collection(Of ASHRAESnowMeltLocation)

        ''' <summary>The station with this number; throws where there is none.</summary>
        Default Public Overloads ReadOnly Property Item(id As String) As ASHRAESnowMeltLocation
            Get
                For Each l In Me
                    If l.ID = id Then Return l
                Next
                Throw New KeyNotFoundException("No snow melt station '" & id & "'.")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The snow melt stations shipped with the code (the SnowMelt text of DesignLocationData.resx).
    ''' </summary>
    Public NotInheritable Class SnowMeltData
        Private Sub New()
        End Sub

        ''' <summary>Every station, in file order; each call gives new objects.</summary>
        Public Shared Function Locations() As ASHRAESnowMeltLocationCollection
            Return Parse(DesignLocationData.ResourceText("SnowMelt"))
        End Function

        ''' <summary>
        ''' Parses station lines: ID, name, state, then six conditions (75, 90, 95, 98, 99, 100 %)
        ''' each "air °C|wind m/s|snowfall mm/h". Blank lines and lines starting with # are skipped.
        ''' </summary>
        Public Shared Function Parse(text As String) As ASHRAESnowMeltLocationCollection
            Dim result As New ASHRAESnowMeltLocationCollection
            Dim lineNo = 0
            For Each raw In text.Split({vbCrLf, vbLf}, StringSplitOptions.None)
                lineNo += 1
                Dim line = raw.Trim
                If line.Length = 0 OrElse line.StartsWith("#") Then Continue For
                Dim f = line.Split(","c)
                If f.Length <> 9 Then Throw New FormatException("Snow melt line " & lineNo & " has " & f.Length & " fields, 9 expected.")
                Dim loc As New ASHRAESnowMeltLocation With {.ID = f(0).Trim, .Name = f(1).Trim, .State = f(2).Trim}
                For i = 0 To 5
                    Dim parts = f(3 + i).Split("|"c)
                    Dim v(2) As Double
                    If parts.Length <> 3 OrElse Not Double.TryParse(parts(0), NumberStyles.Float, CultureInfo.InvariantCulture, v(0)) OrElse
                       Not Double.TryParse(parts(1), NumberStyles.Float, CultureInfo.InvariantCulture, v(1)) OrElse
                       Not Double.TryParse(parts(2), NumberStyles.Float, CultureInfo.InvariantCulture, v(2)) Then
                        Throw New FormatException("Snow melt line " & lineNo & ": condition '" & f(3 + i) & "' is not air|wind|snowfall.")
                    End If
                    loc.Conditions(CType(i + 1, SnowMeltConfidence)) = New SnowMeltCondition With {.AirTemperature = v(0), .WindSpeed = v(1), .SnowfallRate = v(2)}
                Next
                result.Add(loc)
            Next
            Return result
        End Function
    End Class
End Namespace
