' Shows a tabbed property editor for one or more selected rooms and writes the edits back to them.
' Initialize stores the selection, and RefreshDisplay rebuilds a set of view objects over one
' shared MJRoomDlgPropertyValues, hands them to each tab's control, and chooses which tabs appear
' from the selection count and the document's design settings. DoUpdate opens the rooms and their
' exterior walls for write and then has each view push its values back. Skylight editing, internal
' loads, quick-design settings and the extra walls tab only take effect when exactly one room is
' selected. Selecting a tab refreshes that tab, and invalidation checks swap in "not available"
' labels when pending edits make a tab's data stale.
Imports System.Drawing
Imports System.Windows.Forms
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units
Imports Belderio.LoopCAD.PropertyControls.BindingWrapperClasses
Imports Belderio.LoopCAD.PropertyControls.EventArgsClasses

Public Class MJLoopCADRoomPropertiesControl
    Implements CAD.Application.IEntityPropertyControl
#Region "Binding Fields"
    ''' <summary>
    ''' The selected entities being edited; every view and count check in this control reads from
    ''' it.
    ''' </summary>
    Private m_entities As EntityCollection
    ''' <summary>
    ''' Exterior walls of every selected room; DoUpdate opens them for write before the wall view
    ''' writes its values.
    ''' </summary>
    Private passivedKeys As EntityCollection
    ''' <summary>
    ''' Shared value model built from the selection; the general, floor, ceiling, skylight, wall and
    ''' radiant views all wrap this one object.
    ''' </summary>
    Private roomDlgPropertyValues_ As MJRoomDlgPropertyValues
    ''' <summary>
    ''' One binder per skylight of a single selected room; DoUpdate writes each of them back, and
    ''' SkylightAdded appends new ones.
    ''' </summary>
    Private m_skylightBinders As New MJSkylightPropertiesView.SkylightsPropertiesBinderCollection
    Private mjFloorPropertiesView_ As MJFloorPropertiesView
    'Wall Properties
    'PropertyValueBindings for connecting the dialog to the entities.
    Private mjWallPropertiesView_ As MJWallPropertiesView
    Private MJCeilingPropertiesView_ As MJCeilingPropertiesView
    Private mjGeneralPropertiesView_ As MJGeneralPropertiesView

    ''' <summary>
    ''' Declared WithEvents so that changes to AutoSupplementalHeatSet are handled by
    ''' m_RadiantProperties_PropertyChanged; the handler follows each new instance that
    ''' InitPropertyValueBinders assigns.
    ''' </summary>
    Private WithEvents m_RadiantProperties As MJRadiantPropertiesView
    ''' <summary>
    ''' Groups the views so that IsSummaryInvalidated can ask whether any of them has changed
    ''' heat-loss inputs.
    ''' </summary>
    Private roomsPropertiesViewCollection_ As MJRoomsDlgViewCollection
    ''' <summary>
    ''' True only while RefreshDisplay is binding, so that IsSummaryInvalidated reports no
    ''' invalidation during that pass.
    ''' </summary>
    Private m_bound As Boolean = False
#End Region
#Region "Construction and update"
    ''' <summary>
    ''' Field initializers have already created ADDITIONALWALLS and m_genericHeatlossControl before
    ''' this body runs. The page is appended at the end here, and RefreshDisplay later moves it next
    ''' to the walls tab or removes it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ADDITIONALWALLS.Name = ADDITIONAL_WALLS_TAB_NAME
        ADDITIONALWALLS.Text = "Other Walls"
        ADDITIONALWALLS.Controls.Add(m_genericHeatlossControl)
        ADDITIONALWALLS.Controls(0).Dock = DockStyle.Fill
        ADDITIONALWALLS.Visible = True
        TabControl1.TabPages.Add(ADDITIONALWALLS)

    End Sub

    ''' <summary>
    ''' Uses the document of the first selected entity, or the current document when nothing is
    ''' selected. Any exception, such as m_entities still being Nothing before Initialize, yields an
    ''' empty string instead of propagating.
    ''' </summary>
    Private Function _GetHeatlossMethodId() As String
        Try
            If Me.m_entities.Count > 0 Then
                Return Me.m_entities(0).Document.DesignSettings.HeatlossMethodID
            Else
                Return CAD.Application.App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
            End If
        Catch
            Return String.Empty
        End Try
    End Function
    Private ReadOnly Property Title As String Implements CAD.Application.IEntityPropertyControl.Title
        Get
            Return "Room"
        End Get
    End Property

    ''' <summary>
    ''' Rooms are opened for write before any view writes to them, and passivedKeys is opened before
    ''' the wall view updates, because the wall values go to the exterior walls rather than to the
    ''' rooms.
    ''' </summary>
    Public Sub DoUpdate() Implements CAD.Application.IEntityPropertyControl.DoUpdate
        m_entities.OpenAllForWrite()
        mjGeneralPropertiesView_.DoUpdate()
        mjFloorPropertiesView_.DoUpdate()
        MJCeilingPropertiesView_.DoUpdate()
        If m_skylightBinders IsNot Nothing Then m_skylightBinders.DoUpdate()
        Me.passivedKeys.OpenAllForWrite()
        mjWallPropertiesView_.DoUpdate()

        'THESE PROPERTIES NEED TO BE PASSED TO THE ROOMS.
        If Me.m_entities.Count = 1 And CAD.Application.App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadMode = Belderio.HeatLoss.ManualJ.JLoadScope.Room Then
            Dim selectedRoom_ As Room
            selectedRoom_ = Me.m_entities(0)
            MjInternalLoadsControl1.ApplyProperties(selectedRoom_.MJInternalLoads)
        End If

        m_RadiantProperties.DoUpdate()

        ' Quick-design settings exist only for a single room, matching the Init call in
        ' RefreshDisplay.
        If CAD.Application.App.AW.CurrentDocument.RadiantQuickDesign And Me.m_entities.Count = 1 Then
            MjRadiantRoomsDlgControl1.QuickDesignRoomSettings1.DoUpdate()
        End If

        If Me.m_entities.Count = 1 Then
            m_genericHeatlossControl.DoUpdate()
        End If

    End Sub


    ''' <summary>
    ''' Wraps the single entity in a collection so that both overloads share one path.
    ''' </summary>
    Public Sub Initialize(entity As CAD.Document.DrawingEntities.CADEntity) Implements CAD.Application.IEntityPropertyControl.Initialize
        Dim entities_ As New EntityCollection
        entities_.Add(entity)
        Me.Initialize(entities_)
    End Sub
    Public Sub Initialize(entities As EntityCollection) Implements CAD.Application.IEntityPropertyControl.Initialize
        Me.m_entities = entities
        RefreshDisplay()
    End Sub

#Region "initial additional walls control"

    ''' <summary>
    ''' Used as the page Name, so ContainsKey and IndexOfKey can locate the page whether or not it
    ''' is currently in the tab control.
    ''' </summary>
    Const ADDITIONAL_WALLS_TAB_NAME As String = "ADDITIONALWALLS"
    Dim m_genericHeatlossControl As New GenericHeatlossControl
    Dim ADDITIONALWALLS As New TabPage
    ''' <summary>
    ''' Places the extra walls page directly after the walls tab. For example, with WallsTab at
    ''' index 3 the page goes to index 4. Nothing is inserted when WallsTab was removed
    ''' (drawing-only mode).
    ''' </summary>
    Private Sub ShowAdditionalWallControlTab()
        Dim i_walls As Integer = TabControl1.TabPages.IndexOf(WallsTab)
        If i_walls > -1 Then
            ' Reading Handle forces the native tab control to exist before the page is removed and
            ' reinserted.
            Dim tmp As IntPtr = Me.TabControl1.Handle
            ' Removing the page first means the insert repositions it instead of adding it a
            ' second time.
            If TabControl1.TabPages.ContainsKey(ADDITIONAL_WALLS_TAB_NAME) Then
                Dim tmpPage As TabPage = Me.TabControl1.TabPages(TabControl1.TabPages.IndexOfKey(ADDITIONAL_WALLS_TAB_NAME))
                Me.TabControl1.TabPages.Remove(tmpPage)
            End If
            Me.TabControl1.TabPages.Insert(i_walls + 1, ADDITIONALWALLS)
        End If

    End Sub
    Private Sub HideAdditionalWallControlTab()
        If TabControl1.TabPages.ContainsKey(ADDITIONAL_WALLS_TAB_NAME) Then
            Dim tmpPage As TabPage = Me.TabControl1.TabPages(TabControl1.TabPages.IndexOfKey(ADDITIONAL_WALLS_TAB_NAME))
            Me.TabControl1.TabPages.Remove(tmpPage)
        End If

    End Sub
#End Region



    ''' <summary>
    ''' Follows the heating type chosen in the general view, which may not yet be applied to the
    ''' rooms.
    ''' </summary>
    Public ReadOnly Property IsRadiantHeating As Boolean
        Get
            Return Me.mjGeneralPropertiesView_.HeatingType = Belderio.HeatLoss.HeatingType.Radiant
        End Get
    End Property
    Public ReadOnly Property IsRadiantCooling As Boolean
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' IsRadiantCooling is constant False, so this currently equals IsRadiantHeating; it is what
    ''' RefreshDisplay passes to the quick-design settings.
    ''' </summary>
    Public ReadOnly Property IsRadiantConditioned As Boolean
        Get
            Return Me.IsRadiantCooling Or Me.IsRadiantHeating
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds all views from the current selection and re-initializes every tab control on each
    ''' call, including the call from the radiant PropertyChanged handler. Any exception shows an
    ''' error dialog and hides the control; Finally always clears m_bound.
    ''' </summary>
    Public Sub RefreshDisplay() Implements CAD.Application.IEntityPropertyControl.RefreshDisplay
        Try
            Me.InitPropertyValueBinders(Me.m_entities)
            Me.m_bound = True
            ' Clears data bindings on the direct child controls before the tab controls are
            ' initialized again.
            For Each ctl In Me.Controls
                ctl.DataBindings.Clear()
            Next
            Dim loadVariationRooms_ As New RoomCollection(Me.m_entities)
            ' The extra walls feature needs a single room in a design that is neither drawing-only
            ' nor using manual heat loss; otherwise both the button and the page are hidden.
            If Me.m_entities.Count = 1 AndAlso _
            Not CAD.Application.App.AW.CurrentDocument.DesignSettings.DrawingOnly And _
            Not CAD.Application.App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                Dim roomB = DirectCast(Me.m_entities(0), Room)
                'THE ADDITIONAL WALLS
                Me.AddMoreWallsButton.Visible = True
                Me.AddMoreWallsButton.BringToFront()
                ' A room without additional walls still shows the button, so walls can be added
                ' through AddMoreWallsButton_Click.
                If roomB.AdditionalHeatlossSurfaces.Walls.Count = 0 Then
                    Me.ADDITIONALWALLS.Visible = False
                    Me.HideAdditionalWallControlTab()
                Else
                    Me.m_genericHeatlossControl.Init(roomB.AdditionalHeatlossSurfaces)
                    Me.ShowAdditionalWallControlTab()
                End If
            Else
                Me.HideAdditionalWallControlTab()
                Me.AddMoreWallsButton.Visible = False
            End If

            'FOR REASSIGNING THE LABELX WHICH GET MESSED UP BY THE BINDING TO THE TEXTBOX
            'BASED ON A BUG. THE LABELX CLONE EXISTING CONTROL PROPERITES OF THE TEXTBOX UPON BINDING.

            Me.WallPropertiesNotAvailableLabelX.Location = New Point(3, 10)
            Me.SummaryNotAvaialbleLabelX.Location = New Point(3, 10)


            Me.MjGeneralRoomsDlgControl.Initialize(Me.mjGeneralPropertiesView_)

            Me.MjFloorRoomsDlgContro1.Initialize(Me.mjFloorPropertiesView_, Me.m_RadiantProperties, Me._GetHeatlossMethodId)

            Me.MjCeilingRoomsDlgControl1.Initialize(MJCeilingPropertiesView_, Me._GetHeatlossMethodId)

            ' Skylights are edited per room, so for several rooms the skylight control is hidden
            ' and a note is shown instead.
            If Me.m_entities.Count = 1 Then
                Me.SingleRoomNoteLabelX.Visible = False

                Me.MjSkylightRoomsDlgControl1.Initialize(Me.roomDlgPropertyValues_, Me._GetHeatlossMethodId)
                Me.MjSkylightRoomsDlgControl1.Visible = True
            Else
                Me.MjSkylightRoomsDlgControl1.Visible = False
                Me.SingleRoomNoteLabelX.Visible = True
            End If

            Me.MjWallPropertiesControl.Initialize(Me.mjWallPropertiesView_)


            ' The zone summary reads its total from the general tab of the freshly built value
            ' model.
            Me.MjZoneSummaryControl1.ZoneLoad = roomDlgPropertyValues_.GeneralTab.JZoneLoadtotal
            Me.MjZoneSummaryControl1.RefreshView()
            Me.MjZoneSummaryControl1.Refresh()


            ' Quick-design settings are initialized before the radiant control's Initialize call,
            ' which follows.
            If Me.m_entities.Count = 1 And CAD.Application.App.AW.CurrentDocument.RadiantQuickDesign = True Then
                Me.MjRadiantRoomsDlgControl1.QuickDesignRoomSettings1.Init(New PropertyControls.QuickDesignRoomSettings.QuickDesignRoomSettingsBinder(DirectCast(Me.m_entities(0), Room)), Me.IsRadiantConditioned)
            End If

            Me.MjRadiantRoomsDlgControl1.Initialize(Me.m_RadiantProperties, Me.mjGeneralPropertiesView_, Me.mjFloorPropertiesView_, Me._GetHeatlossMethodId)

            ' Remembers the current tab so it can be restored after the tab removals below. A
            ' failing read leaves it as Nothing.
            Dim selectedTab_ As TabPage = Nothing
            Try
                If Me.TabControl1.SelectedTab IsNot Nothing Then selectedTab_ = Me.TabControl1.SelectedTab
            Catch
            End Try
            ' Drawing-only mode removes the summary, ceiling, walls and internal loads tabs.
            ' RefreshDisplay never adds them back, so they stay removed on later refreshes.
            If CAD.Application.App.AW.CurrentDocument.DesignSettings.DrawingOnly = True Then
                Me.TabControl1.TabPages.Remove(Me.SummaryTab)
                Me.TabControl1.TabPages.Remove(Me.CeilingTab)
                Me.TabControl1.TabPages.Remove(Me.WallsTab)
                Me.MjGeneralRoomsDlgControl.Area1TextEx1.Enabled = False

                Me.TabControl1.TabPages.Remove(Me.InternalLoadsTab)
            Else
                ' The internal loads tab stays only for one room when loads are scoped per room,
                ' the same condition DoUpdate uses.
                If Me.m_entities.Count > 1 Or CAD.Application.App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadMode <> Belderio.HeatLoss.ManualJ.JLoadScope.Room Then
                    Me.TabControl1.TabPages.Remove(Me.InternalLoadsTab)
                End If
            End If

            Try
                ' Restores the remembered tab if it still exists; otherwise falls back to the
                ' first tab. Any failure also falls back to index 0.
                If TabControl1.SelectedTab IsNot Nothing Then

                    If selectedTab_ IsNot Nothing Then
                        If Me.TabControl1.SelectedTab IsNot selectedTab_ And Me.TabControl1.TabPages.Contains(selectedTab_) Then
                            Me.TabControl1.SelectTab(selectedTab_)
                        End If
                    Else
                        Me.TabControl1.SelectedIndex = 0
                    End If
                Else
                    If TabControl1.TabPages.Contains(selectedTab_) Then
                        Me.TabControl1.SelectTab(selectedTab_)
                    Else : Me.TabControl1.SelectedIndex = 0
                    End If
                End If
            Catch
                Me.TabControl1.SelectedIndex = 0
            End Try
            ' Calls the handler directly so that the visible tab refreshes even when the selection
            ' did not change and no Selected event was raised. m_bound is still True here, so the
            ' summary tab counts as valid during this call.
            TabControl1_Selected(Me.TabControl1, New TabControlEventArgs(Me.TabControl1.SelectedTab, Me.TabControl1.SelectedIndex, TabControlAction.Selected))
            Me.m_bound = False
        Catch ex As Exception
            MsgBox("An error has occurred displaying the properties dialog and will be closed down.  Please contact technical support if problem persists.")
            Dim errorDlg_ As New CAD.Application.Diagnostics.ErrorDialog
            errorDlg_.ShowDialog(ex, False)
            Me.Hide()
        Finally
            Me.m_bound = False
        End Try

    End Sub
    ''' <summary>
    ''' Builds a fresh value model and views from the selected rooms on every refresh. Skylight
    ''' binders are cleared and rebuilt, one per skylight tab, only when one room is selected. Every
    ''' entity is treated as a Room while walls are collected, so any other entity type raises an
    ''' exception that RefreshDisplay catches.
    ''' </summary>
    Public Sub InitPropertyValueBinders(rooms As EntityCollection)
        Me.roomsPropertiesViewCollection_ = New MJRoomsDlgViewCollection()
        Me.roomDlgPropertyValues_ = New MJRoomDlgPropertyValues(Me.m_entities)
        Me.mjGeneralPropertiesView_ = New MJGeneralPropertiesView(Me.roomDlgPropertyValues_)
        Me.roomsPropertiesViewCollection_.Add(Me.mjGeneralPropertiesView_)
        Me.mjFloorPropertiesView_ = New MJFloorPropertiesView(Me.roomDlgPropertyValues_)
        Me.roomsPropertiesViewCollection_.Add(Me.mjFloorPropertiesView_)
        Me.MJCeilingPropertiesView_ = New MJCeilingPropertiesView(Me.roomDlgPropertyValues_)
        Me.roomsPropertiesViewCollection_.Add(Me.MJCeilingPropertiesView_)
        Me.m_skylightBinders.Clear()
        If Me.m_entities.Count = 1 Then


            For Each skylightTab_ In Me.roomDlgPropertyValues_.SkylightTabs
                Dim skylightsPropertiesModel_ As New MJSkylightPropertiesView(skylightTab_, Me.roomDlgPropertyValues_)
                Me.roomsPropertiesViewCollection_.Add(skylightsPropertiesModel_)
                m_skylightBinders.Add(skylightsPropertiesModel_)
            Next
        Else
            Me.MjSkylightRoomsDlgControl1.Visible = False
            Me.SingleRoomNoteLabelX.Visible = True
        End If
        Me.passivedKeys = New EntityCollection
        For Each room_ As Room In Me.m_entities
            For Each c In room_.ExteriorWalls
                Me.passivedKeys.Add(c)
            Next
        Next

        mjWallPropertiesView_ = New MJWallPropertiesView(roomDlgPropertyValues_.WallsTab)
        Me.roomsPropertiesViewCollection_.Add(mjWallPropertiesView_)
        Me.m_RadiantProperties = New MJRadiantPropertiesView(Me.roomDlgPropertyValues_)
        Me.roomsPropertiesViewCollection_.Add(Me.m_RadiantProperties)
        ' Internal loads are read only for a single room with room-scoped loads; DoUpdate applies
        ' them back under the identical condition.
        If Me.m_entities.Count = 1 And CAD.Application.App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadMode = Belderio.HeatLoss.ManualJ.JLoadScope.Room Then
            Dim selectedRoom_ As Room
            selectedRoom_ = Me.m_entities(0)
            MjInternalLoadsControl1.ReadProperties(selectedRoom_.MJInternalLoads)
        End If


    End Sub
    ''' <summary>
    ''' Select Case True runs the first case whose test is true, refreshing only the tab just shown.
    ''' The internal loads and extra walls cases need no refresh and do nothing.
    ''' </summary>
    Private Sub TabControl1_Selected(sender As Object, e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        Select Case True
            Case e.TabPage Is Me.GeneralTab
                Me.MjGeneralRoomsDlgControl.UpdateTab()
            Case e.TabPage Is Me.FloorTab
                Me.MjFloorRoomsDlgContro1.UpdateTab()
            Case e.TabPage Is Me.CeilingTab
                If Me.m_entities.Count = 1 Then
                    Me.MjCeilingRoomsDlgControl1.UpdateTab()
                End If
            Case e.TabPage Is Me.SkylightsTab
                Me.MjCeilingRoomsDlgControl1.UpdateTab()
            Case e.TabPage Is Me.WallsTab
                ' Pending floor structure changes make the wall data stale, so a label replaces
                ' the wall control until the edits are applied.
                If Me.IsWallTabInvalidated = True Then
                    Me.WallPropertiesNotAvailableLabelX.Visible = True
                    Me.MjWallPropertiesControl.Visible = False
                Else
                    Me.MjWallPropertiesControl.UpdateTab()
                    Me.WallPropertiesNotAvailableLabelX.Visible = False
                    Me.MjWallPropertiesControl.Visible = True
                End If

            Case e.TabPage Is Me.RadiantTab
                ' Radiant details are shown only when all selected rooms share one heating type
                ' and that type is radiant; a mixed selection or a non-radiant one shows a message
                ' instead.
                If mjGeneralPropertiesView_.HeatingTypeHasMultipleValues = False Then

                    If mjGeneralPropertiesView_.HeatingType Is Belderio.HeatLoss.HeatingType.Radiant Then
                        Me.MjRadiantRoomsDlgControl1.NoPanelsLabelX.Visible = False

                        ' A pending floor structure or heating type change hides the radiant panel
                        ' behind the "not available" label.
                        If Not IsRadiantTabInvalidated Then
                            Me.MjRadiantRoomsDlgControl1.FlowLayoutPanel2.Visible = True
                            Me.MjRadiantRoomsDlgControl1.RadiantNotAvailableLabelX.Visible = False
                            Me.MjRadiantRoomsDlgControl1.UpdateTab()

                        Else
                            Me.MjRadiantRoomsDlgControl1.FlowLayoutPanel2.Visible = False
                            MjRadiantRoomsDlgControl1.RadiantNotAvailableLabelX.Visible = True
                            Me.MjRadiantRoomsDlgControl1.RadiantNotAvailableLabelX.BringToFront()
                            Me.MjRadiantRoomsDlgControl1.RadiantNotAvailableLabelX.Location = New Point(15, 30)

                        End If

                    Else
                        Dim Text1 As String = "There are no rooms with radiant heating.  To see the radiant properties tab please select rooms with radiant heating."
                        Me.MjRadiantRoomsDlgControl1.FlowLayoutPanel2.Visible = False
                        MjRadiantRoomsDlgControl1.RadiantNotAvailableLabelX.Visible = False
                        Me.MjRadiantRoomsDlgControl1.NoPanelsLabelX.Text = Text1
                        MjRadiantRoomsDlgControl1.NoPanelsLabelX.Visible = True
                        Me.MjRadiantRoomsDlgControl1.NoPanelsLabelX.BringToFront()
                        Me.MjRadiantRoomsDlgControl1.NoPanelsLabelX.Location = New Point(15, 30)

                    End If


                Else
                    Dim noPanelsText As String = "One or more rooms do not have radiant heating.  To see the radiant properties tab please select rooms with radiant heating."
                    Me.MjRadiantRoomsDlgControl1.FlowLayoutPanel2.Visible = False
                    MjRadiantRoomsDlgControl1.RadiantNotAvailableLabelX.Visible = False
                    Me.MjRadiantRoomsDlgControl1.NoPanelsLabelX.Text = noPanelsText
                    MjRadiantRoomsDlgControl1.NoPanelsLabelX.Visible = True
                    Me.MjRadiantRoomsDlgControl1.NoPanelsLabelX.BringToFront()
                    Me.MjRadiantRoomsDlgControl1.NoPanelsLabelX.Location = New Point(15, 30)

                End If
            Case e.TabPage Is Me.InternalLoadsTab
            Case e.TabPage Is Me.SummaryTab
                ' The summary is shown only when no view reports heat-loss changes and the design
                ' temperature is not dirty.
                If Me.IsSummaryInvalidated = False Then
                    Me.SummaryNotAvaialbleLabelX.Visible = False
                    Me.MjZoneSummaryControl1.Visible = True
                    Me.MjZoneSummaryControl1.RefreshView()

                Else
                    Me.SummaryNotAvaialbleLabelX.Visible = True
                    Me.MjZoneSummaryControl1.Visible = False

                End If
            Case e.TabPage.Name = ADDITIONAL_WALLS_TAB_NAME

        End Select
    End Sub
    ''' <summary>
    ''' Switches to the radiant tab; a failed switch is ignored.
    ''' </summary>
    Private Sub MjRadiantRoomsDlgControl1_MarkupLinkClick(sender As Object, e As DevComponents.DotNetBar.MarkupLinkClickEventArgs)
        Try
            Me.TabControl1.SelectedTab = Me.RadiantTab
        Catch
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Only acts for a single room. The binder is recorded so that DoUpdate writes it, and the name
    ''' uses the count before the add, so a room with 2 skylights gets "Skylight 3". The new
    ''' skylight takes the document's default construction and starts with zero length and width.
    ''' </summary>
    Private Sub MjSkylightRoomsDlgControl1_SkylightAdded(sender As Object, e As MJSkylightAddedEventArgs) Handles MjSkylightRoomsDlgControl1.SkylightAdded
        If Me.m_entities.Count = 1 Then

            Dim selectedRoom_ As Room = Me.m_entities(0)
            Me.m_skylightBinders.Add(e.NewSkylightBinder)

            Dim skylight_ As Skylight = e.NewSkylightBinder.Skylight
            skylight_.Name = "Skylight " & selectedRoom_.Skylights.Count + 1
            skylight_.Construction = Belderio.CAD.Application.App.AW.CurrentDocument.ConstructionDefaults.Skylight
            skylight_.Length = 0.0 * UnitLength.Feet
            skylight_.Width = 0.0 * UnitLength.Feet
            selectedRoom_.Skylights.Add(e.NewSkylightBinder.Skylight)
            ' Tells the radiant view that the room's skylight list changed.
            Me.m_RadiantProperties.OnSkylightsChanged()
        End If
    End Sub
    ''' <summary>
    ''' Only acts for a single room; removes the binder's skylight from the room and notifies the
    ''' radiant view.
    ''' </summary>
    Private Sub MjSkylightRoomsDlgControl1_SkylightDeleted(sender As Object, e As MJDeleteSkylightEventArgs) Handles MjSkylightRoomsDlgControl1.SkylightDeleted
        If Me.m_entities.Count = 1 Then

            Dim selectedRoom_ As Room = Me.m_entities(0)
            Dim skylight_ As New Skylight
            selectedRoom_.Skylights.Remove(e.SkylightBinder.Skylight)
            Me.m_RadiantProperties.OnSkylightsChanged()
        End If
    End Sub

#Region "Tab State Indicator Conditions"
    ''' <summary>
    ''' The radiant tab is stale while floor structure or heating type edits are pending.
    ''' </summary>
    Private ReadOnly Property IsRadiantTabInvalidated As Boolean
        Get
            Return Me.mjFloorPropertiesView_.FloorplanStructureTypeIsValueChanged Or Me.mjGeneralPropertiesView_.HeatingTypeIsValueChanged
        End Get
    End Property
    Private ReadOnly Property IsInternalLoadTabInvalidated As Boolean
        Get
            Return False
        End Get
    End Property
    Private ReadOnly Property IsWallTabInvalidated As Boolean
        Get
            Return Me.mjFloorPropertiesView_.FloorplanStructureTypeIsValueChanged
        End Get
    End Property
    ''' <summary>
    ''' Always False while m_bound is set, that is during RefreshDisplay's own tab refresh.
    ''' </summary>
    Private ReadOnly Property IsSummaryInvalidated As Boolean
        Get
            If Me.m_bound Then Return False
            Return Me.roomsPropertiesViewCollection_.IsHeatlossInvalidated Or Me.roomDlgPropertyValues_.DesignTempDirty
        End Get
    End Property
#End Region
    ''' <summary>
    ''' A change to AutoSupplementalHeatSet is applied at once: the radiant values are written
    ''' inside a transaction committed without events, the quotation is marked dirty, the design and
    ''' view are updated, and the whole control is rebuilt with RefreshDisplay.
    ''' </summary>
    Private Sub m_RadiantProperties_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles m_RadiantProperties.PropertyChanged
        Select Case e.PropertyName
            Case "AutoSupplementalHeatSet"
                CAD.Application.App.ApplicationWorkspace.BeginTransaction("Edit Supplemental Heat")
                Me.m_RadiantProperties.DoUpdate()
                CAD.Application.App.ApplicationWorkspace.CurrentDocument.CommitTransactionNoEvents()
                CAD.Application.App.AW.CurrentDocument.Quotation.IsDirty = True
                CAD.Application.App.AW.UpdateDocumentDesign()
                CAD.Application.App.AW.MainForm.CurrentView.RefreshView()
                Me.RefreshDisplay()
        End Select
    End Sub
    Private Sub MJLoopCADRoomPropertiesControl_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    End Sub
    Private Sub MJLoopCADRoomPropertiesControl_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
    End Sub

    ''' <summary>
    ''' Shows the extra walls page for the single selected room, loads its additional surfaces, and
    ''' selects that page.
    ''' </summary>
    Private Sub AddMoreWallsButton_Click(sender As Object, e As EventArgs) Handles AddMoreWallsButton.Click
        If Me.m_entities.Count = 1 Then

            Dim selectedRoom_ As Room = Me.m_entities(0)
            Me.ShowAdditionalWallControlTab()
            Me.m_genericHeatlossControl.Init(selectedRoom_.AdditionalHeatlossSurfaces)
            Me.TabControl1.SelectedTab = Me.ADDITIONALWALLS
        End If
    End Sub
End Class
