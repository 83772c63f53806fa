' Defines the step for editing custom circuit areas. The constructor swaps the inherited tool
' palettes for this step's own, then registers the render views, snow-melt views and advanced
' commands, adding more of them in prototype mode. ShowStep sets the floorplan layers and help
' topic before the base class shows the step. The context menu gains an edit-circuit-area command
' when the last mouse-down point lies on a radiant area.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Public Class EditCircuitAreasStep
    Inherits Belderio.LoopCAD.CircuitStep

    Public Sub New()
        MyBase.New()
        ' Clearing the palettes from the base constructor leaves only the tools added here.
        m_ToolPalettes.Clear()
        m_ToolPalettes.Add(New EditCircuitAreaTools)
        If (App.AW.PrototypeMode) Then
            Me.m_ToolPalettes.Add(New Belderio.CAD.Application.PropertyViewSideBarControl)
        End If

        m_RenderViews.Add(New RequiredSurfaceTempView)

        m_RenderViews.Add(New Belderio.LoopCAD.ZoneView)
        m_RenderViews.Add(New CircuitTemperatureView)
        m_RenderViews.Add(New CircuitZoneView)
        m_RenderViews.Add(New CircuitHeatedAreaView)
        m_RenderViews.Add(New UnderHeatedRoomView)
        ' These two views go through the RenderingViews property rather than the m_RenderViews
        ' field.
        RenderingViews.Add(New ExposedFloorAreasRenderView)
        RenderingViews.Add(New ExposedCeilingAreasRenderView)
        If App.AW.PrototypeMode Then
            Me.m_RenderViews.Add(New CircuitBoundingPolygonView)
            m_RenderViews.Add(New RoomGrossAreaView)
            m_RenderViews.Add(New CircuitSegmentView)
            m_RenderViews.Add(New CircuitLayoutPolygonsView)

            m_RenderViews.Add(New TestRoomSubAreasView)
            m_RenderViews.Add(New CoilViewTest)
            m_RenderViews.Add(New HeatTransferPlateView)

        End If

        ' Snow-melt views are kept in their own list, apart from the render views above.
        m_SnowMeltViews.Add(New Belderio.LoopCAD.CircuitTemperatureView)

        If (App.AW.PrototypeMode) Then

            m_SnowMeltViews.Add(New Belderio.LoopCAD.CircuitBoundingPolygonView)
            m_SnowMeltViews.Add(New Belderio.LoopCAD.RoomGrossAreaView)
            m_SnowMeltViews.Add(New Belderio.LoopCAD.CircuitSegmentView)
            m_SnowMeltViews.Add(New Belderio.LoopCAD.CircuitLayoutPolygonsView)

        End If


        m_AdvancedTools.Add(New ReNumberCircuitsCommand)
        m_AdvancedTools.Add(New CircuitDeleteUnconnectedCommand)
        m_AdvancedTools.Add(New ResetPanelsCommand)

    End Sub
    Public Overrides ReadOnly Property Image As System.Drawing.Image
        Get
            Return ToolIcons.CircuitsTitle
        End Get
    End Property
    Public Overrides Sub LeaveStep()
        MyBase.LeaveStep()
    End Sub

    Public Overrides Sub ShowStep()


        ' The layers are set before the base ShowStep runs, so the step appears with this layer
        ' configuration.
        SetLayerState()

        MyBase.SetHelpTopic(App.AW.RootHelpTopic & "/Circuits_Manifolds/Custom_Circuit_Areas.htm")

        MyBase.ShowStep()

    End Sub

    Protected Overrides Sub BeforeShowContext(selectedItem As CAD.Document.EntityCollection, items As CAD.Application.MenuItemCollection)
        MyBase.BeforeShowContext(selectedItem, items)

    End Sub

    Public Overrides Function CustomPopupCommands(selectedEntities As CAD.Document.EntityCollection) As CAD.Application.MenuItemCollection
        Dim mycolles = MyBase.CustomPopupCommands(selectedEntities)

        'see if we clicked a circuit area
        Dim editcmd = New EditCircuitAreaCommand(App.AW.CurrentDrawingViewport.LastMouseDownPoint)
        If editcmd.IsRadiantAreaAtPoint Then
            ' AddIfExecutable adds the command to the menu only when it can run.
            mycolles.AddIfExecutable(editcmd)
        End If

        Return mycolles

    End Function

    Public Overrides ReadOnly Property HelpTopicID As String
        Get
            Return App.AW.RootHelpTopic & "/Circuits_Manifolds/Custom_Circuit_Areas.htm"

        End Get
    End Property

    Public Overrides Sub HideStep()
        MyBase.HideStep()
    End Sub

    Protected Overrides Sub SetLayerState()

        ' Enables the general, radiant and building layer groups, then sets the state of circuit,
        ' building and joist layers in turn.
        Dim _fp = App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan

        ' Resetting the render order first means earlier steps' ordering does not carry over.
        _fp.Layers().SetDefaultRenderOrder()
        'set desired layers visible. Others all invisible
        _fp.Layers().EnableLayerGroup(LayerIDs.GENERAL)
        _fp.Layers().EnableLayerGroup(LayerIDs.RADIANT) 'this will include circuit and panel layers
        _fp.Layers().EnableLayerGroup(LayerIDs.BUILDING)
        _fp.Layers.Filter(LayerIDs.RADIANT_CIRCUITS).SetLayerState(False, True, EnititySelectionMode.None) 'need to see circuit areas grayed
        _fp.Layers.Filter(LayerIDs.BUILDING).SetSelectionMode(EnititySelectionMode.SelectChildrenFromParent)
        ' The disabled circuit layer is drawn at a fade factor of 0.45 so circuit areas stay
        ' visible behind the editing tools.
        _fp.Layers().SafeGetLayer(LayerIDs.RADIANT_CIRCUITS).DisabledFadeFactor = 0.45
        _fp.Layers.Filter(LayerIDs.BUILDING).SetLayerState(True, True, EnititySelectionMode.None)
        ' Joists are turned off after the building group is enabled, so they stay hidden even
        ' though the group call enabled them.
        _fp.Layers.SafeGetLayer(LayerIDs.BUILDING_JOISTS).Enabled = False
        _fp = Nothing
    End Sub

    ''' <summary>
    ''' Shared so other code can get the step's name without an instance; Title returns this same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property MyName As String
        Get
            Return "Edit Circuit Areas"

        End Get
    End Property

    Public Overrides ReadOnly Property Title As String
        Get
            Return EditCircuitAreasStep.MyName
        End Get
    End Property

    Public Overrides ReadOnly Property ID As String
        Get
            Return "EDITCIRCUITAREAS"
        End Get
    End Property

End Class
