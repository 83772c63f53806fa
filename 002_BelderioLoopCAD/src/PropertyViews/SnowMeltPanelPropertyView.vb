' Exposes a snow melt area's floor heating panel to a property grid as read-only values grouped
' under a panel heading and a heating heading. Every property reads through to the area or its
' panel when it is asked, so the view holds no values of its own and shows the current ones.
' Spacing alone looks past the panel, to the circuit layout settings.
Imports System.ComponentModel
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace PropertyViews

    ''' <summary>
    ''' Property-grid view of a snow melt area's radiant panel and circuit settings, as the user reads
    ''' them: its structure, heated area, spacing, loads and water temperatures. Values are measures;
    ''' the snow melt property control shows them in the program's units.
    ''' </summary>
    Public Class SnowMeltPanelPropertyView

        ''' <summary>
        ''' The category attributes below refer to these two names, so each property lands under one
        ''' of the two grid headings.
        ''' </summary>
        Public Const PANELCATEGORY As String = "Radiant Panel"
        Public Const HEATINGCATEGORY As String = "Snow Melt Heating"

        ''' <summary>
        ''' This is the view's only state, and every property reads through it at call time.
        ''' </summary>
        Private ReadOnly m_SnowMelt As SnowMeltArea

        Public Sub New(snowMelt As SnowMeltArea)
            m_SnowMelt = snowMelt
        End Sub

        ''' <summary>
        ''' The panel is fetched from the area on each call rather than stored, so the panel
        ''' properties follow whichever panel the area holds at that moment.
        ''' </summary>
        Private ReadOnly Property Panel As RoomFloorRadiantPanel
            Get
                Return m_SnowMelt.FloorHeatingPanel
            End Get
        End Property

        <Category(PANELCATEGORY)>
        <DisplayName("Panel Type")>
        Public ReadOnly Property PanelType As String
            Get
                ' A panel without a structure shows an empty name instead of failing on the
                ' missing structure.
                Return If(Panel.PanelStructure Is Nothing, "", Panel.PanelStructure.Name)
            End Get
        End Property

        <Category(PANELCATEGORY)>
        <DisplayName("Heated Area")>
        Public ReadOnly Property HeatedArea As Measure(Of UnitArea)
            Get
                Return Panel.ActivePanelHeatingArea
            End Get
        End Property

        ''' <summary>The spacing the area's circuits are laid out at (Circuits > Circuit Settings sets it).</summary>
        <Category(PANELCATEGORY)>
        Public ReadOnly Property Spacing As Measure(Of UnitLength)
            Get
                ' When the area has a circuit entry, that entry's layout settings take priority
                ' over the area's own. The If picks the settings object first, and Spacing is then
                ' read from the one chosen.
                Return If(m_SnowMelt.CircuitEntry IsNot Nothing, m_SnowMelt.CircuitEntry.LayoutSettings, m_SnowMelt.LayoutSettings).Spacing
            End Get
        End Property

        <Category(HEATINGCATEGORY)>
        <DisplayName("Required Unit Output")>
        Public ReadOnly Property RequiredUnitOutput As Measure(Of UnitPowerFlux)
            Get
                Return Panel.RequiredUnitPanelOutput
            End Get
        End Property

        <Category(HEATINGCATEGORY)>
        <DisplayName("Required Output")>
        Public ReadOnly Property RequiredOutput As Measure(Of UnitPower)
            Get
                Return Panel.RequiredPanelOutput
            End Get
        End Property

        <Category(HEATINGCATEGORY)>
        <DisplayName("Back Loss")>
        Public ReadOnly Property BackLoss As Measure(Of UnitPower)
            Get
                Return Panel.BackLoss
            End Get
        End Property

        <Category(HEATINGCATEGORY)>
        <DisplayName("Avg. Required Water Temp.")>
        Public ReadOnly Property AvgRequiredWaterTemp As Measure(Of UnitTemperature)
            Get
                Return Panel.AvgRequiredWaterTemp
            End Get
        End Property

        <Category(HEATINGCATEGORY)>
        <DisplayName("Required Supply Water Temp.")>
        Public ReadOnly Property RequiredSupplyWaterTemp As Measure(Of UnitTemperature)
            Get
                Return Panel.RequiredSupplyWaterTemp
            End Get
        End Property

    End Class

End Namespace
