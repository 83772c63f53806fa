' Binds the walls tab of a room dialog to a wrapped WallsTabProperties object. That object holds
' the pending and possibly mixed values for the selected walls, and this class exposes them as
' CheckState, Measure and Boolean properties for data binding. Each setter writes to the wrapped
' property. The basement-height setters then call an Update helper that keeps total wall height,
' depth below grade and height above grade consistent. After that, each setter raises
' PropertyChanged for every dependent property so the bound controls re-read them. Two flags
' record when a height could not be derived, and while they are set the matching getters return
' Nothing. SummaryHTML runs a Manual J load calculation and renders the results through the nested
' HTMLTableBuilder.
Imports System.ComponentModel
Imports System.Text
Imports Belderio.CAD.Application
Imports Belderio.CAD.Commands
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Quotation.Extensions
Imports Belderio.Units

Namespace PropertyControls.BindingWrapperClasses
    ''' <summary>
    ''' View model for the walls tab. Every value lives in WallsTabProperties. This class adds
    ''' CheckState mapping, visibility and enablement rules, input limits, and change notifications
    ''' that cascade from one field to the others.
    ''' </summary>
    Friend Class WallSummaryTabControl
        Inherits MJRoomDlgViewBase
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Raised by setters for the names of other properties whose values depend on the field
        ''' just set, not only for the field itself. Any new derived property must be added to the
        ''' raise lists of every setter that affects it.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Supplied by the constructor and used for every read and write. Null is never checked, so
        ''' a null argument fails on the first property access.
        ''' </summary>
        Private WallsTabProperties As MJRoomDlgPropertyValues.WallsTabProperties
        ''' <summary>
        ''' Set when an Update helper cannot derive height above grade, because total height or
        ''' depth is missing or full-height is mixed. While set, BasementHeightAboveGrade returns
        ''' Nothing. Only that property's own setter clears it again.
        ''' </summary>
        Private bIsHeightInvalid As Boolean = False
        ''' <summary>
        ''' Counterpart of bIsHeightInvalid for DepthBelowGrade. It is cleared only by the
        ''' DepthBelowGrade setter.
        ''' </summary>
        Private bIsDepthBGInvalid As Boolean = False

        Public Sub New(ByVal tabProperties As MJRoomDlgPropertyValues.WallsTabProperties)
            Me.WallsTabProperties = tabProperties
        End Sub

        ''' <summary>
        ''' Forwards to the wrapped properties object, which the base dialog view calls to commit
        ''' the tab's values.
        ''' </summary>
        Public Overrides Sub DoUpdate()
            WallsTabProperties.DoUpdate()
        End Sub


        ''' <summary>
        ''' Maps the possibly mixed boolean to a tri-state checkbox. The setter stores True only for
        ''' Checked, so Indeterminate writes False here, unlike the other tri-state setters in this
        ''' class.
        ''' </summary>
        Public Property OverrideDesignTemps As CheckState
            Get
                If WallsTabProperties.OverrideDesignTemps.HasMultipleValues Then Return CheckState.Indeterminate

                If WallsTabProperties.OverrideDesignTemps.Value Then Return CheckState.Checked Else Return CheckState.Unchecked
            End Get
            Set(ByVal value As CheckState)
                If value = CheckState.Checked Then
                    WallsTabProperties.OverrideDesignTemps.Value = True

                Else
                    WallsTabProperties.OverrideDesignTemps.value = False
                End If
                ' These three visibility and enablement values depend on the override flag, so
                ' they are re-queried after every write.
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("AreDesignTempOverridesVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionEnabled"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionVisible"))
            End Set
        End Property


        ''' <summary>
        ''' Enabled only when the stored selection has exposed walls and every selected wall has
        ''' ExcludeFromHeatloss set to False. A mixed exclude value disables it. This reads the
        ''' stored HasExposedWalls, not the local property that honours a pending exclude edit.
        ''' </summary>
        Public ReadOnly Property IsDesignTempOverrideOptionEnabled As Boolean
            Get
                If WallsTabProperties.HasExposedWalls Then
                    If WallsTabProperties.ExcludeFromHeatloss.HasMultipleValues Then Return False
                    If WallsTabProperties.ExcludeFromHeatloss.Value Then Return False
                    If WallsTabProperties.HasExposedWalls Then Return True Else Return False
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Uses the local HasExposedWalls, so a pending change to Exclude from heat loss shows or
        ''' hides the option before it is applied.
        ''' </summary>
        Public ReadOnly Property IsDesignTempOverrideOptionVisible As Boolean
            Get
                Return HasExposedWalls

            End Get
        End Property

        ''' <summary>
        ''' The CheckState is converted to Boolean, where any nonzero state counts as True. Both
        ''' Checked and Indeterminate therefore show the override fields, but only while the option
        ''' is enabled.
        ''' </summary>
        Public ReadOnly Property AreDesignTempOverridesVisible As Boolean
            Get
                If IsDesignTempOverrideOptionEnabled Then Return OverrideDesignTemps
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Passes straight through to the pending value and raises no notifications, because
        ''' nothing else on the tab is derived from it.
        ''' </summary>
        Public Property ExteriorSummerTemp As Units.Measure(Of Units.UnitTemperature)
            Get
                Return WallsTabProperties.ExteriorSummerTemp.Value
            End Get
            Set(ByVal value As Units.Measure(Of Units.UnitTemperature))
                WallsTabProperties.ExteriorSummerTemp.Value = value
            End Set
        End Property

        Public Property ExteriorWinterTemp As Units.Measure(Of Units.UnitTemperature)
            Get
                Return WallsTabProperties.ExteriorWinterTemp.Value
            End Get
            Set(ByVal value As Units.Measure(Of Units.UnitTemperature))
                WallsTabProperties.ExteriorWinterTemp.Value = value
            End Set
        End Property

        ''' <summary>
        ''' Starts from a clone of the shared room cooling template. The minimum is the document's
        ''' above-grade cooling room temperature and the maximum is 150 in
        ''' UnitTemperature.Fahernheit. The limits come from the first selected wall's document, and
        ''' with no walls the cloned defaults are returned unchanged.
        ''' </summary>
        Public ReadOnly Property ExteriorSummerTempOverrideInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                Dim val = CType(App.AW.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate.Clone, MeasureInputTemplate(Of UnitTemperature))

                If WallsTabProperties.AllWalls.Count > 0 Then
                    val.Min = WallsTabProperties.AllWalls(0).Document.DesignSettings.RoomCoolingTempAboveGrade
                    val.Max = 150 * UnitTemperature.Fahernheit

                End If
                Return val
            End Get
        End Property

        ''' <summary>
        ''' Mirror of the summer template for heating. The range runs from -75 in
        ''' UnitTemperature.Fahernheit up to the first wall's document room temperature above grade,
        ''' so an outdoor winter override can never be set warmer than the room.
        ''' </summary>
        Public ReadOnly Property ExteriorWinterTempOverrideInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                Dim val = CType(App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Clone, MeasureInputTemplate(Of UnitTemperature))

                If WallsTabProperties.AllWalls.Count > 0 Then
                    val.Min = -75 * UnitTemperature.Fahernheit
                    val.Max = WallsTabProperties.AllWalls(0).Document.DesignSettings.RoomTempAboveGrade

                End If
                Return val
            End Get
        End Property


        ''' <summary>
        ''' Gets and set Full height basement radio button
        ''' </summary>
        Public Property FullHeightBasement As CheckState
            Get
                ' Mixed values across the selection show as Indeterminate. A single shared value
                ' maps to Checked or Unchecked.
                If WallsTabProperties.FullHeightBasementProperty.HasMultipleValues Then Return CheckState.Indeterminate
                If WallsTabProperties.FullHeightBasementProperty.Value Then Return CheckState.Checked Else Return CheckState.Unchecked
            End Get
            Set(ByVal value As CheckState)
                ' Indeterminate is stored as True, so re-applying a mixed checkbox makes every
                ' selected wall a full-height basement.
                Select Case value
                    Case CheckState.Unchecked
                        WallsTabProperties.FullHeightBasementProperty.Value = False
                    Case CheckState.Checked
                        WallsTabProperties.FullHeightBasementProperty.Value = True
                    Case CheckState.Indeterminate
                        WallsTabProperties.FullHeightBasementProperty.Value = True
                End Select
                ' Recomputes height above grade as total minus depth before notifying, so the
                ' bound fields read the adjusted value.
                UpdateBasementFields()


                ' The summary, the area totals, enablement of the above-grade field and the
                ' design-temperature options all depend on the basement type, so all of them are
                ' refreshed.
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("SummaryHTML"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalBelowGradeArea"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalGrossArea")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalExposedLength")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("FullHeightBasement")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsBasementAboveGradeEnabled")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("AreDesignTempOverridesVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionEnabled"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionVisible"))

            End Set
        End Property


        ''' <summary>
        ''' Gets and sets basement wall construction
        ''' </summary>
        Public Property BasementWallConstruction As BuildingConstruction
            Get
                ' Pass-through to the pending construction. Setting it only refreshes SummaryHTML,
                ' which then shows the apply prompt until the edit is applied.
                Return WallsTabProperties.BasementWallConstructionProperty.Value
            End Get
            Set(ByVal Value As BuildingConstruction)
                WallsTabProperties.BasementWallConstructionProperty.Value = Value
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("SummaryHTML"))
            End Set
        End Property

        ''' <summary>
        ''' Gets and sets above grade wall construction
        ''' </summary>
        Public Property AboveGradeConstruction As BuildingConstruction
            Get
                Return WallsTabProperties.AboveGradeConstructionProperty.Value
            End Get
            Set(ByVal Value As BuildingConstruction)
                WallsTabProperties.AboveGradeConstructionProperty.Value = Value
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("SummaryHTML"))
            End Set
        End Property

        ''' <summary>
        ''' Get and sets basement height above grade
        ''' </summary>
        Public Property BasementHeightAboveGrade As Measure(Of UnitLength)
            Get
                ' Returns Nothing while the last Update helper could not derive this value, so the
                ' bound field shows blank instead of a stale number.
                If Not bIsHeightInvalid Then Return WallsTabProperties.BasementHeightAboveGradeProperty.Value

                Return Nothing
            End Get
            Set(ByVal Value As Measure(Of UnitLength))
                ' Stores the edit first, clears this field's invalid flag, and then lets
                ' UpdateBasementHeightAboveGrade adjust depth below grade to fit. The order
                ' matters because the helper reads the value just written.
                WallsTabProperties.BasementHeightAboveGradeProperty.Value = Value
                bIsHeightInvalid = False
                UpdateBasementHeightAboveGrade()
                ' Depth may have changed in the helper, and the areas depend on all three heights,
                ' so those values are refreshed too.
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("DepthBelowGrade"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalBelowGradeArea"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalGrossArea")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalExposedLength")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("AreDesignTempOverridesVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionEnabled"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionVisible"))
            End Set
        End Property
        Public Property DepthBelowGrade As Measure(Of UnitLength)
            Get
                ' Same rule as BasementHeightAboveGrade: the value is blank while
                ' bIsDepthBGInvalid is set.
                If Not bIsDepthBGInvalid Then Return WallsTabProperties.DepthBelowGradeProperty.Value

                Return Nothing
            End Get
            Set(ByVal Value As Measure(Of UnitLength))
                ' Writes the new depth and clears its flag. UpdateDepthBelowGrade then adjusts
                ' height above grade. BasementHeightAboveGrade itself is not in the raise list
                ' below, so a bound control sees that adjustment only when it re-reads for another
                ' reason.
                WallsTabProperties.DepthBelowGradeProperty.Value = Value
                bIsDepthBGInvalid = False
                UpdateDepthBelowGrade()
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalBelowGradeArea"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalGrossArea")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalExposedLength")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("AreDesignTempOverridesVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionEnabled"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionVisible"))
            End Set
        End Property
        ''' <summary>
        ''' Gets and sets total wall height
        ''' </summary>
        Public Property TotalWallHeight As Measure(Of UnitLength)

            Get
                ' Total height is the anchor the other two heights are fitted to. Its setter
                ' changes the most, so it notifies all three height fields.
                Return WallsTabProperties.TotalWallHeightProperty.Value
            End Get
            Set(ByVal Value As Measure(Of UnitLength))
                ' UpdateTotalWallHeight must run after this write, because it compares the new
                ' total against the stored depth and height above grade.
                WallsTabProperties.TotalWallHeightProperty.Value = Value
                UpdateTotalWallHeight()
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalBelowGradeArea"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalGrossArea")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalExposedLength")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsBasementAboveGradeEnabled")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalWallHeight"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("BasementHeightAboveGrade"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("DepthBelowGrade"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("AreDesignTempOverridesVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionEnabled"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionVisible"))

            End Set
        End Property
        ''' <summary>
        ''' Same tri-state mapping as FullHeightBasement. Indeterminate is written as True, which
        ''' excludes every selected wall.
        ''' </summary>
        Public Property ExcludeFromHeatloss As CheckState
            Get
                If WallsTabProperties.ExcludeFromHeatloss.HasMultipleValues Then Return CheckState.Indeterminate
                If WallsTabProperties.ExcludeFromHeatloss.Value Then Return CheckState.Checked Else Return CheckState.Unchecked
            End Get

            Set(ByVal Value As CheckState)
                Select Case Value
                    Case CheckState.Unchecked
                        WallsTabProperties.ExcludeFromHeatloss.Value = False
                    Case CheckState.Checked
                        WallsTabProperties.ExcludeFromHeatloss.Value = True
                    Case CheckState.Indeterminate
                        WallsTabProperties.ExcludeFromHeatloss.Value = True
                End Select
                ' Excluding walls hides the basement and total fields and the temperature-override
                ' option, so every visibility property that reads HasExposedWalls or
                ' HasExposedBasementWalls is refreshed.
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("SummaryHTML"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("AreDesignTempOverridesVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionEnabled"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDesignTempOverrideOptionVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsBasementAboveGradeVisible")) 'For bug 4740
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsDepthBelowGradeVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsTotalAreaBGVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsBasementConstructionVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsBasementFieldVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsTotalLengthVisible"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsTotalGrossAreaVisible"))

            End Set

        End Property

        ''' <summary>
        ''' Called after the basement type changes. It sets height above grade to total minus depth
        ''' whatever the new type is. For example, total 9 ft and depth 7 ft gives 2 ft above grade.
        ''' If either input is missing, the height is flagged invalid instead.
        ''' </summary>
        Private Sub UpdateBasementFields()

            If WallsTabProperties.TotalWallHeightProperty.Value IsNot Nothing And WallsTabProperties.DepthBelowGradeProperty.Value IsNot Nothing Then
                WallsTabProperties.BasementHeightAboveGradeProperty.Value = WallsTabProperties.TotalWallHeightProperty.Value - WallsTabProperties.DepthBelowGradeProperty.Value
            Else
                bIsHeightInvalid = True
            End If


        End Sub

        ''' <summary>
        ''' Fits depth below grade around a newly entered height above grade. For a full-height
        ''' basement the depth always becomes the remainder: total 8 ft and above 3 ft gives depth 5
        ''' ft. For a partial basement the depth is trimmed only when the two heights overflow the
        ''' total. Above 3 ft with depth 6 ft makes 9 ft, more than 8, so depth becomes 5 ft, while
        ''' depth 4 ft makes 7 ft and stays.
        ''' </summary>
        Private Sub UpdateBasementHeightAboveGrade()
            ' A mixed full-height value or a missing total leaves no rule to apply, so the depth
            ' is flagged invalid in the Else branch below.
            If WallsTabProperties.TotalWallHeightProperty.Value IsNot Nothing And Not WallsTabProperties.FullHeightBasementProperty.HasMultipleValues Then
                If WallsTabProperties.FullHeightBasementProperty.Value Then
                    WallsTabProperties.DepthBelowGradeProperty.Value = WallsTabProperties.TotalWallHeightProperty.Value - WallsTabProperties.BasementHeightAboveGradeProperty.Value
                Else

                    If WallsTabProperties.DepthBelowGradeProperty.Value IsNot Nothing Then
                        If (WallsTabProperties.BasementHeightAboveGradeProperty.Value + WallsTabProperties.DepthBelowGradeProperty.Value) > WallsTabProperties.TotalWallHeightProperty.Value Then
                            WallsTabProperties.DepthBelowGradeProperty.Value = WallsTabProperties.TotalWallHeightProperty.Value - WallsTabProperties.BasementHeightAboveGradeProperty.Value
                        End If
                    Else
                        ' A partial basement with no known depth cannot be checked against the
                        ' total, so the depth field is blanked.
                        bIsDepthBGInvalid = True
                    End If
                End If


            Else
                bIsDepthBGInvalid = True
            End If

        End Sub

        ''' <summary>
        ''' Mirror of UpdateBasementHeightAboveGrade with depth as the edited value. Full height
        ''' sets above grade to total minus depth. Partial trims above grade only when the sum
        ''' exceeds the total. If total or above grade is missing, or full height is mixed, above
        ''' grade is flagged invalid.
        ''' </summary>
        Private Sub UpdateDepthBelowGrade()
            ' A trace for a partial basement: total 8 ft, depth 6 ft and above 3 ft sum to 9 ft,
            ' more than the total, so above grade becomes 2 ft. With above 1 ft the sum is 7 ft
            ' and nothing changes.
            If WallsTabProperties.TotalWallHeightProperty.Value IsNot Nothing And WallsTabProperties.BasementHeightAboveGradeProperty.Value IsNot Nothing And Not WallsTabProperties.FullHeightBasementProperty.HasMultipleValues Then

                If WallsTabProperties.FullHeightBasementProperty.Value Then
                    WallsTabProperties.BasementHeightAboveGradeProperty.Value = WallsTabProperties.TotalWallHeightProperty.Value - WallsTabProperties.DepthBelowGradeProperty.Value
                Else

                    If (WallsTabProperties.BasementHeightAboveGradeProperty.Value + WallsTabProperties.DepthBelowGradeProperty.Value) > WallsTabProperties.TotalWallHeightProperty.Value Then
                        WallsTabProperties.BasementHeightAboveGradeProperty.Value = WallsTabProperties.TotalWallHeightProperty.Value - WallsTabProperties.DepthBelowGradeProperty.Value
                    End If
                End If
            Else
                bIsHeightInvalid = True
            End If
        End Sub

        ''' <summary>
        ''' Refits both basement heights to a new total. If the total no longer exceeds the depth,
        ''' the depth is clamped to the total and height above grade drops to zero. For example, a
        ''' total of 6 ft with a depth of 7 ft gives depth 6 ft and 0 ft above grade. Missing
        ''' heights or a mixed basement type blank both fields.
        ''' </summary>
        Private Sub UpdateTotalWallHeight()
            If Not WallsTabProperties.FullHeightBasementProperty.HasMultipleValues Then
                If WallsTabProperties.FullHeightBasementProperty.Value Then 'It is a full height basement
                    If WallsTabProperties.BasementHeightAboveGradeProperty.Value IsNot Nothing And WallsTabProperties.DepthBelowGradeProperty.Value IsNot Nothing Then
                        ' For a full-height basement, height above grade always absorbs the change
                        ' while depth is kept. Total 10 ft with depth 7 ft gives 3 ft above grade.
                        If WallsTabProperties.TotalWallHeightProperty.Value > WallsTabProperties.DepthBelowGradeProperty.Value Then
                            WallsTabProperties.BasementHeightAboveGradeProperty.Value = WallsTabProperties.TotalWallHeightProperty.Value - WallsTabProperties.DepthBelowGradeProperty.Value
                        Else
                            WallsTabProperties.DepthBelowGradeProperty.Value = WallsTabProperties.TotalWallHeightProperty.Value
                            WallsTabProperties.BasementHeightAboveGradeProperty.Value = UnitLength.Zero
                        End If
                    Else
                        bIsHeightInvalid = True
                        bIsDepthBGInvalid = True
                    End If

                Else
                    If WallsTabProperties.BasementHeightAboveGradeProperty.Value IsNot Nothing And WallsTabProperties.DepthBelowGradeProperty.Value IsNot Nothing Then
                        If WallsTabProperties.TotalWallHeightProperty.Value > WallsTabProperties.DepthBelowGradeProperty.Value Then
                            ' For a partial basement, height above grade is reduced only when
                            ' total ≤ depth + above. With total 8 ft, depth 6 ft and above 3 ft it
                            ' becomes 2 ft. A total of 10 ft leaves both heights unchanged.
                            If Not (WallsTabProperties.TotalWallHeightProperty.Value > (WallsTabProperties.DepthBelowGradeProperty.Value + WallsTabProperties.BasementHeightAboveGradeProperty.Value)) Then
                                WallsTabProperties.BasementHeightAboveGradeProperty.Value = WallsTabProperties.TotalWallHeightProperty.Value - WallsTabProperties.DepthBelowGradeProperty.Value
                            End If
                        Else
                            WallsTabProperties.DepthBelowGradeProperty.Value = WallsTabProperties.TotalWallHeightProperty.Value
                            WallsTabProperties.BasementHeightAboveGradeProperty.Value = UnitLength.Zero
                        End If
                    Else
                        bIsHeightInvalid = True
                        bIsDepthBGInvalid = True
                    End If
                End If

            Else
                bIsHeightInvalid = True
                bIsDepthBGInvalid = True
            End If


        End Sub

        ''' <summary>
        ''' Gets the input template for basement height above grade
        ''' </summary>
        Public ReadOnly Property BasementHeightAboveGradeInputTemplate As MeasureInputTemplate(Of Units.UnitLength)
            Get
                ' The range is limited to zero through the common total height only when all
                ' selected walls share one total. The clone keeps these limits off the shared
                ' template.
                If Not WallsTabProperties.TotalWallHeightProperty.HasMultipleValues Then
                    Dim val = CType(App.AW.MeasureInputTemplates.DepthBelowGradeInputTemplate.Clone, MeasureInputTemplate(Of UnitLength))
                    val.Min = UnitLength.Zero

                    val.Max = WallsTabProperties.TotalWallHeightProperty.Value


                    Return val
                End If
                ' With mixed totals there is no single upper bound, so the application template is
                ' returned as is. Note that the depth-below-grade template also serves this field.
                Return CType(App.AW.MeasureInputTemplates.DepthBelowGradeInputTemplate, MeasureInputTemplate(Of UnitLength))
            End Get
        End Property

        ''' <summary>
        ''' Gets the input template for basement depth below grade
        ''' </summary>
        Public ReadOnly Property BasementDepthBGInputTemplate As MeasureInputTemplate(Of Units.UnitLength)

            Get
                ' Same limits as the above-grade template: neither basement height may exceed the
                ' shared total wall height.
                If Not WallsTabProperties.TotalWallHeightProperty.HasMultipleValues Then
                    Dim val = CType(App.AW.MeasureInputTemplates.DepthBelowGradeInputTemplate.Clone, MeasureInputTemplate(Of UnitLength))
                    val.Min = UnitLength.Zero
                    val.Max = WallsTabProperties.TotalWallHeightProperty.Value
                    Return val
                End If
                Return CType(App.AW.MeasureInputTemplates.DepthBelowGradeInputTemplate, MeasureInputTemplate(Of UnitLength))
            End Get



        End Property

        ''' <summary>
        ''' HTML for the summary pane. While any property that affects the summary has an unapplied
        ''' edit, only a prompt to apply is returned, because the load calculation reads the
        ''' document, not the pending values. Otherwise, in a Manual J project, every read runs a full
        ''' load calculation of the current document, so each SummaryHTML notification costs one
        ''' whole-building calculation; under other methods the pane is empty.
        ''' </summary>
        Public ReadOnly Property SummaryHTML As String
            Get

                ' Any pending edit to a summary-relevant property short-circuits to the apply
                ' prompt in the final Else branch.
                If Not WallsTabProperties.PropertiesAffectingWallSummary.HasAnyValueChanged Then


                    Dim summaryResults As New JWallCollection
                    Dim basementResults As New JWallBelowGradeCollection
                    Dim bHasExposedWalls As Boolean

                    ' Exposed unless every selected wall is explicitly excluded. A mixed exclude
                    ' value also suppresses the tables, because it is not known which walls count.
                    bHasExposedWalls = True

                    If Not WallsTabProperties.ExcludeFromHeatloss.HasMultipleValues Then
                        If WallsTabProperties.ExcludeFromHeatloss.Value Then
                            bHasExposedWalls = False
                        End If
                    Else
                        bHasExposedWalls = False

                    End If


                    ' The tables are Manual J's: under another method the Manual J calculation
                    ' would write its location, temperatures and loads into the project.
                    If bHasExposedWalls AndAlso App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = ManualJHeatloss.MethodID Then

                        ' Runs on the whole current document, not only the selection. The results
                        ' are filtered back to the selected walls below.
                        Dim jbuilding As JBuilding = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)


                        For Each item As JWall In jbuilding.AllRooms.AllWalls
                            ' Only calculation walls whose source is a drawing Wall in this
                            ' selection are kept. Other source objects are skipped before the
                            ' Contains check.
                            If TypeOf item.SourceObject Is Wall Then
                                If WallsTabProperties.AllWalls.Contains(CType(item.SourceObject, Wall)) Then
                                    summaryResults.Add(item)
                                End If
                            End If
                        Next

                        'Get all walls below grade
                        Dim allBelowGradeWalls As JWallBelowGradeCollection = jbuilding.AllRooms.BelowGradeWalls

                        For Each item As JWallBelowGrade In allBelowGradeWalls
                            ' The source of a below-grade wall is cast to Wall without a type
                            ' test, so this loop expects every below-grade result to come from a
                            ' Wall.
                            If WallsTabProperties.AllWalls.Contains(CType(item.Source, Wall)) Then
                                basementResults.Add(item)
                            End If
                        Next

                        Dim resultSB As New StringBuilder
                        resultSB.AppendLine("<HTML><Body scroll=auto>")
                        ' Header text size 1, normal size 1 and Arial are passed here. The header
                        ' row uses HeaderTextSize, so the caption and the headers render at size
                        ' 1.
                        Dim htmlBuilder As New HTMLTableBuilder(1, 1, "Arial")
                        htmlBuilder.CellPadding = 0
                        htmlBuilder.CellSpacing = 0
                        htmlBuilder.BorderSize = 1
                        'Add walls summary with multiple rows for different constructions
                        If summaryResults.Count > 0 Then
                            htmlBuilder.AddCaption("Above Grade Walls", True, htmlBuilder.HeaderTextSize)
                            htmlBuilder.AddHeaderRow(New String() {"Const. Code", "Heating HTM", "Cooling HTM", "Net Area*", "Heating Load*", "Cooling Load*"},
                                                 New Integer() {25, 15, 15, 15, 15, 15})
                            ' Writes one row for each entry UniqueConstructions yields, so walls
                            ' sharing a construction appear as a single row.
                            For Each jWall As JWall In summaryResults.UniqueConstructions()
                                htmlBuilder.AddNormalRow(New String() {CType(jWall.WallConstruction, JConstruction).MJCode,
                                                                       jWall.Load.Winter.HTM.ToString("##0.00"),
                                                                       jWall.Load.Summer.HTM.ToString("##0.00"),
                                                                       jWall.NetArea.ToString(UnitArea.Feet2, "###,##0"),
                                                                       jWall.Load.Winter.Heatloss.ToString(UnitPower.Btu_per_Hour, "###,##0"),
                                                                       jWall.Load.Summer.HeatGain.ToString(UnitPower.Btu_per_Hour, "###,##0")},
                                                 New Integer() {25, 15, 15, 15, 15, 15})
                            Next
                            ' FormattedHTMLText wraps the accumulated rows in table tags in place,
                            ' so it is read exactly once per table.
                            resultSB.AppendLine(htmlBuilder.FormattedHTMLText)
                        End If

                        'Add basements summary with multiple rows for different constructions
                        resultSB.AppendLine("<BR>")
                        If basementResults.Count > 0 Then
                            ' Clears the rows and caption of the above-grade table first. Without
                            ' this, the below-grade HTML would repeat the first table inside the
                            ' second.
                            htmlBuilder.StopAccumulation()
                            htmlBuilder.AddCaption("Below Grade Walls", True, htmlBuilder.HeaderTextSize)
                            htmlBuilder.AddHeaderRow(New String() {"Const. Code", "Heating HTM", "Cooling HTM", "Net Area*", "Heating Load*", "Cooling Load*"}, New Integer() {25, 15, 15, 15, 15, 15})
                            For Each jWall As JWallBelowGrade In basementResults.UniqueConstructions()
                                htmlBuilder.AddNormalRow(New String() {CType(jWall.BasementWallConstruction, JConstruction).MJCode,
                                                                       jWall.Load.Winter.HTM.ToString("##0.00"),
                                                                       jWall.Load.Summer.HTM.ToString("##0.##"),
                                                                       jWall.GrossArea.ToString(UnitArea.Feet2, "###,##0"),
                                                                       jWall.Load.Winter.Heatloss.ToString(UnitPower.Btu_per_Hour, "###,##0"),
                                                                       jWall.Load.Summer.HeatGain.ToString(UnitPower.Btu_per_Hour, "###,##0")},
                                                 New Integer() {25, 15, 15, 15, 15, 15})
                            Next
                            resultSB.AppendLine(htmlBuilder.FormattedHTMLText)
                        End If
                        ' The units footnote is added only when at least one table was written, so
                        ' an empty selection produces a bare page.
                        If summaryResults.Count > 0 Or basementResults.Count > 0 Then
                            resultSB.AppendLine("<p><font size= 1 face=Arial>*Area: " & UnitArea.Feet2.Symbol & ";   Load: " & UnitPower.Btu_per_Hour.Symbol & "</font></p>")
                        End If
                        resultSB.AppendLine("</Body></HTML>")
                        Return resultSB.ToString

                    Else
                        ' Excluded, mixed or non-Manual J selections get an empty page rather than
                        ' a prompt.
                        Return "<HTML><Body scroll=auto></Body></HTML>"
                    End If

                Else
                    Return "<HTML><Body scroll=auto><Font size=2 face=Arial>Click 'Apply...' to refresh the summary.</Font></Body></HTML>"
                End If

            End Get
        End Property

        ''' <summary>
        ''' Tri-state pass-through with no dependent notifications. As with the other checkbox
        ''' setters, Indeterminate is stored as True.
        ''' </summary>
        Public Property AllowCircuitsBelow As CheckState

            Get
                If WallsTabProperties.AllowCircuitsBelow.HasMultipleValues Then Return CheckState.Indeterminate
                If WallsTabProperties.AllowCircuitsBelow.Value Then Return CheckState.Checked Else Return CheckState.Unchecked
            End Get
            Set(ByVal value As CheckState)
                Select Case value
                    Case CheckState.Unchecked
                        WallsTabProperties.AllowCircuitsBelow.value = False
                    Case CheckState.Checked
                        WallsTabProperties.AllowCircuitsBelow.Value = True
                    Case CheckState.Indeterminate
                        WallsTabProperties.AllowCircuitsBelow.Value = True

                End Select
            End Set

        End Property

        Public ReadOnly Property HasExposedWalls As Boolean
            Get
                ' A pending exclude edit overrides the stored state. Unticking the box therefore
                ' shows the exposed-wall fields at once, before the edit is applied.
                If WallsTabProperties.ExcludeFromHeatloss.IsValueChanged Then
                    Return Not WallsTabProperties.ExcludeFromHeatloss.Value
                Else
                    Return WallsTabProperties.HasExposedWalls
                End If
            End Get
        End Property

        ''' <summary>
        ''' Pass-through, used only by IsExcludeFromHLVisible.
        ''' </summary>
        Public ReadOnly Property HasNonBoundaryWalls As Boolean
            Get
                Return WallsTabProperties.HasNonBoundaryWalls
            End Get
        End Property

        Public ReadOnly Property HasRoomBoundaryWalls As Boolean
            Get
                Return WallsTabProperties.HasRoomBoundaryWalls
            End Get
        End Property

        ''' <summary>
        ''' Same pending-edit rule as HasExposedWalls, applied to the basement wall set. Both return
        ''' the same value while an exclude edit is pending.
        ''' </summary>
        Public ReadOnly Property HasExposedBasementWalls As Boolean
            Get
                If WallsTabProperties.ExcludeFromHeatloss.IsValueChanged Then
                    Return Not WallsTabProperties.ExcludeFromHeatloss.Value
                Else
                    Return WallsTabProperties.HasExposedBasementWalls
                End If
            End Get
        End Property

        Public ReadOnly Property TotalExposedLength As Measure(Of UnitLength)

            Get
                ' While any of the three heights has an unapplied edit, the stored totals would be
                ' stale, so Nothing is returned and the bound field shows blank.
                If WallsTabProperties.TotalWallHeightProperty.IsValueChanged Or WallsTabProperties.DepthBelowGradeProperty.IsValueChanged Or WallsTabProperties.BasementHeightAboveGradeProperty.IsValueChanged Then
                    Return Nothing
                Else
                    Return WallsTabProperties.TotalExposedLength
                End If
            End Get
        End Property

        ''' <summary>
        ''' Blanked on the same three pending height edits as TotalExposedLength.
        ''' </summary>
        Public ReadOnly Property TotalGrossArea As Measure(Of UnitArea)

            Get
                If WallsTabProperties.TotalWallHeightProperty.IsValueChanged Or WallsTabProperties.DepthBelowGradeProperty.IsValueChanged Or WallsTabProperties.BasementHeightAboveGradeProperty.IsValueChanged Then
                    Return Nothing
                Else
                    Return WallsTabProperties.TotalGrossArea
                End If
            End Get
        End Property

        ''' <summary>
        ''' Blanked on the same pending height edits. The value comes from the stored selection once
        ''' the edits are applied.
        ''' </summary>
        Public ReadOnly Property TotalBelowGradeArea As Measure(Of UnitArea)

            Get
                If WallsTabProperties.TotalWallHeightProperty.IsValueChanged Or WallsTabProperties.DepthBelowGradeProperty.IsValueChanged Or WallsTabProperties.BasementHeightAboveGradeProperty.IsValueChanged Then
                    Return Nothing
                Else
                    Return WallsTabProperties.TotalBelowGradeArea
                End If
            End Get
        End Property

        ''' <summary>
        ''' Height above grade can be typed only when every selected wall is a partial basement. For
        ''' a full-height basement the value is derived from total minus depth, and a mixed
        ''' selection gives no single rule.
        ''' </summary>
        Public ReadOnly Property IsBasementAboveGradeEnabled As Boolean
            Get

                If Not WallsTabProperties.FullHeightBasementProperty.HasMultipleValues Then

                    If WallsTabProperties.FullHeightBasementProperty.Value Then

                        Return False

                    End If

                    Return True

                End If

                Return False

            End Get
        End Property

        Public ReadOnly Property IsDepthBelowGradeVisible As Boolean
            Get
                ' This and the following basement visibility properties all follow
                ' HasExposedBasementWalls, so they switch together when the exclude checkbox
                ' changes.
                Return HasExposedBasementWalls

            End Get
        End Property

        Public ReadOnly Property IsBasementAboveGradeVisible As Boolean
            Get
                Return HasExposedBasementWalls

            End Get
        End Property
        Public ReadOnly Property IsTotalAreaBGVisible As Boolean
            Get
                Return HasExposedBasementWalls

            End Get
        End Property
        ''' <summary>
        ''' The total length and gross area are shown whenever the selection has exposed walls,
        ''' basement or not.
        ''' </summary>
        Public ReadOnly Property IsTotalLengthVisible As Boolean
            Get
                Return HasExposedWalls

            End Get
        End Property
        Public ReadOnly Property IsTotalGrossAreaVisible As Boolean
            Get
                Return HasExposedWalls

            End Get
        End Property
        Public ReadOnly Property IsBasementConstructionVisible As Boolean
            Get
                Return HasExposedBasementWalls

            End Get
        End Property
        Public ReadOnly Property IsBasementFieldVisible As Boolean
            Get
                Return HasExposedBasementWalls

            End Get
        End Property
        ''' <summary>
        ''' The exclude checkbox is offered only when no selected wall is a non-boundary wall.
        ''' </summary>
        Public ReadOnly Property IsExcludeFromHLVisible As Boolean
            Get
                Return Not HasNonBoundaryWalls
            End Get
        End Property
        ''' <summary>
        ''' Delegates to the wrapped properties, so the dialog sees a pending edit even when it was
        ''' made through another view on the same object.
        ''' </summary>
        Public Overrides Function HasChanged() As Boolean

            Return WallsTabProperties.HasChanged

        End Function

        ''' <summary>
        ''' The result is taken from the wrapped properties and returned as Object, as the base
        ''' class signature requires.
        ''' </summary>
        Public Overrides Function IsHeatlossInvalidated() As Object

            Return WallsTabProperties.IsHeatlossInvalidated

        End Function

        ''' <summary>
        ''' Builds one HTML table at a time from appended rows and an optional caption.
        ''' FormattedHTMLText finishes the table in place, and StopAccumulation clears it for the
        ''' next table.
        ''' </summary>
        Private Class HTMLTableBuilder
            Public Property HeaderTextSize As Integer = 3
            Public Property NormalTextSize As Integer = 1
            Public Property FontFace As String = "Arial"

            Private strBuilder As New System.Text.StringBuilder
            ''' <summary>
            ''' The placeholders are replaced by the current CellSpacing, CellPadding and BorderSize
            ''' when the table is finished, so those properties can be changed at any point before
            ''' FormattedHTMLText is read.
            ''' </summary>
            Private Const TableStartTemplate As String = "<Table cellSpacing={CellSpacing} cellPadding={CellPadding} width=100% border={BorderSize}>"
            Private Const TableEndTemplate As String = "</Table>"

            ''' <summary>
            ''' Substitutes the three integer properties into a copy of the template, leaving the
            ''' constant untouched.
            ''' </summary>
            Private Function GetTableStartTemplate() As String
                Dim sStart As New System.Text.StringBuilder
                sStart.Append(TableStartTemplate)
                sStart.Replace("{CellPadding}", CellPadding)
                sStart.Replace("{CellSpacing}", CellSpacing)
                sStart.Replace("{BorderSize}", BorderSize)
                Return sStart.ToString
            End Function
            Public Sub New()

            End Sub

            Public Sub New(ByVal headerSize As Integer, ByVal normalSize As Integer, ByVal face As String)
                Me.HeaderTextSize = headerSize
                Me.NormalTextSize = normalSize
                Me.FontFace = face
            End Sub

            ''' <summary>
            ''' Prepends the table start tag and caption, then appends the end tag, all into
            ''' strBuilder itself. A second read would wrap the table again, so callers read it once
            ''' and then call StopAccumulation.
            ''' </summary>
            Public ReadOnly Property FormattedHTMLText As String
                Get
                    If String.IsNullOrEmpty(m_cap) Then
                        strBuilder.Insert(0, GetTableStartTemplate())
                    Else
                        strBuilder.Insert(0, GetTableStartTemplate() & MakeCaption())
                    End If
                    strBuilder.Append(TableEndTemplate)
                    Return strBuilder.ToString
                End Get
            End Property

            ''' <summary>
            ''' Only stores the caption. It is rendered when FormattedHTMLText is read, so the last
            ''' caption set before that read wins.
            ''' </summary>
            Public Sub AddCaption(ByVal text As String, ByVal isBold As Boolean, ByVal textSize As Integer)
                m_isBoldCap = isBold
                m_capTextSize = textSize
                m_cap = text
            End Sub
            ''' <summary>
            ''' The caption always uses the Arial face and the stored size. The text is inserted as
            ''' given, without HTML encoding.
            ''' </summary>
            Public Function MakeCaption() As String
                Dim strIsBold As String
                If m_isBoldCap Then strIsBold = "bold" Else strIsBold = "normal"
                Return "<Caption style=" & """text-align:left""" & "><font size=" & m_capTextSize.ToString & " face=Arial style=" &
                       """FONT-WEIGHT:" & strIsBold & """" & ">" & m_cap & "</font></Caption>"
            End Function

            Public Sub AddSpaceAsLineBreaker()
                strBuilder.Append("<BR>")
            End Sub

            Public Sub AddHeaderRow(ByVal columnsText() As String, ByVal columnsWidths() As Integer)
                AddRow(columnsText, columnsWidths, HeaderTextSize, True)
            End Sub
            Public Sub AddNormalRow(ByVal columnsText() As String, ByVal columnsWidths() As Integer)
                AddRow(columnsText, columnsWidths, NormalTextSize, False)
            End Sub
            Dim m_cap As String
            Dim m_capTextSize As Integer
            Dim m_isBoldCap As Boolean
            ''' <summary>
            ''' Resets both the rows and the caption. Without it, the next FormattedHTMLText would
            ''' include the previous table.
            ''' </summary>
            Public Sub StopAccumulation()
                m_cap = String.Empty
                strBuilder = New System.Text.StringBuilder
            End Sub

            Public Sub AddEmptyRow()
                AddEmptyTableRow()
            End Sub

            Public Sub AddEmptyTableRow()
                strBuilder.Append("<TR><TD></TD></TR>")
            End Sub

            Public Sub AddDataRow(ByVal columnsText() As String, ByVal columnsWidths() As Integer)
                AddRow(columnsText, columnsWidths, NormalTextSize, False)
            End Sub

            Public Sub AddNormalRow(ByVal columnsText() As String, ByVal columnsWidths() As Integer, ByVal textSize As Integer)
                AddRow(columnsText, columnsWidths, textSize, False)
            End Sub
            ''' <summary>
            ''' Writes one cell per entry of columnsText, each given the width at the same index of
            ''' columnsWidths. columnsWidths therefore needs at least as many entries as
            ''' columnsText, or indexing it throws.
            ''' </summary>
            Public Sub AddRow(ByVal columnsText() As String, ByVal columnsWidths() As Integer, ByVal textSize As Integer, ByVal isBold As Boolean)
                Dim strIsBold As String
                If isBold Then strIsBold = "bold" Else strIsBold = "normal"
                strBuilder.Append("<TR>")
                For i = columnsText.GetLowerBound(0) To columnsText.GetUpperBound(0)

                    If i <= columnsText.GetUpperBound(0) Then
                        strBuilder.Append("<TD align=center width=" & columnsWidths(i).ToString & "%>" & "<font size=" & textSize.ToString & " face=" & FontFace & " style=" &
                           """FONT-WEIGHT:" & strIsBold & """" & ">" & columnsText(i) & "</font></TD>")
                    Else
                        strBuilder.Append("<TD align=center>" & "<font size=" & textSize.ToString & " face=" & FontFace & " style=" &
                  """FONT-WEIGHT:" & strIsBold & """" & ">&nbsp</font></TD>")
                    End If
                Next
                strBuilder.Append("</TR>")
            End Sub

            ''' <summary>
            ''' Written into the table start tag by GetTableStartTemplate when FormattedHTMLText is
            ''' read.
            ''' </summary>
            Public Property BorderSize As Integer = 1
            Public Property CellSpacing As Integer = 0
            Public Property CellPadding As Integer = 0

        End Class


    End Class

End Namespace
