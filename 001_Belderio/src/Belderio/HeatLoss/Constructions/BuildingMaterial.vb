' Holds a homogeneous material's name, thermal conductivity, density and specific heat, with
' conductivity as the one value the heat loss math uses. Conductivity is either given directly or
' derived from a sample's R value and thickness, and RvForThickness turns it back into the
' resistance of a slab of any thickness. The two conversions are inverses: a material built from R
' and thickness gives back that same R for that thickness.
Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' A homogeneous material known by its thermal conductivity.
    ''' </summary>
    Public Class BuildingMaterial

#Region "Fields"
        Private m_Name As String = ""
        Private m_Conductivity As Measure(Of UnitThermalConductivity)
        Private m_Density As Double
        Private m_SpecificHeat As Double
#End Region

#Region "Constructors"
        Public Sub New()
            ' A new material starts at conductivity 1 in SI units, not Nothing, so RvForThickness
            ' works before any value is set; a 0.1 m slab then gives 0.1 RSI.
            m_Conductivity = 1.0 * UnitThermalConductivity.k_SI
        End Sub

        ''' <summary>A material of the given conductivity.</summary>
        Public Sub New(name As String, conductivity As Measure(Of UnitThermalConductivity))
            m_Name = name
            m_Conductivity = conductivity
        End Sub

        ''' <summary>A material whose sample of <paramref name="thickness"/> has resistance <paramref name="rv"/>: k = thickness / R.</summary>
        Public Sub New(name As String, rv As Measure(Of UnitRValue), thickness As Measure(Of UnitLength))
            m_Name = name
            Dim rsi As Double = rv.ConvertTo(UnitRValue.RSI)
            ' A zero or negative resistance is rejected before it becomes a divisor; a valid 0.05
            ' m sample at 2.5 RSI gives k = 0.05 / 2.5 = 0.02.
            If rsi <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(rv), "A material's R value must be positive.")
            m_Conductivity = (thickness.ConvertTo(UnitLength.Meters) / rsi) * UnitThermalConductivity.k_SI
        End Sub
#End Region

#Region "Properties"
        ''' <summary>Display name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Thermal conductivity k.</summary>
        Public Property Conductivity As Measure(Of UnitThermalConductivity)
            Get
                Return m_Conductivity
            End Get
            Set(value As Measure(Of UnitThermalConductivity))
                m_Conductivity = value
            End Set
        End Property

        ''' <summary>Density in kg/m³ (0 where unknown).</summary>
        Public Property Density As Double
            Get
                Return m_Density
            End Get
            Set(value As Double)
                m_Density = value
            End Set
        End Property

        ''' <summary>Specific heat in J/(kg·K) (0 where unknown).</summary>
        Public Property SpecificHeat As Double
            Get
                Return m_SpecificHeat
            End Get
            Set(value As Double)
                m_SpecificHeat = value
            End Set
        End Property
#End Region

        ''' <summary>Resistance of a slab of this material: R = thickness / k.</summary>
        Public Function RvForThickness(thickness As Measure(Of UnitLength)) As Measure(Of UnitRValue)
            ' Both values go to SI first so that meters divided by k come out directly in RSI: 0.1
            ' m at k = 0.04 gives 2.5 RSI.
            Dim k As Double = m_Conductivity.ConvertTo(UnitThermalConductivity.k_SI)
            ' A zero k would divide by zero and a negative one would give a negative resistance.
            If k <= 0 Then Throw New InvalidOperationException("Material '" & m_Name & "' has no conductivity.")
            Return (thickness.ConvertTo(UnitLength.Meters) / k) * UnitRValue.RSI
        End Function

        ''' <summary>A copy of the material.</summary>
        Public Function Clone() As BuildingMaterial
            ' A memberwise copy; each setter replaces a field, so setting properties on the copy
            ' leaves the original's values as they were.
            Return DirectCast(MemberwiseClone(), BuildingMaterial)
        End Function

        Public Overrides Function ToString() As String
            Return m_Name
        End Function
    End Class
End Namespace
