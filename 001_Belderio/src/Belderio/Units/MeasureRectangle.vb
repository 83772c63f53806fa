Imports Belderio.Duct

Namespace Belderio.Units

    ''' <summary>
    ''' A rectangular cross-section (a rectangular duct's size), width by height. Its equivalent
    ''' round diameter, the round duct of equal friction and flow, follows Huebscher:
    ''' De = 1.30 (a b)^0.625 / (a + b)^0.25.
    ''' </summary>
    <Serializable()>
    Public Class MeasureRectangle
        Inherits DuctSize

#Region "Fields"
        Private ReadOnly m_Width As Measure(Of UnitLength)
        Private ReadOnly m_Height As Measure(Of UnitLength)
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A rectangle width by height.
        ''' </summary>
        Public Sub New(ByVal width As Measure(Of UnitLength), ByVal height As Measure(Of UnitLength))
            m_Width = width
            m_Height = height
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The width.</summary>
        Public ReadOnly Property Width As Measure(Of UnitLength)
            Get
                Return m_Width
            End Get
        End Property

        ''' <summary>The height.</summary>
        Public ReadOnly Property Height As Measure(Of UnitLength)
            Get
                Return m_Height
            End Get
        End Property

        ''' <summary>Rectangular.</summary>
        Public Overrides ReadOnly Property Shape As DuctShape
            Get
                Return DuctShape.Rectangular
            End Get
        End Property

        ''' <summary>The equivalent round diameter (Huebscher).</summary>
        Public Overrides ReadOnly Property Diameter As Measure(Of UnitLength)
            Get
                Dim a = m_Width.ConvertTo(UnitLength.Meters)
                Dim b = m_Height.ConvertTo(UnitLength.Meters)
                If a + b <= 0 Then Return Measure(Of UnitLength).Zero
                Return New Measure(Of UnitLength)(1.3 * Math.Pow(a * b, 0.625) / Math.Pow(a + b, 0.25), UnitLength.Meters)
            End Get
        End Property

        ''' <summary>Width x height.</summary>
        Public Overrides ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return New Measure(Of UnitArea)(m_Width.ConvertTo(UnitLength.Meters) * m_Height.ConvertTo(UnitLength.Meters), UnitArea.Meters2)
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>A copy of the rectangle.</summary>
        Public Overrides Function Clone() As DuctSize
            Return New MeasureRectangle(m_Width, m_Height)
        End Function

        ''' <summary>
        ''' The size in the unit, width x height, e.g. "14.0 x 8.0".
        ''' </summary>
        Public Overrides Function ToString(ByVal unit As UnitLength, ByVal format As String) As String
            Return m_Width.ConvertTo(unit).ToString(format) & " x " & m_Height.ConvertTo(unit).ToString(format)
        End Function
#End Region

    End Class

End Namespace
