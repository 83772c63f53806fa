Imports System.Collections.ObjectModel
Imports Belderio.Units

''' <summary>
''' One report row for a CSA construction: its name, R value, the area of it in the building and
''' the heat loss and gain through that area. Values stay measures and become text through the
''' shared input templates only when a property is read.
''' </summary>
Public Class CSAConstructionSummary

#Region "Fields"
    Private m_Description As String
    Private m_RValue As Measure(Of UnitRValue)
    Private m_Area As Measure(Of UnitArea)
    Private m_Heating As Measure(Of UnitPower)
    Private m_Cooling As Measure(Of UnitPower)
    Private m_Type As String
    Private m_HeatingTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private m_AreaTemplate As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private m_RValueTemplate As MeasureInputTemplate(Of UnitRValue) = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate
#End Region

    ''' <summary>A row for the construction named description.</summary>
    Public Sub New(ByVal description As String, ByVal rValue As Measure(Of UnitRValue), ByVal area As Measure(Of UnitArea), ByVal heating As Measure(Of UnitPower), ByVal cooling As Measure(Of UnitPower), ByVal type As String)
        m_Description = description
        m_RValue = rValue
        m_Area = area
        m_Heating = heating
        m_Cooling = cooling
        m_Type = type
    End Sub

#Region "Properties"
    ''' <summary>The kind of surface, when given.</summary>
    Public ReadOnly Property Type As String
        Get
            Return m_Type
        End Get
    End Property

    ''' <summary>The construction's name.</summary>
    Public ReadOnly Property Description As String
        Get
            Return m_Description
        End Get
    End Property

    ''' <summary>The R value as text; empty when unknown.</summary>
    Public ReadOnly Property RValue As String
        Get
            Return If(m_RValue Is Nothing, String.Empty, m_RValueTemplate.ValueText(m_RValue))
        End Get
    End Property

    ''' <summary>The area as text; empty when unknown.</summary>
    Public ReadOnly Property Area As String
        Get
            Return If(m_Area Is Nothing, String.Empty, m_AreaTemplate.ValueText(m_Area))
        End Get
    End Property

    ''' <summary>The heat loss as text; empty when unknown.</summary>
    Public ReadOnly Property Heating As String
        Get
            Return If(m_Heating Is Nothing, String.Empty, m_HeatingTemplate.ValueText(m_Heating))
        End Get
    End Property

    ''' <summary>The heat gain as text; empty when unknown.</summary>
    Public ReadOnly Property Cooling As String
        Get
            Return If(m_Cooling Is Nothing, String.Empty, m_HeatingTemplate.ValueText(m_Cooling))
        End Get
    End Property
#End Region

End Class

''' <summary>
''' Groups construction rows under one type heading (doors, walls, ceilings ...). The rows are held
''' by reference.
''' </summary>
Public Class CSAConstructionSummaryCollection

    ''' <summary>The rows of the kind of surface type.</summary>
    Public Sub New(ByVal type As String, ByVal constructions As Collection(Of CSAConstructionSummary))
        Me.Type = type
        Me.Constructions = constructions
    End Sub

    ''' <summary>The heading of the group.</summary>
    Public Property Type As String
    ''' <summary>The group's rows.</summary>
    Public Property Constructions As Collection(Of CSAConstructionSummary)

End Class
