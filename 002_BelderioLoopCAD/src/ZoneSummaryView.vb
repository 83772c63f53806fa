' Wraps ZoneSummary for display, turning its measures into formatted text through unit templates
' taken from LoopCADAddOnBase.MeasureInputTemplates. All loading runs in the base constructor. VB
' runs the derived field initialisers only after that constructor, so base code cannot rely on
' these templates. Nothing values get placeholder text for head loss and zone load, and the room
' and heating-type strings come straight from the base protected fields.
Imports Belderio.CAD.Document
Imports Belderio.Units

Public Class ZoneSummaryView
    Inherits ZoneSummary

#Region "Members"
    ''' <summary>
    ''' These fields share names with private ZoneSummary fields but hold templates, not values.
    ''' Area, Flowrate and the others used in the getters below read the base measures.
    ''' </summary>
    Private ReadOnly m_TubeLength As MeasureInputTemplate(Of UnitLength) = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate
    Private ReadOnly m_Area As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private ReadOnly m_Flowrate As MeasureInputTemplate(Of UnitVolumetricFlowRate) = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate
    Private ReadOnly m_Headloss As MeasureInputTemplate(Of UnitPressure) = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate
    ''' <summary>
    ''' One template formats every load property, so all loads are written through the same
    ''' formatting.
    ''' </summary>
    Private ReadOnly m_HeatLoad As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate

#End Region

#Region "Constructors"
    Public Sub New(zone As Zone)
        MyBase.New(zone)
    End Sub

    Public Sub New(document As CADDocument)
        MyBase.New(document)
    End Sub

    Public Sub New(zones As DocumentZoneCollection)
        MyBase.New(zones)
    End Sub
#End Region

#Region "Public Properties"
    Public ReadOnly Property CircuitLengthTemplate As MeasureInputTemplate(Of UnitLength)
        Get
            Return m_TubeLength
        End Get
    End Property

    Public ReadOnly Property AreaTemplate As MeasureInputTemplate(Of UnitArea)
        Get
            Return m_Area
        End Get
    End Property

    Public ReadOnly Property FlowrateTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate)
        Get
            Return m_Flowrate
        End Get
    End Property

    Public ReadOnly Property HeadlossTemplate As MeasureInputTemplate(Of UnitPressure)
        Get
            Return m_Headloss
        End Get
    End Property

    Public ReadOnly Property HeatLoadTemplate As MeasureInputTemplate(Of UnitPower)
        Get
            Return m_HeatLoad
        End Get
    End Property

    Public ReadOnly Property AreaText As String
        Get
            Return m_Area.ValueText(Area)
        End Get
    End Property

    Public ReadOnly Property TubingLengthText As String
        Get
            Return m_TubeLength.ValueText(TubingLength)
        End Get
    End Property

    Public ReadOnly Property FlowRateText As String
        Get
            Return m_Flowrate.ValueText(Flowrate)
        End Get
    End Property

    ''' <summary>
    ''' Returns "unknown" when the base head loss is Nothing, so the template never receives
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property HeadlossText As String
        Get
            If HeadLoss IsNot Nothing Then
                Return m_Headloss.ValueText(HeadLoss)
            Else
                Return "unknown"
            End If

        End Get
    End Property

    Public ReadOnly Property RHLoadText As String
        Get
            Return m_HeatLoad.ValueText(RHLoad)
        End Get
    End Property

    Public ReadOnly Property ForcedAirLoadText As String
        Get
            Return m_HeatLoad.ValueText(ForcedAirLoad)
        End Get
    End Property

    Public ReadOnly Property OtherLoadText As String
        Get
            Return m_HeatLoad.ValueText(OtherLoad)
        End Get
    End Property

    Public ReadOnly Property BaseBoardLoadText As String
        Get
            Return m_HeatLoad.ValueText(BaseBoardLoad)
        End Get
    End Property

    Public ReadOnly Property SupplementalLoadText As String
        Get
            Return m_HeatLoad.ValueText(Supplemental)
        End Get
    End Property

    Public ReadOnly Property TotalLoadText As String
        Get
            Return m_HeatLoad.ValueText(TotalLoad)
        End Get
    End Property

    ''' <summary>
    ''' Totals rows have ZoneLoad Nothing because the base totals constructor clears it, which shows
    ''' here as a dash.
    ''' </summary>
    Public ReadOnly Property ZoneLoadText As String
        Get
            If ZoneLoad Is Nothing Then
                Return "-"
            End If
            Return m_HeatLoad.ValueText(ZoneLoad)
        End Get
    End Property

    ''' <summary>
    ''' Empty for totals rows, Nothing for per-zone LoopCAD rows (which never set the room list),
    ''' and the room names for HeatCAD zones.
    ''' </summary>
    Public ReadOnly Property RoomNames As String
        Get
            Return m_RoomsString
        End Get
    End Property

    Public ReadOnly Property HeatingTypesText As String
        Get
            Return m_HeatingTypesString
        End Get
    End Property
#End Region

End Class
