Imports Belderio.Units

Namespace Belderio.Duct

    ''' <summary>
    ''' The size of a round duct, its inside diameter. An empty size has zero diameter and area.
    ''' Rectangular sizes are <see cref="MeasureRectangle"/>.
    ''' </summary>
    <Serializable()>
    Public Class DuctSize

#Region "Fields"
        Private m_Diameter As Measure(Of UnitLength)
#End Region

#Region "Constructors"
        ''' <summary>
        ''' An empty size.
        ''' </summary>
        Public Sub New()
            m_Diameter = Measure(Of UnitLength).Zero
        End Sub

        ''' <summary>
        ''' A round duct of the diameter.
        ''' </summary>
        Public Sub New(ByVal diameter As Measure(Of UnitLength))
            m_Diameter = diameter
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The cross-section's shape.</summary>
        Public Overridable ReadOnly Property Shape As DuctShape
            Get
                Return DuctShape.Round
            End Get
        End Property

        ''' <summary>The diameter of a round duct; for other shapes the equivalent round diameter.</summary>
        Public Overridable ReadOnly Property Diameter As Measure(Of UnitLength)
            Get
                Return m_Diameter
            End Get
        End Property

        ''' <summary>The inside area: pi D² / 4 for a round duct.</summary>
        Public Overridable ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Dim d = m_Diameter.ConvertTo(UnitLength.Meters)
                Return New Measure(Of UnitArea)(Math.PI * d * d / 4.0, UnitArea.Meters2)
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' A copy of the size.
        ''' </summary>
        Public Overridable Function Clone() As DuctSize
            Return New DuctSize(m_Diameter)
        End Function

        ''' <summary>
        ''' The size in the unit, e.g. "8.0" for an 8 in. round duct.
        ''' </summary>
        Public Overridable Overloads Function ToString(ByVal unit As UnitLength, ByVal format As String) As String
            Return m_Diameter.ConvertTo(unit).ToString(format)
        End Function

        ''' <summary>
        ''' The size in inches with its unit.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return ToString(UnitLength.Inches, "0.#") & " in"
        End Function
#End Region

    End Class

End Namespace
