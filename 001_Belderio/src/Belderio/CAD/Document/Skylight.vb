Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>A skylight in a room's ceiling: its size, tilt and construction.</summary>
    <Serializable()>
    Public Class Skylight

#Region "Fields"
        Private m_Name As String = ""
        Private m_Width As Double
        Private m_Length As Double
        Private m_Tilt As Double
        Private m_Construction As BuildingConstruction
#End Region

        ''' <summary>Makes a skylight of the given size and construction.</summary>
        Public Sub New(ByVal name As String, ByVal width As Measure(Of UnitLength), ByVal length As Measure(Of UnitLength), ByVal construction As BuildingConstruction)
            m_Name = name
            Me.Width = width
            Me.Length = length
            m_Construction = construction
        End Sub

#Region "Properties"
        ''' <summary>The skylight's name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The skylight's width.</summary>
        Public Property Width As Measure(Of UnitLength)
            Get
                Return m_Width * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Width = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The skylight's length up the slope.</summary>
        Public Property Length As Measure(Of UnitLength)
            Get
                Return m_Length * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Length = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The skylight's length up the slope (same as <see cref="Length"/>).</summary>
        Public Property Height As Measure(Of UnitLength)
            Get
                Return Length
            End Get
            Set(value As Measure(Of UnitLength))
                Length = value
            End Set
        End Property

        ''' <summary>The slope of the skylight from horizontal, in degrees.</summary>
        Public Property Tilt As Double
            Get
                Return m_Tilt
            End Get
            Set(value As Double)
                m_Tilt = value
            End Set
        End Property

        ''' <summary>True for a flat skylight (tilt under 1°).</summary>
        Public ReadOnly Property IsHorizontal As Boolean
            Get
                Return Math.Abs(m_Tilt) < 1
            End Get
        End Property

        ''' <summary>The glazing area: width times length.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return (m_Width * m_Length) * UnitArea.Inches2
            End Get
        End Property

        ''' <summary>The skylight's construction.</summary>
        Public Property Construction As BuildingConstruction
            Get
                Return m_Construction
            End Get
            Set(value As BuildingConstruction)
                m_Construction = value
            End Set
        End Property
#End Region

        ''' <summary>A copy with its own construction.</summary>
        Public Function Clone() As Skylight
            Dim c = DirectCast(MemberwiseClone(), Skylight)
            If m_Construction IsNot Nothing Then c.m_Construction = m_Construction.Clone()
            Return c
        End Function

    End Class

End Namespace
