' Defines the Circuits step of the drawing workflow: the tool palettes, render views, advanced
' commands, context menu entries, selection filtering and layer setup that apply while circuits
' and manifolds are edited. The constructor fills the palette, view and command collections once.
' ShowStep and LeaveStep then add and remove the advanced commands and the rendering options
' toolbar item around the base class calls. RenderingViews rebuilds its list from the current
' document's settings each time it is read and stores the result in m_RenderViews.
' PostProcessEntitySelection keeps circuits apart from circuit areas in both the incoming and the
' document selection.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Public Class CircuitStep
    Inherits DrawingViewBase

    Public Sub New()
        ' Palettes are added in order, so circuit drawing tools come first, supply/return tools
        ' second when enabled, and the property sidebar last in prototype mode.
        Me.m_ToolPalettes.Add(New CircuitDrawingTools())
        ' Supply/return piping (building source, pipes, valves) is drawn with the manifolds.
        If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then Me.m_ToolPalettes.Add(New SupplyReturnToolsPalette)

        If App.AW.PrototypeMode Then
            Me.m_ToolPalettes.Add(New PropertyViewSideBarControl)
        End If


        Me.m_RenderViews.Add(New RequiredSurfaceTempView)
        Me.m_RenderViews.Add(New ZoneView)
        Me.m_RenderViews.Add(New CircuitTemperatureView)
        Me.m_RenderViews.Add(New CircuitZoneView)
        Me.m_RenderViews.Add(New CircuitHeatedAreaView)
        Me.m_RenderViews.Add(New UnderHeatedRoomView)
        ' Reading RenderingViews runs its getter, which builds a new collection and assigns it to
        ' m_RenderViews, so this view is added to that rebuilt collection rather than to the one
        ' filled just above.
        Me.RenderingViews.Add(New ExposedFloorAreasRenderView)
        Me.RenderingViews.Add(New ExposedCeilingAreasRenderView)
        If App.AW.PrototypeMode Then
            Me.m_RenderViews.Add(New CircuitBoundingPolygonView)
            Me.m_RenderViews.Add(New RoomGrossAreaView)
            Me.m_RenderViews.Add(New CircuitSegmentView)
            Me.m_RenderViews.Add(New CircuitLayoutPolygonsView)
            Me.m_RenderViews.Add(New TestRoomSubAreasView)
            Me.m_RenderViews.Add(New CoilViewTest)
            Me.m_RenderViews.Add(New HeatTransferPlateView)


        End If


        ' Snow melt projects get their own smaller view set, kept in m_SnowMeltViews, with the
        ' bounding, gross area, segment and layout polygon views only in prototype mode.
        Me.m_SnowMeltViews.Add(New CircuitTemperatureView)
        If App.AW.PrototypeMode Then
            Me.m_SnowMeltViews.Add(New CircuitBoundingPolygonView)
            Me.m_SnowMeltViews.Add(New RoomGrossAreaView)
            Me.m_SnowMeltViews.Add(New CircuitSegmentView)
            Me.m_SnowMeltViews.Add(New CircuitLayoutPolygonsView)
        End If


        ' These commands are registered on the Advanced menu only while the step is shown;
        ' ShowStep adds this same collection and LeaveStep removes it.
        Me.m_AdvancedTools.Add(New ReNumberCircuitsCommand())
        Me.m_AdvancedTools.Add(New CircuitDeleteUnconnectedCommand())
        Me.m_AdvancedTools.Add(New ResetPanelsCommand())
        Me.m_AdvancedTools.Add(New CircuitRefilletAllCommand)
        Me.m_AdvancedTools.Add(New StraightenCircuitsCommand)
        Me.m_AdvancedTools.Add(New CountCircuitBendsCommand)
        Me.m_AdvancedTools.Add(New CountCircuitJoistPenetrationsCommand)
        Me.m_AdvancedTools.Add(New CopyCircuitsFromOtherFloorplan)
        Me.m_AdvancedTools.Add(New SplitManifoldCommand)
        Me.m_AdvancedTools.Add(New ResetManifoldDeltaTCommand)
        Me.m_AdvancedTools.Add(New ResetLabelPositionCommand)
        Me.m_AdvancedTools.Add(New ResetAllPropertiesCommand)
        Me.m_AdvancedTools.Add(New ShowMultiTubeSpacingDialogCommand)
        Me.m_AdvancedTools.Add(New CircuitMappingDialogCommand)

    End Sub


    Public Overloads Overrides Sub KeyDown(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Integer)
        ' Ctrl+A is taken over here to select related circuits instead of a plain select-all;
        ' other keys are ignored.
        If KeyCode = Keys.A And My.Computer.Keyboard.CtrlKeyDown Then
            Dim cmd As New SelectRelatedCircuitsCommand
            cmd.Execute()
        End If
    End Sub

    ''' <summary>
    ''' Starts from the base menu and appends entries; the circuit and area checks read the
    ''' document's current selection rather than selectedEntities. Selecting a circuit vector adds
    ''' the manifold submenu, a separator, then Move and Copy operations.
    ''' </summary>
    Public Overloads Overrides Function CustomPopupCommands(selectedEntities As EntityCollection) As MenuItemCollection
        Dim menuItems As MenuItemCollection = MyBase.CustomPopupCommands(selectedEntities)

        Dim _MergeCommand As New MergeRoomsIntoCircuitAreaCommand
        ' The merge entry appears only when the command reports it can run on the current state.
        If _MergeCommand.CanExecute Then
            menuItems.Add(_MergeCommand)
        End If


        If App.AW.CurrentDocument.SelectedObjects.ContainsAny(GetType(CircuitVector)) Then
            'Add the Circuit Manifold Menu
            menuItems.Add(New CircuitManifoldMenu(App.AW.CurrentDocument.SelectedObjects))
            menuItems.AddSeparator()
            menuItems.Add(New StartOperationCommand(New CopyMoveCircuitOperation(MoveCopyMode.Move), "Move Circuits", True))
            menuItems.Add(New StartOperationCommand(New CopyMoveCircuitOperation(MoveCopyMode.Copy), "Copy Circuits", True))
        End If

        ' A selection holding both a circuit vector and a circuit area gets both pairs of
        ' move/copy entries, circuits first.
        If App.AW.CurrentDocument.SelectedObjects.ContainsAny(GetType(CircuitArea)) Then
            menuItems.Add(New StartOperationCommand(New CopyMoveCircuitAreaOperation(MoveCopyMode.Move), "Move Circuit Area", True))
            menuItems.Add(New StartOperationCommand(New CopyMoveCircuitAreaOperation(MoveCopyMode.Copy), "Copy Circuit Area", True))

        End If

        Dim cmdCommand As New SelectRelatedCircuitsCommand
        If cmdCommand.CanExecute Then
            menuItems.Add(cmdCommand)
        End If

        Return menuItems
    End Function

    ''' <summary>
    ''' Shares the same view that PreRenderEntity uses for labels, so the default rendering and the
    ''' entity labels come from one view.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property DefaultRenderView As EntityViewBase
        Get
            Return LoopCADAddOnBase.Instance().DefaultExportView

        End Get
    End Property

    ''' <summary>
    ''' The base class runs first, then every entity gets its label text set from the default export
    ''' view before it is drawn.
    ''' </summary>
    Public Overloads Overrides Sub PreRenderEntity(ByVal entity As CADEntity)
        MyBase.PreRenderEntity(entity)

        'Draw the Circuit Layout

        'Use the auto circuit view for this purpose
        Dim _View As EntityViewBase = LoopCADAddOnBase.Instance().DefaultExportView
        _View.SetEntityLabelText(entity, EntityRenderingContext.Default)


    End Sub

    ''' <summary>
    ''' Two passes. First, if a Circuit or CircuitVector is in the incoming set or already in the
    ''' document selection, every ICircuitLayoutArea is removed from both. Second, only when the
    ''' incoming set itself holds circuits or vectors, circuit areas leave the document selection
    ''' and everything else leaves the incoming set. Example: picking a circuit and a room returns
    ''' just the circuit.
    ''' </summary>
    Public Overloads Overrides Function PostProcessEntitySelection(ByVal selectedObjects As EntityCollection) As EntityCollection

        If selectedObjects.ContainsAny(GetType(Circuit)) Or selectedObjects.ContainsAny(GetType(CircuitVector)) Or App.AW.CurrentDocument.SelectedObjects.ContainsAny(GetType(Circuit)) Or App.AW.CurrentDocument.SelectedObjects.ContainsAny(GetType(CircuitVector)) Then
            'Don't allow circuit areas into the selection set when we have a circuit selected
            '3/23/17 ICircuitLayout has been deprecated by ICircuitLayoutArea and the newer paradigm
            ' if a circuit is selected, don't allow circuitLayoutArea into the selection set
            App.AW.CurrentDocument.SelectedObjects.RemoveByInterface(GetType(ICircuitLayoutArea))
            selectedObjects.RemoveByInterface(GetType(ICircuitLayoutArea))
        End If


        If selectedObjects.ContainsAny(GetType(Circuit)) Or selectedObjects.ContainsAny(GetType(CircuitVector)) Then
            'Only allow circuits or circuit vectors to be in the selection set. Remove any areas.

            App.AW.CurrentDocument.SelectedObjects.Remove(App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CircuitArea)))
            ' Iterating over a clone lets entities be removed from selectedObjects without
            ' changing the collection being enumerated.
            For Each Entity As CADEntity In selectedObjects.Clone
                If Not TypeOf (Entity) Is Circuit And Not TypeOf (Entity) Is CircuitVector Then
                    selectedObjects.Remove(Entity)
                End If
            Next

        End If

        Return selectedObjects

    End Function

    Public Overloads Overrides ReadOnly Property Image As Image
        Get
            Return ToolIcons.CircuitsTitle
        End Get
    End Property

    Public Overloads Overrides Sub LeaveStep()
        ' The "RENDEROPTIONS" key must match the one used in ShowStep so the same toolbar item is
        ' found and disposed.
        App.AW.MainForm.MenuSites.AdvancedMenu.RemoveCommands(Me.m_AdvancedTools)
        App.AW.MainForm.MenuSites.ToolBar.RemoveItemAndDispose("RENDEROPTIONS")


        MyBase.LeaveStep()
    End Sub

    Public Overloads Overrides Sub ShowStep()

        ' Layer state is set before the base ShowStep so the base works with the layers already
        ' configured for this step.
        SetLayerState()

        If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
            SetHelpTopic("Snowmelt/Circuits_and_Manifolds_SM.htm")
        Else
            SetHelpTopic(App.AW.RootHelpTopic & "/Circuits_Manifolds/Manifolds.htm")
        End If

        MyBase.ShowStep()

        ' Commands and the toolbar item are added after the base ShowStep and removed in LeaveStep
        ' before the base LeaveStep, so each show is paired with one removal.
        App.AW.MainForm.MenuSites.AdvancedMenu.AddCommands(Me.m_AdvancedTools)
        App.AW.MainForm.MenuSites.ToolBar.AddItem(New RenderingOptionsMenu, "RENDEROPTIONS")


    End Sub

    Public Overloads Overrides ReadOnly Property HelpTopicID As String
        Get
            ' Must stay in step with the topic chosen in ShowStep, which uses the same snow melt
            ' test and paths.
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                Return "Snowmelt/Circuits_and_Manifolds_SM.htm"
            Else
                Return App.AW.RootHelpTopic & "/Circuits_Manifolds/Manifolds.htm"
            End If
        End Get
    End Property

    Public Overloads Overrides Sub HideStep()


        MyBase.HideStep()
    End Sub

    ''' <summary>
    ''' Builds a new collection on every read. With no current document it returns an empty
    ''' collection, and that empty collection also replaces m_RenderViews.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property RenderingViews As RenderViewCollection
        Get


            Dim narrowis As New RenderViewCollection

            Dim CreateSurfaceViews As Boolean = True
            If App.AW.CurrentDocument IsNot Nothing Then
                ' DrawingOnly turns off the surface temperature, circuit temperature, heated area
                ' and under-heated views; zone, tube type, exposed area, turn, penetration and
                ' extents views stay.
                CreateSurfaceViews = Not App.AW.CurrentDocument.DesignSettings.DrawingOnly

                ' Snow melt projects skip the heating and cooling surface views entirely and show
                ' circuit temperature, tube type and extents.
                If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                    'Snow Melt Rendering Views
                    narrowis.Add(New CircuitTemperatureView)

                    narrowis.Add(New TubeTypeRenderView)
                    narrowis.Add(New DrawingExtentsView)
                    If App.AW.PrototypeMode Then
                        narrowis.Add(New CircuitBoundingPolygonView)
                        narrowis.Add(New RoomGrossAreaView)
                        narrowis.Add(New CircuitSegmentView)
                        narrowis.Add(New CircuitLayoutPolygonsView)
                        narrowis.Add(New DebugRenderingView)
                    End If

                Else

                    If CreateSurfaceViews Then
                        narrowis.Add(New RequiredSurfaceTempView)

                        ' Each cooling view is added right after its heating counterpart, so
                        ' enabling cooling places the pairs next to each other in the list.
                        If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                            narrowis.Add(New CoolingSurfaceTemperatureView)
                        End If
                    End If

                    narrowis.Add(New ZoneView)


                    If CreateSurfaceViews Then
                        narrowis.Add(New CircuitTemperatureView)

                        If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                            narrowis.Add(New CircuitCoolingTemperatureView)
                        End If
                    End If

                    narrowis.Add(New TubeTypeRenderView)
                    narrowis.Add(New CircuitZoneView)

                    If CreateSurfaceViews Then

                        narrowis.Add(New CircuitHeatedAreaView)
                        narrowis.Add(New UnderHeatedRoomView)

                        If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                            narrowis.Add(New UnderCooledRoomView)
                        End If


                    End If

                    narrowis.Add(New ExposedFloorAreasRenderView)
                    narrowis.Add(New ExposedCeilingAreasRenderView)
                    narrowis.Add(New CircuitTurnCountView)
                    narrowis.Add(New CircuitJoistPenetrationView)
                    narrowis.Add(New DrawingExtentsView)
                    ' Debug and test views are appended last and only in prototype mode.
                    If App.AW.PrototypeMode Then
                        narrowis.Add(New CircuitBoundingPolygonView)
                        narrowis.Add(New RoomGrossAreaView)
                        narrowis.Add(New CircuitSegmentView)
                        narrowis.Add(New CircuitLayoutPolygonsView)
                        narrowis.Add(New TestRoomSubAreasView)
                        narrowis.Add(New DebugRenderingView)
                        narrowis.Add(New CoilViewTest)
                        narrowis.Add(New HeatTransferPlateView)
                        narrowis.Add(New HeatingKitView)
                    End If

                End If
            End If

            ' Storing the rebuilt list keeps m_RenderViews matching what was last returned.
            Me.m_RenderViews = narrowis

            Return narrowis
        End Get
    End Property

    Protected Overloads Overrides Sub SetLayerState()
        With App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan
            Dim _CircuitFilter As Layer = .Layers.SafeGetLayer(LayerIDs.RADIANT_CIRCUITS)
            Dim _CircuitEntryFilter As Layer = .Layers.SafeGetLayer(LayerIDs.RADIANT_CIRCUITENTRY)
            Dim _CircuitLabels As Layer = .Layers.SafeGetLayer(LayerIDs.RADIANT_CIRCUITS_LABELS)
            Dim _ManifoldFilter As Layer = .Layers.SafeGetLayer(LayerIDs.RADIANT_MANIFOLDS)
            Dim _ManifoldLabelFilter As Layer = .Layers.SafeGetLayer(LayerIDs.RADIANT_MANIFOLDS_LABELS)

            ' Render order is reset before the layer groups are enabled, so each visit to the step
            ' starts from the default ordering.
            .Layers.SetDefaultRenderOrder()
            .Layers.EnableLayerGroup(LayerIDs.GENERAL)
            .Layers.EnableLayerGroup(LayerIDs.RADIANT)
            .Layers.EnableLayerGroup(LayerIDs.BUILDING)

            ' Building entities are set to polyline selection mode while circuits are edited, and
            ' the joist layer is hidden.
            .Layers.Filter(LayerIDs.BUILDING).SetSelectionMode(EnititySelectionMode.PolyLine)
            .Layers.SafeGetLayer(LayerIDs.BUILDING_JOISTS).Enabled = False

            .Layers.Filter(LayerIDs.HYDRONIC).SetLayerState(False, True, EnititySelectionMode.Default)

        End With
    End Sub

    ''' <summary>
    ''' Shared so the step name can be read without an instance; Title returns the same text.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Name As String
        Get
            Return "Circuits"
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property Title As String
        Get
            Return Name
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property ToolPalettes As ToolPaletteCollection
        Get
            Return Me.m_ToolPalettes
        End Get
    End Property

    ''' <summary>
    ''' Fixed identifier for this step, separate from the display title.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property ID As String
        Get
            Return "CIRCUITS"
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property IsVisible As Boolean
        Get
            If App.AW.CurrentDocument IsNot Nothing Then
                ' The step is offered only for hydronic drawings that are not quick designs; with
                ' no open document it is hidden.
                If App.AW.CurrentDocument.DocumentType = DocumentType.HydronicDrawing And App.AW.CurrentDocument.RadiantQuickDesign = False Then
                    Return True
                End If

            End If

            Return False
        End Get
    End Property



    ''' <summary>
    ''' Filled once in the constructor and returned as-is by ToolPalettes.
    ''' </summary>
    Protected m_ToolPalettes As New ToolPaletteCollection
    Protected m_SnowMeltViews As New RenderViewCollection
    ''' <summary>
    ''' Filled once in the constructor; ShowStep adds this same collection to the Advanced menu and
    ''' LeaveStep removes it.
    ''' </summary>
    Protected m_AdvancedTools As New CommandCollection
End Class
