' Exposes one room dialog's floor settings as properties that Windows Forms controls can bind to.
' Every getter reads through the shared MJRoomDlgPropertyValues container, and every setter writes
' back to it. A getter returns Nothing when the selected rooms hold mixed values, or when the
' chosen floor structure type does not use that field. Visibility and enabled flags are computed
' from the structure type, the space-below value and the general tab's heating type. Changes that
' affect them go through UpdateStructureTypes or the SpaceBelow setter, which raise
' PropertyChanged by name so that bound controls query the properties again. ShowInsulationSlabDlg
' edits the two slab fields together in a modal dialog and then runs the same refresh.
Imports System.ComponentModel
Imports Belderio.Library
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace PropertyControls.BindingWrapperClasses
    ''' <summary>
    ''' Delegates DoUpdate, HasChanged and IsHeatlossInvalidated to the floor tab, and implements
    ''' INotifyPropertyChanged itself. Notifications are sent as string literals, so each name must
    ''' match a property name exactly for listeners to react to it.
    ''' </summary>
    Friend Class MJFloorPropertiesView
        Inherits MJRoomDlgViewBase
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' The shared value container. Apart from the cached space-below list, this view keeps no
        ''' floor values of its own, so each read reflects the container's current state.
        ''' </summary>
        Private _roomDialogProperties As MJRoomDlgPropertyValues

        ''' <summary>
        ''' Stores the container as given, without checking it. A Nothing argument only fails later,
        ''' at the first property access.
        ''' </summary>
        Public Sub New(roomDialogProperties As MJRoomDlgPropertyValues)
            _roomDialogProperties = roomDialogProperties
        End Sub

        ''' <summary>
        ''' Forwards to the floor tab and raises no PropertyChanged, so bound controls are not
        ''' refreshed by this call alone.
        ''' </summary>
        Public Overrides Sub DoUpdate()
            _roomDialogProperties.FloorTab.DoUpdate()
        End Sub

        ''' <summary>
        ''' The getter reads Value without checking HasMultipleValues. The setter stores the new
        ''' type and then calls UpdateStructureTypes, because the group visibility flags and every
        ''' type-gated getter below depend on this value.
        ''' </summary>
        Public Property FloorplanConstructionType As FloorplanStructureType
            Get
                Return _roomDialogProperties.FloorTab.FloorplanStructureType.Value
            End Get
            Set(value As FloorplanStructureType)
                _roomDialogProperties.FloorTab.FloorplanStructureType.Value = value
                UpdateStructureTypes()
            End Set
        End Property

        ''' <summary>
        ''' Not gated by structure type, and its visible and enabled flags are constant True, so the
        ''' covering is shown and editable for every floor type.
        ''' </summary>
        Public Property FloorCovering As BuildingConstruction
            Get
                Return _roomDialogProperties.FloorTab.FloorCoveringProperty.Value
            End Get
            Set(value As BuildingConstruction)
                _roomDialogProperties.FloorTab.FloorCoveringProperty.Value = value
            End Set
        End Property


        ''' <summary>
        ''' Returns a value only when the structure type is a single value equal to Suspended and
        ''' the construction property exists with a single value. For example, a slab-on-grade room
        ''' reads Nothing here even if a construction is stored. The setter writes without these
        ''' checks, so FloorConstructionProperty must exist when it is called.
        ''' </summary>
        Public Property FloorConstruction As BuildingConstruction
            Get
                If _roomDialogProperties.FloorTab.FloorplanStructureType IsNot Nothing AndAlso
                       _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = False Then
                    If _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.Suspended Then
                        If _roomDialogProperties.FloorTab.FloorConstructionProperty IsNot Nothing Then
                            If _roomDialogProperties.FloorTab.FloorConstructionProperty.HasMultipleValues = False Then
                                Return _roomDialogProperties.FloorTab.FloorConstructionProperty.Value
                            Else
                                Return Nothing
                            End If
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(value As BuildingConstruction)
                _roomDialogProperties.FloorTab.FloorConstructionProperty.Value = value
            End Set
        End Property
        ''' <summary>
        ''' Uses the same gating as FloorConstruction, but reads the suspended crawl-space R-value.
        ''' A single Suspended type with one stored value returns that value; anything else returns
        ''' Nothing.
        ''' </summary>
        Public Property CrawlSpaceInsulation As Measure(Of UnitRValue)
            Get
                If _roomDialogProperties.FloorTab.FloorplanStructureType IsNot Nothing AndAlso
                       _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = False Then
                    If _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.Suspended Then
                        If _roomDialogProperties.FloorTab.CrawlSpaceInsulationSuspendedProperty IsNot Nothing Then
                            If _roomDialogProperties.FloorTab.CrawlSpaceInsulationSuspendedProperty.HasMultipleValues = False Then
                                Return _roomDialogProperties.FloorTab.CrawlSpaceInsulationSuspendedProperty.Value
                            Else
                                Return Nothing
                            End If
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Measure(Of UnitRValue))
                _roomDialogProperties.FloorTab.CrawlSpaceInsulationSuspendedProperty.Value = value
            End Set
        End Property
        ''' <summary>
        ''' Built on the first read of SpaceBelowList and reused on every read after that.
        ''' </summary>
        Private _spaceBelowList As DataItemCollection
        ''' <summary>
        ''' Lists the five JSpaceBelow choices in a fixed order. Each item is keyed by the enum
        ''' member name from ToString, shows the enum's description and carries the enum value as
        ''' its tag. SpaceBelow looks items up by that same key, so the keys and the lookup must
        ''' stay in step.
        ''' </summary>
        Public ReadOnly Property SpaceBelowList As DataItemCollection
            Get
                If _spaceBelowList Is Nothing Then
                    _spaceBelowList = New DataItemCollection
                    _spaceBelowList.AddNew(JSpaceBelow.Outdoor.ToString, EnumHelper.EnumHelper.GetDescription(JSpaceBelow.Outdoor), JSpaceBelow.Outdoor)
                    _spaceBelowList.AddNew(JSpaceBelow.UnheatedNotVented.ToString, EnumHelper.EnumHelper.GetDescription(JSpaceBelow.UnheatedNotVented), JSpaceBelow.UnheatedNotVented)
                    _spaceBelowList.AddNew(JSpaceBelow.UnheatedVented.ToString, EnumHelper.EnumHelper.GetDescription(JSpaceBelow.UnheatedVented), JSpaceBelow.UnheatedVented)
                    _spaceBelowList.AddNew(JSpaceBelow.Heated.ToString, EnumHelper.EnumHelper.GetDescription(JSpaceBelow.Heated), JSpaceBelow.Heated)
                    _spaceBelowList.AddNew(JSpaceBelow.NotApplicable.ToString, EnumHelper.EnumHelper.GetDescription(JSpaceBelow.NotApplicable), JSpaceBelow.NotApplicable)
                End If
                Return _spaceBelowList
            End Get
        End Property
        ''' <summary>
        ''' Converts the stored enum value to its name and returns the matching cached DataItem, so
        ''' the binding receives the same instance that the list holds. A stored value outside the
        ''' five listed members gives Nothing, as do mixed values and any structure type other than
        ''' Suspended.
        ''' </summary>
        Public Property SpaceBelow As DataItem
            Get
                If _roomDialogProperties.FloorTab.FloorplanStructureType IsNot Nothing AndAlso
                       _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = False Then
                    If _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.Suspended Then
                        If _roomDialogProperties.FloorTab.SpaceBelowSuspendedProperty IsNot Nothing Then

                            If _roomDialogProperties.FloorTab.SpaceBelowSuspendedProperty.HasMultipleValues = False Then

                                ' Checks Contains before calling Item, so Item is only called for
                                ' a key that is in the list.
                                If Me.SpaceBelowList.Contains(_roomDialogProperties.FloorTab.SpaceBelowSuspendedProperty.Value.ToString()) Then
                                    Return Me.SpaceBelowList.Item(_roomDialogProperties.FloorTab.SpaceBelowSuspendedProperty.Value.ToString())
                                Else
                                    Return Nothing
                                End If

                            Else
                                Return Nothing
                            End If
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(value As DataItem)
                ' Stores the item's tag, which is the enum value, not the DataItem itself; a
                ' Nothing value fails here. The three notifications cover the properties that
                ' depend on space below. For example, choosing UnheatedVented turns
                ' IsCrawlSpaceInsulationEnabled True, and choosing NotApplicable turns
                ' AreDesignTempOverridesVisible True.
                _roomDialogProperties.FloorTab.SpaceBelowSuspendedProperty.Value = value.Tag
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsCrawlSpaceInsulationVisible"))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsCrawlSpaceInsulationEnabled"))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AreDesignTempOverridesVisible"))
            End Set
        End Property
        ''' <summary>
        ''' Returns the raw stored placement ID, unlike InsulationPlacementSlab, which returns a
        ''' description. ShowInsulationSlabDlg uses it to seed the dialog. It is Nothing unless the
        ''' structure type is a single SlabOnGrade and the placement has a single value.
        ''' </summary>
        Public ReadOnly Property InsulationPlacementSlabValue As String
            Get
                If _roomDialogProperties.FloorTab.FloorplanStructureType IsNot Nothing AndAlso
                        _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = False AndAlso
                    _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.SlabOnGrade AndAlso
                        _roomDialogProperties.FloorTab.InsulationPlacementSlabProperty IsNot Nothing AndAlso
                        _roomDialogProperties.FloorTab.InsulationPlacementSlabProperty.HasMultipleValues = False Then
                    Return _roomDialogProperties.FloorTab.InsulationPlacementSlabProperty.Value
                Else
                    Return Nothing
                End If
            End Get
        End Property
        ''' <summary>
        ''' The getter passes the stored ID through MJSlabConfigCollection.SafeGetDescription for
        ''' display. The setter stores its argument as it is; ShowInsulationSlabDlg supplies
        ''' dlg.SelectedConfigID.
        ''' </summary>
        Public Property InsulationPlacementSlab As String
            Get
                If _roomDialogProperties.FloorTab.FloorplanStructureType IsNot Nothing AndAlso
                        _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = False AndAlso
                    _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.SlabOnGrade Then
                    If _roomDialogProperties.FloorTab.InsulationPlacementSlabProperty IsNot Nothing Then
                        If _roomDialogProperties.FloorTab.InsulationPlacementSlabProperty.HasMultipleValues = False Then
                            Return MJSlabConfigCollection.SafeGetDescription(_roomDialogProperties.FloorTab.InsulationPlacementSlabProperty.Value)
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                _roomDialogProperties.FloorTab.InsulationPlacementSlabProperty.Value = value
            End Set
        End Property
        ''' <summary>
        ''' The slab R-value uses the same single-SlabOnGrade gating as the placement. Its setter
        ''' writes without any check.
        ''' </summary>
        Public Property InsulationSlab As Measure(Of UnitRValue)
            Get
                If _roomDialogProperties.FloorTab.FloorplanStructureType IsNot Nothing AndAlso
                        _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = False AndAlso
                    _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.SlabOnGrade Then
                    If _roomDialogProperties.FloorTab.InsulationSlabProperty IsNot Nothing Then
                        If _roomDialogProperties.FloorTab.InsulationSlabProperty.HasMultipleValues = False Then
                            Return _roomDialogProperties.FloorTab.InsulationSlabProperty.Value
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Measure(Of UnitRValue))
                _roomDialogProperties.FloorTab.InsulationSlabProperty.Value = value
            End Set
        End Property

        ''' <summary>
        ''' Only mixed structure types hide the value. Any single type returns the stored basement
        ''' R-value, and whether it is shown is left to AreBasementFieldsVisible.
        ''' </summary>
        Public Property InsulationBasement As Measure(Of UnitRValue)
            Get
                If Me.FloorplanStructureTypeHasMultipleValues Then
                    Return Nothing
                Else
                    If _roomDialogProperties.FloorTab.InsulationBasementProperty IsNot Nothing Then
                        Return _roomDialogProperties.FloorTab.InsulationBasementProperty.Value
                    Else
                        Return Nothing
                    End If
                End If
            End Get
            Set(value As Measure(Of UnitRValue))
                _roomDialogProperties.FloorTab.InsulationBasementProperty.Value = value
            End Set
        End Property
        ''' <summary>
        ''' Determines whether suspended space related fields are visible
        ''' </summary>
        Public ReadOnly Property AreSuspendedFieldsVisible As Boolean
            Get
                ' Mixed structure types across the selection hide the group, because no single
                ' group applies to all the rooms.
                If _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = True Then
                    Return False
                Else
                    If _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.Suspended Then
                        Return True
                    End If
                    Return False
                End If
            End Get
        End Property
        ''' <summary>
        ''' Determines whether slab-on-grade related fields are visible
        ''' </summary>
        Public ReadOnly Property AreSlabFieldsVisible As Boolean
            Get
                If _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = True Then
                    Return False
                Else
                    ' Only SlabOnGrade shows the slab group. For example, a single Suspended type
                    ' returns False here and True from AreSuspendedFieldsVisible.
                    If _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.SlabOnGrade Then
                        Return True
                    End If
                    Return False
                End If
            End Get
        End Property
        ''' <summary>
        ''' Determines whether fields related to basements are visible
        ''' </summary>
        Public ReadOnly Property AreBasementFieldsVisible As Boolean
            Get
                If _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = True Then
                    Return False
                Else
                    ' Compared against HeatedBasement alone; any other single type returns False.
                    If _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.HeatedBasement Then
                        Return True
                    End If
                    Return False
                End If
            End Get
        End Property
        ''' <summary>
        ''' Gives the same result as IsCrawlSpaceInsulationEnabled, because that property already
        ''' returns False when suspended fields are hidden or the space-below property is missing.
        ''' For example, Suspended with space below Heated makes both False, and Suspended with
        ''' UnheatedNotVented makes both True.
        ''' </summary>
        Public ReadOnly Property IsCrawlSpaceInsulationVisible As Boolean
            Get
                If AreSuspendedFieldsVisible = False OrElse _roomDialogProperties.FloorTab.SpaceBelowSuspendedProperty Is Nothing OrElse
                            IsCrawlSpaceInsulationEnabled = False Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

        ''' <summary>
        ''' True only for a single Suspended structure type whose space-below value is a single
        ''' UnheatedNotVented or UnheatedVented. Mixed space-below values disable the field.
        ''' </summary>
        Public ReadOnly Property IsCrawlSpaceInsulationEnabled As Boolean
            Get
                If AreSuspendedFieldsVisible = False OrElse _roomDialogProperties.FloorTab.SpaceBelowSuspendedProperty Is Nothing OrElse
                         _roomDialogProperties.FloorTab.SpaceBelowSuspendedProperty.HasMultipleValues Then
                    Return False
                Else
                    ' Uses the non-short-circuit Or, so both comparisons are evaluated. Both read
                    ' the same stored value, so the result is the same as with OrElse.
                    If _roomDialogProperties.FloorTab.SpaceBelowSuspendedProperty.Value = JSpaceBelow.UnheatedNotVented Or
                            _roomDialogProperties.FloorTab.SpaceBelowSuspendedProperty.Value = JSpaceBelow.UnheatedVented Then
                        Return True
                    End If
                    Return False
                End If
            End Get
        End Property
        Public ReadOnly Property IsSpaceBelowEnabled As Boolean
            Get
                ' Matches AreSuspendedFieldsVisible exactly. It is refreshed through
                ' UpdateStructureTypes, not through the SpaceBelow setter.
                If Me.AreSuspendedFieldsVisible Then Return True Else Return False
            End Get
        End Property

        ''' <summary>
        ''' Seeds the dialog with the raw placement ID and the slab R-value, both Nothing outside a
        ''' single slab-on-grade type, and uses the insulation template that allows zero. On OK it
        ''' writes the placement, then the insulation, then calls UpdateStructureTypes so the
        ''' displayed description and R-value are read again. Any other result leaves the values
        ''' untouched.
        ''' </summary>
        Public Sub ShowInsulationSlabDlg(owner As IWin32Window)
            Dim dlg As New Belderio.Heatloss.UI.MJSlabOnGradeDialog
            If dlg.ShowDialog(owner, Me.InsulationPlacementSlabValue, Me.InsulationSlab,
                              App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero, False) = DialogResult.OK Then
                Me.InsulationPlacementSlab = dlg.SelectedConfigID
                Me.InsulationSlab = dlg.SelectedInsulation
                UpdateStructureTypes()
            End If
        End Sub

        ''' <summary>
        ''' Call this after anything that changes the structure type, the heating type or the slab
        ''' settings. Listeners re-query each named property. A new property that depends on these
        ''' inputs needs its name added here, spelled exactly, or its bound control will keep a
        ''' stale value.
        ''' </summary>
        Public Sub UpdateStructureTypes()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AreSuspendedFieldsVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AreSlabFieldsVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AreBasementFieldsVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsPanelTypeEnabled"))

            'NOTES: this is a strange property as it triggers visibility of a group of fields instead of a single field. We have to notify all the fields that need a visibility update.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsFloorConstructionVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsFloorConstructionEnabled"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsFloorCoveringVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsFloorCoveringEnabled"))
            ' Value properties are notified along with the flags, because their getters return
            ' Nothing or a stored value depending on the structure type.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("FloorCovering"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CrawlSpaceInsulation"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("FloorConstruction"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("FloorplanConstructionType"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsConstructionTypeVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsConstructionTypeEnabled"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("InsulationBasement"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("InsulationPlacementSlab"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("InsulationSlab"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SpaceBelow"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsSpaceBelowEnabled"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsCrawlSpaceInsulationEnabled"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsCrawlSpaceInsulationVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AreDesignTempOverridesVisible"))
            ' The exterior temperatures are included because their getters return Nothing whenever
            ' the structure type has mixed values.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ExteriorSummerTemp"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ExteriorWinterTemp"))
        End Sub

        ''' <summary>
        ''' Determines whether field construction type is visible
        ''' </summary>
        Public ReadOnly Property IsFloorConstructionVisible As Boolean
            Get
                ' Mixed structure types return True while IsFloorConstructionEnabled returns
                ' False, so the field is shown but disabled. With a single Suspended type, the
                ' field is hidden only when the heating type is a single Radiant value; mixed
                ' heating types keep it visible. Any other single structure type hides it.
                If _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = False Then
                    If _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.Suspended Then
                        If _roomDialogProperties.GeneralTab.HeatingTypeProperty.HasMultipleValues = False Then
                            If _roomDialogProperties.GeneralTab.HeatingTypeProperty.Value <> HeatingType.Radiant Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            End Get
        End Property

        ''' <summary>
        '''  Determines whether field construction type is enabled
        ''' </summary>
        Public ReadOnly Property IsFloorConstructionEnabled As Boolean
            Get
                ' Needs a single Suspended structure type and a single heating type other than
                ' Radiant. For example, Suspended with mixed heating types gives False here, while
                ' IsFloorConstructionVisible gives True.
                If _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues = False AndAlso
                   _roomDialogProperties.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.Suspended Then
                    If _roomDialogProperties.GeneralTab.HeatingTypeProperty.HasMultipleValues = False Then
                        If _roomDialogProperties.GeneralTab.HeatingTypeProperty.Value <> HeatingType.Radiant Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' These constant flags still appear in the UpdateStructureTypes notifications, which gives
        ''' bound visibility and enabled settings a property to attach to.
        ''' </summary>
        Public ReadOnly Property IsFloorCoveringVisible As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property IsFloorCoveringEnabled As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property IsConstructionTypeVisible As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Determines whether field construction type is enabled
        ''' </summary>
        Public ReadOnly Property IsConstructionTypeEnabled As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property FloorplanStructureTypeIsValueChanged As Boolean
            Get
                ' Reports only the structure type's own change flag, separate from the whole-tab
                ' HasChanged below.
                Return _roomDialogProperties.FloorTab.FloorplanStructureType.IsValueChanged
            End Get
        End Property

        ''' <summary>
        ''' Several value getters use this flag to return Nothing when the selected rooms disagree
        ''' on the floor structure type.
        ''' </summary>
        Public ReadOnly Property FloorplanStructureTypeHasMultipleValues As Boolean
            Get
                Return _roomDialogProperties.FloorTab.FloorplanStructureType.HasMultipleValues
            End Get
        End Property

        Public Overrides Function HasChanged() As Boolean
            ' Covers every floor tab property, not only the values exposed here.
            Return _roomDialogProperties.FloorTab.HasChanged()
        End Function
        Public Overrides Function IsHeatlossInvalidated() As Object
            ' Passes the floor tab's result through unchanged; the Object return type follows the
            ' overridden member's signature.
            Return _roomDialogProperties.FloorTab.IsHeatlossInvalidated
        End Function
        ''' <summary>
        ''' Determines whether design exterior temperature override should be visible
        ''' </summary>
        Public ReadOnly Property AreDesignTempOverridesVisible As Boolean
            Get
                ' True only for a single Suspended type whose space-below item is NotApplicable.
                ' For example, Suspended with Outdoor returns False. SpaceBelow is read twice, and
                ' each read repeats the list lookup.
                If AreSuspendedFieldsVisible Then
                    If SpaceBelow IsNot Nothing Then
                        Return SpaceBelow.Tag = JSpaceBelow.NotApplicable
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End Get
        End Property
        ''' <summary>
        ''' Only mixed structure types hide the value. It is not gated by space below, so the value
        ''' can be read even while AreDesignTempOverridesVisible is False. The setter writes without
        ''' any check.
        ''' </summary>
        Public Property ExteriorSummerTemp As Measure(Of UnitTemperature)
            Get
                If Me.FloorplanStructureTypeHasMultipleValues Then
                    Return Nothing
                Else
                    If _roomDialogProperties.FloorTab.ExteriorSummerTemp IsNot Nothing Then
                        Return _roomDialogProperties.FloorTab.ExteriorSummerTemp.Value
                    Else
                        Return Nothing
                    End If
                End If
            End Get
            Set(value As Measure(Of UnitTemperature))
                _roomDialogProperties.FloorTab.ExteriorSummerTemp.Value = value
            End Set
        End Property
        ''' <summary>
        ''' Mirrors ExteriorSummerTemp, but reads and writes the winter override on the floor tab.
        ''' </summary>
        Public Property ExteriorWinterTemp As Measure(Of UnitTemperature)
            Get
                If Me.FloorplanStructureTypeHasMultipleValues Then
                    Return Nothing
                Else
                    If _roomDialogProperties.FloorTab.ExteriorWinterTemp IsNot Nothing Then
                        Return _roomDialogProperties.FloorTab.ExteriorWinterTemp.Value
                    Else
                        Return Nothing
                    End If
                End If
            End Get
            Set(value As Measure(Of UnitTemperature))
                _roomDialogProperties.FloorTab.ExteriorWinterTemp.Value = value
            End Set
        End Property
        Public ReadOnly Property ExteriorSummerTempOverrideInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                ' Starts from a clone of the room cooling template. When entities exist, the
                ' minimum comes from the first entity's document setting for room cooling
                ' temperature above grade and the maximum is fixed at 150 °F. With no entities,
                ' the cloned template's limits are kept. Only Entities(0)'s document is read.
                Dim template As MeasureInputTemplate(Of UnitTemperature) = App.AW.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate.Clone
                If _roomDialogProperties.Entities.Count > 0 Then
                    template.Min = _roomDialogProperties.Entities(0).Document.DesignSettings.RoomCoolingTempAboveGrade
                    template.Max = 150 * UnitTemperature.Fahernheit
                End If
                Return template
            End Get
        End Property
        Public ReadOnly Property ExteriorWinterTempOverrideInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                ' When entities exist, accepts values from -75 °F up to the first entity's
                ' document setting for room temperature above grade. For example, a setting of 70
                ' °F gives a range of -75 to 70 °F. With no entities, the cloned heating
                ' template's limits are kept.
                Dim template As MeasureInputTemplate(Of UnitTemperature) = App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Clone
                If _roomDialogProperties.Entities.Count > 0 Then
                    template.Min = -75 * UnitTemperature.Fahernheit
                    template.Max = _roomDialogProperties.Entities(0).Document.DesignSettings.RoomTempAboveGrade
                End If
                Return template
            End Get
        End Property
        ''' <summary>
        ''' Raised only by this class's own RaiseEvent calls. Setters other than
        ''' FloorplanConstructionType and SpaceBelow raise nothing, so dependent controls refresh
        ''' only on a later UpdateStructureTypes call.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    End Class
End Namespace
