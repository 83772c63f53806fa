' Drives the "System Design" step, which shows radiant heating and cooling analysis over the
' floorplan. ShowStep starts with one over-temperature view: the over-cooled view when cooling is
' enabled and the primary mode is not heating, otherwise the over-heated view. It then sets the
' layers, shows the water temperature palette in the properties side bar, reruns radiant
' calculations when circuit areas are invalid, and adds a toolbar item keyed "RENDEROPTIONS" that
' LeaveStep removes by that key. PreRenderEntity rewrites entity labels before drawing, and
' RenderingViews supplies the views the tool palette lists.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Units

Public Class RadiantDesignStep
    Inherits DrawingViewBase
    ''' <summary>
    ''' Holds the single palette created in the constructor; ToolPalettes returns this same
    ''' collection each time.
    ''' </summary>
    Private m_PaletteCollection As New ToolPaletteCollection

    ''' <summary>
    ''' Kept for the life of the step so ShowStep can reuse one palette and refresh its tree on each
    ''' visit.
    ''' </summary>
    Private m_TempPalette As New WaterTempPalette
    ''' <summary>
    ''' The over-heated and over-cooled views are fields, so ShowStep and RenderingViews hand out
    ''' the same instances each time.
    ''' </summary>
    Private m_OverHeatedView As New OverHeatedRoomsView
    Private m_OverCooledView As New OverCoolededRoomsView

    Public Sub New()
        MyBase.New()
        m_PaletteCollection.Add(New RadiantDesignToolPalette)
        ' The temperature palette fills the side bar it is hosted in.
        DirectCast(m_TempPalette, IToolPalette).Control.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Builds label text just before drawing, so labels follow the latest calculations; entities
    ''' without a label are skipped.
    ''' </summary>
    Public Overrides Sub PreRenderEntity(entity As Belderio.CAD.Document.DrawingEntities.CADEntity)
        Dim circuitView As CircuitStepEntityView = LoopCADAddOnBase.Instance.DefaultExportView
        Dim na = entity.Label
        If na IsNot Nothing Then
            If TypeOf entity Is Belderio.CAD.Document.DrawingEntities.Room Then
                Dim room As Belderio.CAD.Document.DrawingEntities.Room = entity
                Dim newText As String = room.Name
                ' In drawing-only documents a room label is just its name.
                If room.Document.DesignSettings.DrawingOnly = False Then
                    ' A heated room shows its unit load, actual and required surface temperature,
                    ' supplemental heat per interior area, and heated area on separate lines.
                    If (room.IsHeated) Then
                        newText &= vbCrLf
                        newText &= LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(room.HeatingUnitLoad)
                        newText &= vbCrLf
                        newText &= "Surface (Act/Req):" & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(room.FloorRadiantPanel.Heating_ActualSurfaceTemp) & "[" & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(room.FloorRadiantPanel.Heating_RequiredSurfaceTemp) & "]"
                        newText &= vbCrLf
                        newText &= "Supplemental: " & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(room.SupplementalHeat / room.InteriorArea)
                        newText &= vbCrLf
                        newText &= "Heated Area:" & LoopCADAddOnBase.UnitTemplates.AreaTemplate.ValueUnitsText(room.FloorRadiantPanel.ActualHeatedArea)
                    Else
                        newText &= vbCrLf
                        newText &= "Not Heated"
                    End If
                End If
                ' The label is overwritten on every render, so the room name always leads.
                room.Label.Text = newText
            ElseIf TypeOf entity Is SnowMeltArea Then
                Dim snowMeltArea As SnowMeltArea = entity
                Dim newText As String = snowMeltArea.Name
                newText &= vbCrLf
                newText &= LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(snowMeltArea.UnitLoad)
                snowMeltArea.Label.Text = newText
            ElseIf TypeOf entity Is Circuit Then
                ' Circuits and manifolds reuse the default export view's label formatting in the
                ' display context.
                circuitView.SetEntityLabelText(entity, EntityRenderingContext.Display)
            ElseIf TypeOf entity Is Manifold Then
                circuitView.SetEntityLabelText(entity, EntityRenderingContext.Display)
            End If
        End If
    End Sub
    Public Overrides ReadOnly Property Image As System.Drawing.Image
        Get
            Return ToolIcons.CircuitsTitle
        End Get
    End Property

    Public Overrides Sub ShowStep()
        Me.SetHelpTopic(App.AW.RootHelpTopic & "/Analysis/Overview_Analysis.htm")
        MyBase.ShowStep()
        m_TempPalette.Visible = True
        m_TempPalette.UpdateTree()
        ActiveRenderingViews.Clear()

        ' With cooling off, the over-heated view is always the starting view.
        If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
            If App.AW.CurrentDocument.RadiantDesignDefaults.PrimaryDesignMode = RadiantDesignMode.Heating Then
                Me.ActiveRenderingViews.Add(m_OverHeatedView)
            Else
                Me.ActiveRenderingViews.Add(m_OverCooledView)
            End If
        Else
            Me.ActiveRenderingViews.Add(m_OverHeatedView)
        End If

        SetLayerState()
        RefreshView()
        App.AW.MainForm.ShowPropertiesSideBar(m_TempPalette)
        ' Recalculates on entry only when circuit areas are invalid, so the views do not show
        ' stale results.
        If App.AW.CurrentDocument.RadiantHeatingSystem.IsCircuitAreasValid = False Then
            Dim calcCommand As New UpdateRadiantCalculationsCommand
            calcCommand.Execute()
        End If
        ' Added on each ShowStep; LeaveStep removes and disposes it under the same key.
        App.AW.MainForm.MenuSites.ToolBar.AddItem(New RenderingOptionsMenu, "RENDEROPTIONS")
        ' Refreshed a second time, after any recalculation above, so the tree shows current
        ' values.
        m_TempPalette.UpdateTree()

    End Sub

    Public Overrides ReadOnly Property HelpTopicID As String
        Get
            Return App.AW.RootHelpTopic & "/Analysis/Overview_Analysis.htm"
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on every read; only the two over-temperature views are the same objects
    ''' each time, and all other views are new instances.
    ''' </summary>
    Public Overrides ReadOnly Property RenderingViews As RenderViewCollection
        Get
            ' Each cooling view goes right after its heating counterpart, and only when cooling is
            ' enabled.
            Dim c As New RenderViewCollection
            c.Add(m_OverHeatedView)
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                c.Add(m_OverCooledView)
            End If
            c.Add(New RequiredSurfaceTempView)
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                c.Add(New CoolingSurfaceTemperatureView())
            End If
            c.Add(New SupplementalHeatView)
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                c.Add(New SupplementalCoolingView)

            End If
            c.Add(New WaterTempView())

            c.Add(New UnderHeatedRoomView())
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                c.Add(New UnderCooledRoomView)
            End If
            c.Add(New CircuitTemperatureView())
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                c.Add(New CircuitCoolingTemperatureView)
            End If
            c.Add(New ZoneView)
            c.Add(New CircuitZoneView)
            c.Add(New CircuitHeatedAreaView)
            c.Add(New ExposedFloorAreasRenderView)
            c.Add(New ExposedCeilingAreasRenderView)
            ' Manual J cooling load and cooling zone views need both the Manual J add-on and a
            ' cooling load in the design settings.
            If LoopCADAddOnBase.Instance.IsManualJ And App.AW.CurrentDocument.DesignSettings.IncludeCoolingLoad Then
                c.Add(New ManualJCoolingLoadRenderView)
                c.Add(New CoolingZoneView)
            End If

            ' Geometry debugging views appear only in prototype mode.
            If App.AW.PrototypeMode Then
                c.Add(New CircuitBoundingPolygonView)
                c.Add(New RoomGrossAreaView)
                c.Add(New CircuitSegmentView)
            End If
            Return c
        End Get

    End Property

    ''' <summary>
    ''' Resets render order, then enables the general, radiant and building groups, with building
    ''' entities selected by room.
    ''' </summary>
    Protected Overrides Sub SetLayerState()
        Dim dwg As FloorplanDrawing = App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan
        dwg.Layers.SetDefaultRenderOrder()
        dwg.Layers.EnableLayerGroup(LayerIDs.GENERAL)
        dwg.Layers.EnableLayerGroup(LayerIDs.RADIANT)
        dwg.Layers.EnableLayerGroup(LayerIDs.BUILDING)
        dwg.Layers.Filter(LayerIDs.BUILDING).SetSelectionMode(EnititySelectionMode.ByRoom)
        ' Joists are hidden, and circuits get a normal fade factor of 0.7.
        dwg.Layers.SafeGetLayer(LayerIDs.BUILDING_JOISTS).Enabled = False
        dwg.Layers.SafeGetLayer(LayerIDs.RADIANT_CIRCUITS).NormalFadeFactor = 0.7
        dwg = Nothing
    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return "System Design"
        End Get
    End Property

    ''' <summary>
    ''' Clears the properties side bar and takes away the toolbar item that ShowStep added.
    ''' </summary>
    Public Overrides Sub LeaveStep()
        MyBase.LeaveStep()
        App.AW.MainForm.ShowPropertiesSideBar(DirectCast(Nothing, Control))
        App.AW.MainForm.MenuSites.ToolBar.RemoveItemAndDispose("RENDEROPTIONS")
    End Sub

    Public Overrides ReadOnly Property ToolPalettes() As ToolPaletteCollection
        Get
            Return m_PaletteCollection
        End Get
    End Property

    ''' <summary>
    ''' The step appears only in heat loss documents that are not snow melt projects, drawing-only
    ''' or radiant quick design; with no document it is hidden.
    ''' </summary>
    Public Overrides ReadOnly Property IsVisible As Boolean
        Get
            If Not App.AW.CurrentDocument Is Nothing Then
                Return App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject = False And App.AW.CurrentDocument.DocumentType = DocumentType.HeatLoss And Not App.AW.CurrentDocument.DesignSettings.DrawingOnly And Not App.AW.CurrentDocument.RadiantQuickDesign
            Else
                Return False
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ID As String
        Get
            Return "RADIANTDESIGN"
        End Get
    End Property

End Class
