Imports System.Globalization
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' Hour by hour glazing gain from 8 AM to 8 PM (solar time) and the Manual J adequate exposure
    ''' diversity test: the house has AED where no hour exceeds 1.3 × the average; the excess over
    ''' that limit is the excursion adjustment added to the cooling load.
    ''' </summary>
    Public Class JAEDCurve
        ''' <summary>First hour of the curve.</summary>
        Public Const MinHour As Integer = 8
        ''' <summary>Last hour of the curve.</summary>
        Public Const MaxHour As Integer = 20
        ''' <summary>Ratio of the excursion limit to the average.</summary>
        Public Const ExcursionRatio As Double = 1.3

        Private ReadOnly m_Btuh(MaxHour - MinHour) As Double

        ''' <summary>Gain at an hour (MinHour to MaxHour).</summary>
        Public ReadOnly Property HourlyLoad(hour As Integer) As Measure(Of UnitPower)
            Get
                If hour < MinHour OrElse hour > MaxHour Then Throw New ArgumentOutOfRangeException(NameOf(hour))
                Return m_Btuh(hour - MinHour) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Mean of the hourly gains.</summary>
        Public ReadOnly Property AverageLoad As Measure(Of UnitPower)
            Get
                Return m_Btuh.Average() * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>1.3 × the average.</summary>
        Public ReadOnly Property ExcursionLimit As Measure(Of UnitPower)
            Get
                Return (m_Btuh.Average() * ExcursionRatio) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Largest hourly gain.</summary>
        Public ReadOnly Property PeakLoad As Measure(Of UnitPower)
            Get
                Return m_Btuh.Max() * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Hour of the largest gain, as clock text ("3 PM").</summary>
        Public ReadOnly Property PeakLoadHrText As String
            Get
                Dim hour = MinHour + Array.IndexOf(m_Btuh, m_Btuh.Max())
                Return DateTime.Today.AddHours(hour).ToString("h tt", CultureInfo.InvariantCulture)
            End Get
        End Property

        ''' <summary>Peak above the excursion limit (zero where the curve has AED).</summary>
        Public ReadOnly Property ExcursionAdjustmentLoad As Measure(Of UnitPower)
            Get
                Return Math.Max(0, m_Btuh.Max() - m_Btuh.Average() * ExcursionRatio) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>True where no hour exceeds the excursion limit.</summary>
        Public ReadOnly Property IsAED As Boolean
            Get
                Return m_Btuh.Max() <= m_Btuh.Average() * ExcursionRatio + 0.000001
            End Get
        End Property

        ''' <summary>Sets every hour back to zero.</summary>
        Friend Sub Clear()
            Array.Clear(m_Btuh, 0, m_Btuh.Length)
        End Sub

        ''' <summary>Adds a gain at an hour, Btu/h.</summary>
        Friend Sub AddAt(hour As Integer, btuh As Double)
            m_Btuh(hour - MinHour) += btuh
        End Sub

        ''' <summary>Adds another curve hour by hour.</summary>
        Public Sub Add(other As JAEDCurve)
            If other Is Nothing Then Return
            For i = 0 To m_Btuh.Length - 1
                m_Btuh(i) += other.m_Btuh(i)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Clear sky solar irradiance on a surface (ASHRAE clear sky model, IP units): direct normal
    ''' A / exp(B / sin β), diffuse C·DN·(sky view), ground reflected 0.2·DN·(C + sin β)·(ground view),
    ''' for 21 July (declination 20.6°, A 1085, B 0.207, C 0.136) or 21 September (0°, 1151, 0.177, 0.097).
    ''' </summary>
    Public NotInheritable Class SolarGeometry
        Private Sub New()
        End Sub

        ''' <summary>Azimuth of the way a surface faces, degrees from south, west positive.</summary>
        Public Shared Function SurfaceAzimuth(exposure As Fenestration.Exposure) As Double
            Dim az() As Double = {180, -135, -90, -45, 0, 45, 90, 135}
            Return az(CInt(exposure))
        End Function

        ''' <summary>Irradiance on a vertical (or horizontal) surface at a solar hour, Btu/h·ft².</summary>
        Public Shared Function Irradiance(latitude As Double, hour As Double, exposure As Fenestration.Exposure, horizontal As Boolean, fall As Boolean) As Double
            Dim decl = If(fall, 0.0, 20.6) * Math.PI / 180
            Dim a = If(fall, 1151.0, 1085.0), b = If(fall, 0.177, 0.207), c = If(fall, 0.097, 0.136)
            Dim lat = latitude * Math.PI / 180
            Dim h = 15 * (hour - 12) * Math.PI / 180
            Dim sinBeta = Math.Cos(lat) * Math.Cos(decl) * Math.Cos(h) + Math.Sin(lat) * Math.Sin(decl)
            If sinBeta <= 0 Then Return 0
            Dim beta = Math.Asin(sinBeta)
            Dim dn = a / Math.Exp(b / sinBeta)
            If horizontal Then Return dn * sinBeta + c * dn
            Dim cosPhi = (sinBeta * Math.Sin(lat) - Math.Sin(decl)) / (Math.Cos(beta) * Math.Cos(lat))
            Dim phi = Math.Acos(Math.Max(-1, Math.Min(1, cosPhi))) * Math.Sign(h)
            Dim gamma = phi - SurfaceAzimuth(exposure) * Math.PI / 180
            Dim cosTheta = Math.Cos(beta) * Math.Cos(gamma)
            Return dn * Math.Max(0, cosTheta) + c * dn * 0.5 + 0.2 * dn * (c + sinBeta) * 0.5
        End Function

        ''' <summary>
        ''' Share of a vertical window's height an overhang shades at a solar hour: its shadow
        ''' reaches projection × tan(profile angle) = projection × tan β / cos γ below the overhang;
        ''' less the gap from the overhang to the window's top, over the window's height. Where the sun
        ''' is down or behind the wall the whole window is in shade.
        ''' </summary>
        Public Shared Function OverhangShadedFraction(latitude As Double, hour As Double, exposure As Fenestration.Exposure, fall As Boolean,
                                                      projection As Double, gap As Double, windowHeight As Double) As Double
            If projection <= 0 OrElse windowHeight <= 0 OrElse exposure = Fenestration.Exposure.Skylight Then Return 0
            Dim decl = If(fall, 0.0, 20.6) * Math.PI / 180
            Dim lat = latitude * Math.PI / 180
            Dim h = 15 * (hour - 12) * Math.PI / 180
            Dim sinBeta = Math.Cos(lat) * Math.Cos(decl) * Math.Cos(h) + Math.Sin(lat) * Math.Sin(decl)
            If sinBeta <= 0 Then Return 1
            Dim beta = Math.Asin(sinBeta)
            Dim cosPhi = (sinBeta * Math.Sin(lat) - Math.Sin(decl)) / (Math.Cos(beta) * Math.Cos(lat))
            Dim phi = Math.Acos(Math.Max(-1, Math.Min(1, cosPhi))) * Math.Sign(h)
            Dim cosGamma = Math.Cos(phi - SurfaceAzimuth(exposure) * Math.PI / 180)
            If cosGamma <= 0 Then Return 1
            Dim shadow = projection * Math.Tan(beta) / cosGamma
            Return Math.Max(0, Math.Min(1, (shadow - gap) / windowHeight))
        End Function
    End Class
End Namespace
