Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' A heat transfer fluid: water, or water with a percentage (by volume) of ethylene or propylene
    ''' glycol. Its density, dynamic viscosity and specific heat depend on the temperature.
    ''' </summary>
    ''' <remarks>
    ''' Water: density from Kell's formula, viscosity from the Vogel equation, specific heat from a
    ''' polynomial fitted to the steam tables (0 to 100 °C). Glycols: pure glycol properties by
    ''' temperature, mixed with water by mass fraction (ideal mixing of volumes for the density, mass
    ''' weighting of the glycol's apparent specific heat in solution and of the logarithm of the viscosity).
    ''' </remarks>
    Public Class Fluid

#Region " Types "
        ''' <summary>
        ''' The glycol added to the water.
        ''' </summary>
        Public Enum avGlycolType
            None = 0
            Ethylene = 1
            Propylene = 2
        End Enum
#End Region

#Region " Fields "
        Private m_GlycolPercentage As Double
        Private m_GlycolType As avGlycolType
#End Region

#Region " Constructors "
        ''' <summary>
        ''' Plain water.
        ''' </summary>
        Public Sub New()
            Me.New(0, avGlycolType.None)
        End Sub

        ''' <summary>
        ''' Water with glycolPercentage percent (by volume, 0 to 100) of the given glycol.
        ''' </summary>
        Public Sub New(ByVal glycolPercentage As Double, ByVal glycolType As avGlycolType)
            If glycolPercentage < 0 OrElse glycolPercentage > 100 Then Throw New ArgumentOutOfRangeException("glycolPercentage")
            m_GlycolPercentage = glycolPercentage
            m_GlycolType = If(glycolPercentage = 0, avGlycolType.None, glycolType)
            If m_GlycolType = avGlycolType.None Then m_GlycolPercentage = 0
        End Sub
#End Region

#Region " Properties "
        ''' <summary>
        ''' Plain water.
        ''' </summary>
        Public Shared ReadOnly Property Water As Fluid
            Get
                Return New Fluid()
            End Get
        End Property

        ''' <summary>
        ''' Percent of glycol by volume (0 for water).
        ''' </summary>
        Public ReadOnly Property GlycolPercentage As Double
            Get
                Return m_GlycolPercentage
            End Get
        End Property

        ''' <summary>
        ''' The glycol in the water (None for water).
        ''' </summary>
        Public ReadOnly Property GlycolType As avGlycolType
            Get
                Return m_GlycolType
            End Get
        End Property

        ''' <summary>
        ''' "Water" or, for example, "30% Propylene Glycol".
        ''' </summary>
        Public ReadOnly Property Name As String
            Get
                If m_GlycolType = avGlycolType.None Then Return "Water"
                Return m_GlycolPercentage.ToString("0.#") & "% " & m_GlycolType.ToString() & " Glycol"
            End Get
        End Property

        ''' <summary>
        ''' Mass fraction of glycol (0 to 1), from the volume percentage and the pure densities at 20 °C.
        ''' </summary>
        Public ReadOnly Property GlycolMassFraction As Double
            Get
                If m_GlycolType = avGlycolType.None Then Return 0
                Dim phi As Double = m_GlycolPercentage / 100.0
                Dim rg As Double = PureGlycolDensity(20)
                Dim rw As Double = WaterDensity(20)
                Return phi * rg / (phi * rg + (1 - phi) * rw)
            End Get
        End Property
#End Region

#Region " Properties by temperature "
        ''' <summary>
        ''' Density at the temperature.
        ''' </summary>
        Public Function Density(ByVal temperature As Measure(Of UnitTemperature)) As Measure(Of UnitDensity)
            Dim t As Double = temperature.ConvertTo(UnitTemperature.Celcius)
            Dim rw As Double = WaterDensity(t)
            If m_GlycolType = avGlycolType.None Then Return New Measure(Of UnitDensity)(rw, UnitDensity.Kg_meter3)
            Dim w As Double = GlycolMassFraction
            Return New Measure(Of UnitDensity)(1.0 / (w / PureGlycolDensity(t) + (1 - w) / rw), UnitDensity.Kg_meter3)
        End Function

        ''' <summary>
        ''' Dynamic viscosity at the temperature.
        ''' </summary>
        Public Function Viscosity(ByVal temperature As Measure(Of UnitTemperature)) As Measure(Of UnitViscosity)
            Dim t As Double = temperature.ConvertTo(UnitTemperature.Celcius)
            Dim mw As Double = WaterViscosity(t)
            If m_GlycolType = avGlycolType.None Then Return New Measure(Of UnitViscosity)(mw, UnitViscosity.Pa_s)
            Dim w As Double = GlycolMassFraction
            Return New Measure(Of UnitViscosity)(Math.Exp(w * Math.Log(PureGlycolViscosity(t)) + (1 - w) * Math.Log(mw)), UnitViscosity.Pa_s)
        End Function

        ''' <summary>
        ''' Specific heat at the temperature.
        ''' </summary>
        Public Function HeatCapacity(ByVal temperature As Measure(Of UnitTemperature)) As Measure(Of UnitSpecificHeat)
            Dim t As Double = temperature.ConvertTo(UnitTemperature.Celcius)
            Dim cw As Double = WaterSpecificHeat(t)
            If m_GlycolType = avGlycolType.None Then Return New Measure(Of UnitSpecificHeat)(cw, UnitSpecificHeat.J_per_kg_K)
            Dim w As Double = GlycolMassFraction
            Return New Measure(Of UnitSpecificHeat)(w * PureGlycolSpecificHeat(t) + (1 - w) * cw, UnitSpecificHeat.J_per_kg_K)
        End Function
#End Region

#Region " Methods "
        ''' <summary>
        ''' True when other is the same glycol at the same percentage.
        ''' </summary>
        Public Function IsEqualTo(ByVal other As Fluid) As Boolean
            If other Is Nothing Then Return False
            Return other.m_GlycolType = m_GlycolType AndAlso Math.Abs(other.m_GlycolPercentage - m_GlycolPercentage) < 0.000001
        End Function

        ''' <summary>
        ''' A fluid equals another of the same glycol at the same percentage (a list finds the copy a project holds).
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return IsEqualTo(TryCast(obj, Fluid))
        End Function

        ''' <summary>
        ''' Hash of the glycol and its percentage.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return m_GlycolType.GetHashCode() Xor Math.Round(m_GlycolPercentage, 6).GetHashCode()
        End Function

        ''' <summary>
        ''' The name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function
#End Region

#Region " Pure components "
        ''' <summary>
        ''' Kell's density of air-free water, kg/m³, t in °C.
        ''' </summary>
        Private Shared Function WaterDensity(ByVal t As Double) As Double
            Return (999.83952 + 16.945176 * t - 0.0079870401 * t ^ 2 - 0.000046170461 * t ^ 3 + 0.00000010556302 * t ^ 4 - 0.00000000028054253 * t ^ 5) / (1 + 0.01687985 * t)
        End Function

        ''' <summary>
        ''' Vogel equation for water, Pa·s, t in °C.
        ''' </summary>
        Private Shared Function WaterViscosity(ByVal t As Double) As Double
            Return 0.00002414 * 10 ^ (247.8 / (t + 273.15 - 140))
        End Function

        ''' <summary>
        ''' Specific heat of liquid water, J/kg·K, t in °C.
        ''' </summary>
        Private Shared Function WaterSpecificHeat(ByVal t As Double) As Double
            Return 4217.4 - 3.720283 * t + 0.1412855 * t ^ 2 - 0.002654387 * t ^ 3 + 0.00002093236 * t ^ 4
        End Function

        Private Function PureGlycolDensity(ByVal t As Double) As Double
            If m_GlycolType = avGlycolType.Ethylene Then Return 1127.7 - 0.697 * t
            Return 1050.0 - 0.77 * t
        End Function

        Private Function PureGlycolViscosity(ByVal t As Double) As Double
            ' Vogel fits through the handbook values of the pure glycols (Pa·s).
            ' Ethylene: 19.9 mPa·s at 20 °C, 4.95 at 60 °C; propylene: 56 mPa·s at 20 °C, 8.6 at 60 °C.
            If m_GlycolType = avGlycolType.Ethylene Then Return 0.0000341 * Math.Exp(911.7 / (t + 273.15 - 150.0))
            Return 0.0000105 * Math.Exp(1228.3 / (t + 273.15 - 150.0))
        End Function

        Private Function PureGlycolSpecificHeat(ByVal t As Double) As Double
            ' Apparent specific heat of the glycol in water solution (handbook values near 30 %).
            If m_GlycolType = avGlycolType.Ethylene Then Return 2286.0 + 4.9 * t
            Return 3012.0 + 4.4 * t
        End Function
#End Region

    End Class

End Namespace
