' Presents the radiant-heating and floor-insulation settings of the rooms selected in a room
' dialog as bindable properties, reading and writing the RadiantTab, FloorTab and GeneralTab
' groups of one shared MJRoomDlgPropertyValues. Getters return Nothing, an empty string, a
' placeholder text or CheckState.Indeterminate when the selected rooms disagree on a value, so one
' control can stand for many rooms. Setters write through to those groups and raise
' PropertyChanged for the values derived from them, so bound controls re-read.
' EditPanelConstruction and EditCircuitLayout open modal dialogs, apply the result and announce
' what changed. After a circuit layout edit, LayoutSpacingChanged blanks the spacing-dependent
' outputs until the view is rebuilt.
Imports System.ComponentModel
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.HeatLoss.UI
Imports Belderio.HeatLoss
Imports Belderio.CAD.Application
Imports Belderio.Units
Namespace PropertyControls.BindingWrapperClasses
    Friend Class MJRadiantPropertiesView
        Inherits MJRoomDlgViewBase
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Single source of every value in this view; each property below reads from or writes to
        ''' its RadiantTab, FloorTab or GeneralTab group, so the view holds no copies of its own.
        ''' </summary>
        Private _mjroomDlgPropertyValues As MJRoomDlgPropertyValues
        ''' <summary>
        ''' Raised only by EditPanelConstruction, after a new panel structure is accepted while
        ''' exactly one design spacing is in use, so a listener gets the spacing that stays in force
        ''' together with the input template for the document's unit system.
        ''' </summary>
        Public Event PanelChanged(e As SpacingChangedEventArgs)

        ''' <summary>
        ''' Starts with both spacing flags cleared, so spacing-dependent outputs such as
        ''' TempWaterReq and ActualSpacing are shown until a layout edit sets LayoutSpacingChanged.
        ''' </summary>
        Public Sub New(propertyValues As MJRoomDlgPropertyValues)
            _mjroomDlgPropertyValues = propertyValues
            QDSpacingChanged = False
            LayoutSpacingChanged = False
        End Sub

        ''' <summary>
        ''' Passes the refresh request on to the radiant group, which owns the stored values.
        ''' </summary>
        Public Overrides Sub DoUpdate()
            _mjroomDlgPropertyValues.RadiantTab.DoUpdate()
        End Sub

        ''' <summary>
        ''' While this flag or LayoutSpacingChanged is True, TempWaterReq, ActualSpacing,
        ''' TotalActualPanelOutput and TotalActualPanelOutputUnit return Nothing rather than figures
        ''' worked out from the old spacing.
        ''' </summary>
        Public Property QDSpacingChanged As Boolean
        ''' <summary>
        ''' Set to True by EditCircuitLayout after an accepted layout change; the constructor is the
        ''' only place in this class that clears it.
        ''' </summary>
        Public Property LayoutSpacingChanged As Boolean
        ''' <summary>
        ''' Opens the panel construction dialog for the selection, stores the chosen structure and
        ''' keeps the design spacing valid for that structure's attachment method.
        ''' </summary>
        Public Sub EditPanelConstruction(owner As IWin32Window)
            ' A panel structure depends on the floor construction, so the dialog is refused when
            ' the selected rooms have different floor structure types.
            If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                MsgBox("This setting is not available when rooms with different construction settings are selected", MsgBoxStyle.OkOnly, "Panel Construction")
            Else
                Dim dialogController As PanelConstructionDialogController = New PanelConstructionDialogController()

                ' With mixed spacings the dialog gets Nothing as the current spacing rather than
                ' the value of any one room.
                dialogController.CurrentSpacing = If(Not Me._mjroomDlgPropertyValues.RadiantTab.DesignSpacing.HasMultipleValues, Me._mjroomDlgPropertyValues.RadiantTab.DesignSpacing.Value, Nothing)
                ' The document is taken from the first selected entity, so at least one entity
                ' must be in the selection; the dialog also gets the current structure and the
                ' single floor type checked above.
                If dialogController.ShowDialog(owner, Me._mjroomDlgPropertyValues.Entities.Item(0).Document, Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.Value, Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.Value, PanelConstructionDialog.PanelDialogCoolingMode.Standard) = System.Windows.Forms.DialogResult.OK Then
                    Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.Value = dialogController.SelectedPanelStructure
                    ' The spacing is checked and announced only when a structure was chosen and
                    ' all selected rooms share one non-null design spacing.
                    If dialogController.SelectedPanelStructure IsNot Nothing And Not Me._mjroomDlgPropertyValues.RadiantTab.DesignSpacing.HasMultipleValues And Me._mjroomDlgPropertyValues.RadiantTab.DesignSpacing.Value IsNot Nothing Then
                        Dim attachmentMethod As AttachmentMethod = LoopCAD.LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(dialogController.SelectedPanelStructure.AttachmentMethod)
                        ' Example: if the rooms use a spacing that the new attachment method
                        ' rejects, the spacing is replaced by the structure's DefaultSpacing, and
                        ' that replacement is what PanelChanged reports below.
                        If Not attachmentMethod.IsSpacingValid(Me._mjroomDlgPropertyValues.RadiantTab.DesignSpacing.Value) Then
                            Me._mjroomDlgPropertyValues.RadiantTab.DesignSpacing.Value = dialogController.SelectedPanelStructure.DefaultSpacing
                        End If
                        Dim imeasureInputTemplate As IMeasureInputTemplate
                        ' The input template follows the current document's design unit system:
                        ' IMP selects the imperial template, any other system the SI one.
                        If (App.AW.CurrentDocument.DesignUnits.UnitSystem = UnitSystem.IMP) Then
                            imeasureInputTemplate = attachmentMethod.IMPSpacingInputTemplate
                        Else
                            imeasureInputTemplate = attachmentMethod.SISpacingInputTemplate
                        End If
                        RaiseEvent PanelChanged(New SpacingChangedEventArgs(Me._mjroomDlgPropertyValues.RadiantTab.DesignSpacing.Value, imeasureInputTemplate))
                    End If
                    ' Called for every accepted dialog, even when the spacing block above was
                    ' skipped, because outputs and names depend on the structure itself.
                    OnPanelChanged()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Changes no data; it only tells bound controls to re-read the outputs, temperatures,
        ''' insulation fields and structure name that depend on panel construction, spacing or
        ''' supplemental heat. The strings must match property names exactly or the notification has
        ''' no effect.
        ''' </summary>
        Public Sub OnPanelChanged()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalActualPanelOutputUnit"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalRequiredPanelOutputUnit"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalBacklossesUnit"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalSupplementalHeat"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalActualPanelOutput"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalRequiredPanelOutput"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalBacklosses"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("RecoveredPanelLosses"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("RecoveredPanelLossesUnit"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PanelStructureName"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PanelStructureWaterMark"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("InsulationFloorPanel"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsInsulationFloorPanelVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsInsulationFloorPanelEnabled"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TempWaterReq"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TempSurfaceActual"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TempSurfaceMax"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TempSurfaceReq"))
        End Sub


        ''' <summary>
        ''' Text of the chosen panel structure, or an empty string when none can be shown.
        ''' </summary>
        Public ReadOnly Property PanelStructureName As String
            Get
                If Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty IsNot Nothing Then
                    ' The name is shown only when there is one structure, the floor type is
                    ' unchanged in this dialog and the heating type is Radiant.
                    If Not Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.HasMultipleValues And Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.IsValueChanged And Me._mjroomDlgPropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.[Radiant] Then
                        Return Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.Value.Name
                    Else
                        Return String.Empty
                    End If
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property PanelStructureWaterMark As String
            Get
                ' The watermark is used only when no name is shown; whenever PanelStructureName
                ' has text this returns an empty string so both are never shown together.
                If PanelStructureName = String.Empty Then
                    If Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty IsNot Nothing Then
                        ' Rooms with different structures show "multiple"; every other case
                        ' without a shown name, including a changed floor type or a non-radiant
                        ' heating type, shows "n/a".
                        If Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.HasMultipleValues Then
                            Return "multiple"
                        ElseIf Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.IsValueChanged Or Me._mjroomDlgPropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.[Radiant] Then
                            Return "n/a"
                        Else
                            Return "n/a"
                        End If
                    Else
                        Return "n/a"
                    End If
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' True exactly when all rooms share one floor structure type, that type is unchanged in
        ''' this dialog and the panel structure group exists; the heating type does not change the
        ''' result.
        ''' </summary>
        Public ReadOnly Property IsPanelTypeEnabled As Boolean
            Get
                If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.IsValueChanged Then
                        If Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty IsNot Nothing Then
                            If Not Me._mjroomDlgPropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then
                                Return True
                            Else
                                Return True
                            End If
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
        ''' Hidden only when all selected rooms share a heating type other than Radiant; mixed
        ''' heating types keep the panel type visible.
        ''' </summary>
        Public ReadOnly Property IsPanelTypeVisible As Boolean
            Get
                If Not Me._mjroomDlgPropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then
                    If Me._mjroomDlgPropertyValues.GeneralTab.HeatingTypeProperty.Value = HeatingType.Radiant Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            End Get
        End Property


        ''' <summary>
        ''' R-value of the insulation under a suspended-floor panel; Nothing when floor types are
        ''' mixed, the structure group or the insulation value is missing, or the panel structure
        ''' was changed in this dialog.
        ''' </summary>
        Public Property InsulationFloorPanel As Measure(Of UnitRValue)
            Get

                If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    Return Nothing
                Else
                    If Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty IsNot Nothing Then
                        If Not Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.IsValueChanged Then
                            If Me._mjroomDlgPropertyValues.RadiantTab.SuspendedFloorInsulation IsNot Nothing Then
                                Return Me._mjroomDlgPropertyValues.RadiantTab.SuspendedFloorInsulation.Value
                            Else
                                Return Nothing
                            End If
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                End If
            End Get
            Set(value As Measure(Of UnitRValue))
                ' The setter does not look at whether the panel structure was changed; it writes
                ' whenever the floor type is single and the insulation value exists.
                If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    If Me._mjroomDlgPropertyValues.RadiantTab.SuspendedFloorInsulation IsNot Nothing Then
                        Me._mjroomDlgPropertyValues.RadiantTab.SuspendedFloorInsulation.Value = value
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Enabled only when visible and the suspended-floor insulation value exists to be edited.
        ''' </summary>
        Public ReadOnly Property IsInsulationFloorPanelEnabled As Boolean
            Get
                If Not Me.IsInsulationFloorPanelVisible Then
                    Return False
                Else
                    If Me._mjroomDlgPropertyValues.RadiantTab.SuspendedFloorInsulation IsNot Nothing Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End Get
        End Property

        ''' <summary>
        ''' Visible only for one shared Radiant heating type on one shared SuspendedFloor structure,
        ''' and only when the radiant group also reports the insulation as visible.
        ''' </summary>
        Public ReadOnly Property IsInsulationFloorPanelVisible As Boolean
            Get
                If Not Me._mjroomDlgPropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then
                    If Me._mjroomDlgPropertyValues.GeneralTab.HeatingTypeProperty.Value = HeatingType.Radiant Then

                        If Not Me.AreSuspendedFieldsVisible Then
                            Return False
                        Else
                            Return If(Me._mjroomDlgPropertyValues.RadiantTab.IsSuspendedFloorInsulationVisible, True, False)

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
        ''' True only when every selected room has the SuspendedFloor structure type; mixed types
        ''' give False.
        ''' </summary>
        Private ReadOnly Property AreSuspendedFieldsVisible As Boolean
            Get
                If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    Return Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.SuspendedFloor
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Plain pass-through to the floor covering of the floor group, with no mixed-value
        ''' handling here.
        ''' </summary>
        Public Property FloorCoveringRV As BuildingConstruction
            Get
                Return Me._mjroomDlgPropertyValues.FloorTab.FloorCoveringProperty.Value
            End Get
            Set(value As BuildingConstruction)
                Me._mjroomDlgPropertyValues.FloorTab.FloorCoveringProperty.Value = value
            End Set
        End Property

        Public Property DesignSpacing As Measure(Of UnitLength)
            Get
                Return Me._mjroomDlgPropertyValues.RadiantTab.DesignSpacing.Value
            End Get
            Set(value As Measure(Of UnitLength))
                ' Panel output and water temperature depend on the spacing, so the derived values
                ' are announced again after each write.
                Me._mjroomDlgPropertyValues.RadiantTab.DesignSpacing.Value = value
                OnPanelChanged()
            End Set
        End Property

        ''' <summary>
        ''' Required water temperature; Nothing when panel constructions differ or either spacing
        ''' flag is set, because the stored figure then belongs to an older spacing.
        ''' </summary>
        Public Property TempWaterReq As Measure(Of UnitTemperature)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction() And Not Me.QDSpacingChanged And Not Me.LayoutSpacingChanged Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.TempWaterReq.Value
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Measure(Of UnitTemperature))
                Me._mjroomDlgPropertyValues.RadiantTab.TempWaterReq.Value = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike TempWaterReq, this value is hidden only for mixed panel constructions; the
        ''' spacing flags do not affect it.
        ''' </summary>
        Public Property TempSurfaceReq As Measure(Of UnitTemperature)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.TempSurfaceReq.Value
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Measure(Of UnitTemperature))
                Me._mjroomDlgPropertyValues.RadiantTab.TempSurfaceReq.Value = value
            End Set
        End Property

        ''' <summary>
        ''' Shown only for a single room that already has a heated panel area, because the actual
        ''' surface temperature comes from an existing layout.
        ''' </summary>
        Public Property TempSurfaceActual As Measure(Of UnitTemperature)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction Then
                    If Me._mjroomDlgPropertyValues.Entities.Count = 1 Then
                        ' The cast requires the sole entity to be a Room; any other entity type
                        ' makes CType throw InvalidCastException.
                        Dim room As Room = CType(Me._mjroomDlgPropertyValues.Entities(0), Room)
                        ' Panels under 0.1 square feet of heated area count as having no layout;
                        ' for example 0.05 square feet gives Nothing, 12 square feet gives the
                        ' stored temperature.
                        If room.FloorRadiantPanel.ActualHeatedArea > 0.1 * UnitArea.Feet2 Then
                            Return Me._mjroomDlgPropertyValues.RadiantTab.TempSurfaceActual.Value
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
            Set(value As Measure(Of UnitTemperature))
                Me._mjroomDlgPropertyValues.RadiantTab.TempSurfaceActual.Value = value
            End Set
        End Property

        ''' <summary>
        ''' Same single-room and 0.1 square feet test as TempSurfaceActual, but without the panel
        ''' construction check, so the field can be visible while its value is Nothing.
        ''' </summary>
        Public ReadOnly Property IsTempSurfaceActualVisible As Boolean
            Get
                If Me._mjroomDlgPropertyValues.Entities.Count = 1 Then
                    Dim room As Room = CType(Me._mjroomDlgPropertyValues.Entities(0), Room)
                    If room.FloorRadiantPanel.ActualHeatedArea > 0.1 * UnitArea.Feet2 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End Get
        End Property

        Public Property TempSurfaceMax As Measure(Of UnitTemperature)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.TempSurfaceMax.Value
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Measure(Of UnitTemperature))
                Me._mjroomDlgPropertyValues.RadiantTab.TempSurfaceMax.Value = value
                ' A new maximum surface temperature can change outputs and supplemental heat, so
                ' dependent values are announced again.
                OnPanelChanged()
            End Set
        End Property
        ''' <summary>
        ''' Crawl space R-value below a suspended floor, read from the floor group; Nothing when
        ''' that group value is absent.
        ''' </summary>
        Public Property CrawlSpaceInsulation As Measure(Of UnitRValue)
            Get
                If Me._mjroomDlgPropertyValues.FloorTab.CrawlSpaceInsulationSuspendedProperty IsNot Nothing Then
                    Return Me._mjroomDlgPropertyValues.FloorTab.CrawlSpaceInsulationSuspendedProperty.Value
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Measure(Of UnitRValue))
                If Me._mjroomDlgPropertyValues.FloorTab.CrawlSpaceInsulationSuspendedProperty IsNot Nothing Then
                    Me._mjroomDlgPropertyValues.FloorTab.CrawlSpaceInsulationSuspendedProperty.Value = value
                End If
                ' Notifications are raised even when the value is absent and nothing was written.
                OnPanelChanged()
            End Set
        End Property

        ''' <summary>
        ''' Needs one unchanged floor type. Then mixed panel structures or mixed heating types make
        ''' it visible; otherwise it shows only for Radiant heating with a structure that has a
        ''' primary insulation layer.
        ''' </summary>
        Public ReadOnly Property IsCrawlSpaceInsulationFloorVisible As Boolean
            Get
                If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.IsValueChanged Then
                        If Not Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.HasMultipleValues And Not Me._mjroomDlgPropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then
                            If Me._mjroomDlgPropertyValues.GeneralTab.HeatingTypeProperty.Value = HeatingType.Radiant Then
                                ' The primary insulation layer decides visibility; a structure
                                ' without one hides the field.
                                Dim prim As InsulationLayer = Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.Value.PrimaryInsulationLayer
                                If Not prim Is Nothing Then
                                    If Not Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.IsValueChanged Then
                                        Return True
                                    Else
                                        Return True
                                    End If
                                Else
                                    Return False
                                End If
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
                    Return False
                End If
            End Get
        End Property
        ''' <summary>
        ''' Slab insulation R-value from the floor group, following the same null handling as
        ''' CrawlSpaceInsulation; the setter always announces dependent values.
        ''' </summary>
        Public Property InsulationSlab As Measure(Of UnitRValue)
            Get
                If Me._mjroomDlgPropertyValues.FloorTab.InsulationSlabProperty IsNot Nothing Then
                    Return Me._mjroomDlgPropertyValues.FloorTab.InsulationSlabProperty.Value
                Else
                    Return Nothing
                End If

            End Get
            Set(value As Measure(Of UnitRValue))
                If Me._mjroomDlgPropertyValues.FloorTab.InsulationSlabProperty IsNot Nothing Then
                    Me._mjroomDlgPropertyValues.FloorTab.InsulationSlabProperty.Value = value
                End If
                OnPanelChanged()
            End Set
        End Property


        ''' <summary>
        ''' Visible whenever every room uses the Slab type, whether that type is stored or was just
        ''' chosen in this dialog.
        ''' </summary>
        Public ReadOnly Property IsInsulationSlabVisible As Boolean
            Get
                If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.Slab Then
                        If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.IsValueChanged Then
                            Return True
                        Else
                            Return True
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
        ''' Same as visibility, except a Slab type newly chosen in this dialog shows the field
        ''' disabled; only an unchanged Slab type can be edited.
        ''' </summary>
        Public ReadOnly Property IsInsulationSlabEnabled As Boolean
            Get
                If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.Slab Then
                        If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.IsValueChanged Then
                            Return False
                        Else
                            Return True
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
        ''' Insulation under a slab panel, with the same Nothing cases as InsulationFloorPanel:
        ''' mixed floor types, missing groups, or a structure changed in this dialog.
        ''' </summary>
        Public Property InsulationSlabPanel As Measure(Of UnitRValue)
            Get

                If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    Return Nothing
                Else
                    If Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty IsNot Nothing Then
                        If Not Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.IsValueChanged Then
                            If Me._mjroomDlgPropertyValues.RadiantTab.InsulationSlabPanelProperty IsNot Nothing Then
                                Return Me._mjroomDlgPropertyValues.RadiantTab.InsulationSlabPanelProperty.Value
                            Else
                                Return Nothing
                            End If
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                End If
            End Get
            Set(value As Measure(Of UnitRValue))
                If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    If Me._mjroomDlgPropertyValues.RadiantTab.InsulationSlabPanelProperty IsNot Nothing Then
                        Me._mjroomDlgPropertyValues.RadiantTab.InsulationSlabPanelProperty.Value = value
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns False in every case, which makes IsInsulationSlabPanelEnabled False as well.
        ''' </summary>
        Public ReadOnly Property IsInsulationSlabPanelVisible As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property IsInsulationSlabPanelEnabled As Boolean
            Get
                If Not Me.IsInsulationSlabPanelVisible Then
                    Return False
                Else
                    If Me._mjroomDlgPropertyValues.RadiantTab.InsulationSlabPanelProperty IsNot Nothing Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End Get
        End Property

        ''' <summary>
        ''' Basement slab R-value from the floor group; Nothing when absent, and the setter
        ''' announces dependent values even when nothing was written.
        ''' </summary>
        Public Property InsulationBasement As Measure(Of UnitRValue)
            Get
                If Me._mjroomDlgPropertyValues.FloorTab.InsulationBasementProperty IsNot Nothing Then
                    Return Me._mjroomDlgPropertyValues.FloorTab.InsulationBasementProperty.Value
                Else
                    Return Nothing
                End If

            End Get
            Set(value As Measure(Of UnitRValue))
                If Me._mjroomDlgPropertyValues.FloorTab.InsulationBasementProperty IsNot Nothing Then
                    Me._mjroomDlgPropertyValues.FloorTab.InsulationBasementProperty.Value = value
                End If
                OnPanelChanged()
            End Set
        End Property

        ''' <summary>
        ''' Visible whenever all rooms use BasementSlab, changed or not; IsInsulationBasementEnabled
        ''' below additionally needs the type unchanged.
        ''' </summary>
        Public ReadOnly Property IsInsulationBasementVisible As Boolean
            Get
                If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.BasementSlab Then
                        If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.IsValueChanged Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End Get
        End Property

        Public ReadOnly Property IsInsulationBasementEnabled As Boolean
            Get
                If Not Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues Then
                    If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.BasementSlab Then

                        If Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.IsValueChanged Then
                            Return False
                        Else
                            Return True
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
        ''' Needs suspended-floor fields to be visible and one shared space-below value. Since
        ''' AreSuspendedFieldsVisible already guarantees the SuspendedFloor type, the result comes
        ''' from ShouldShowBelowSuspended.
        ''' </summary>
        Public ReadOnly Property IsIncludeBackLossVisible As Boolean
            Get
                If Me.AreSuspendedFieldsVisible Then
                    If Me._mjroomDlgPropertyValues.FloorTab.SpaceBelowSuspendedProperty IsNot Nothing Then
                        If Not Me._mjroomDlgPropertyValues.FloorTab.SpaceBelowSuspendedProperty.HasMultipleValues Then
                            Select Case Me._mjroomDlgPropertyValues.FloorTab.FloorplanStructureType.Value
                                Case FloorplanStructureType.SuspendedFloor
                                    Return Me._mjroomDlgPropertyValues.ShouldShowBelowSuspended()
                                Case Else
                                    Return False
                            End Select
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
        ''' Three-state view of the include-backlosses flag: Indeterminate when rooms differ.
        ''' </summary>
        Public Property IncludeBacklossesCheckState As CheckState
            Get
                If Me._mjroomDlgPropertyValues.RadiantTab.IncludeBacklosses.HasMultipleValues Then
                    Return CheckState.Indeterminate
                Else
                    If Me._mjroomDlgPropertyValues.RadiantTab.IncludeBacklosses.Value Then
                        Return CheckState.Checked
                    Else
                        Return CheckState.Unchecked
                    End If
                End If
            End Get
            Set(value As CheckState)
                ' Only Checked stores True; both Unchecked and Indeterminate store False, so
                ' choosing Indeterminate clears the flag for every room.
                Me._mjroomDlgPropertyValues.RadiantTab.IncludeBacklosses.Value = (value = CheckState.Checked)
            End Set
        End Property
        ''' <summary>
        ''' Backloss total in power units; Nothing when backloss settings or panel constructions
        ''' differ between rooms.
        ''' </summary>
        Public ReadOnly Property TotalBacklosses As Measure(Of UnitPower)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_Backloss And Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.Backlosses
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Backloss per unit area, with the same mixed-value rule as TotalBacklosses.
        ''' </summary>
        Public ReadOnly Property TotalBacklossesUnit As Measure(Of UnitPowerFlux)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_Backloss And Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.BacklossesUnit
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Recovered panel losses, hidden under the same two mixed-value checks as the backloss
        ''' figures.
        ''' </summary>
        Public ReadOnly Property RecoveredPanelLosses As Measure(Of UnitPower)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction And Not Me._mjroomDlgPropertyValues.HasMultipleValues_Backloss Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.RecoveredPanelLosses
                End If

                Return Nothing
            End Get
        End Property

        Public ReadOnly Property RecoveredPanelLossesUnit As Measure(Of UnitPowerFlux)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction And Not Me._mjroomDlgPropertyValues.HasMultipleValues_Backloss Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.RecoveredPanelLossesUnit
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Depends only on the wall heating/cooling type being shared; panel construction is not
        ''' checked here.
        ''' </summary>
        Public ReadOnly Property BelowGradeWallLoss As Measure(Of UnitPower)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_WallHeatingCoolingType Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.BelowGradeWallLoss
                End If

                Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' Hidden only when wall heating/cooling types differ, like BelowGradeWallLoss.
        ''' </summary>
        Public ReadOnly Property TotalSupplementalHeat As Measure(Of UnitPower)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_WallHeatingCoolingType Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.TotalSupplementalHeat
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Returned with no mixed-value check; the radiant group provides one combined area.
        ''' </summary>
        Public ReadOnly Property TotalInteriorArea As Measure(Of UnitArea)
            Get
                Return Me._mjroomDlgPropertyValues.RadiantTab.TotalInteriorArea
            End Get
        End Property

        ''' <summary>
        ''' Required panel output is the design load; Nothing when the radiant group reports it
        ''' unavailable or the panel constructions differ.
        ''' </summary>
        Public ReadOnly Property TotalRequiredPanelOutput As Measure(Of UnitPower)
            Get
                If Me._mjroomDlgPropertyValues.RadiantTab.IsRequiredPanelOutputAvailable Then
                    If Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction Then
                        Return Me._mjroomDlgPropertyValues.RadiantTab.DesignLoad
                    End If

                    Return Nothing
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Per-area form of TotalRequiredPanelOutput with the same two conditions.
        ''' </summary>
        Public ReadOnly Property TotalRequiredPanelOutputUnit As Measure(Of UnitPowerFlux)
            Get
                If Me._mjroomDlgPropertyValues.RadiantTab.IsRequiredPanelOutputAvailable Then
                    If Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction Then
                        Return Me._mjroomDlgPropertyValues.RadiantTab.DesignLoadUnit
                    End If

                    Return Nothing
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Per-area actual output; blanked for mixed constructions and after any spacing change, as
        ''' with TempWaterReq.
        ''' </summary>
        Public ReadOnly Property TotalActualPanelOutputUnit As Measure(Of UnitPowerFlux)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction And Not Me.QDSpacingChanged And Not Me.LayoutSpacingChanged Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.PanelOutputUnit
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Actual output in power units, under the same three conditions as
        ''' TotalActualPanelOutputUnit.
        ''' </summary>
        Public ReadOnly Property TotalActualPanelOutput As Measure(Of UnitPower)
            Get
                If Not Me._mjroomDlgPropertyValues.HasMultipleValues_PanelConstraction And Not Me.QDSpacingChanged And Not Me.LayoutSpacingChanged Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.PanelOutput
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Design spacing is editable only outside quick design and only when every selected room
        ''' has a radiant panel with no tubing areas. Example: three rooms where the second has one
        ''' tubing area gives False; an empty selection gives True because the loop never runs.
        ''' </summary>
        Public ReadOnly Property IsDesignSpacingVisible As Boolean
            Get
                If Not App.AW.CurrentDocument.RadiantQuickDesign Then
                    ' Each entity is cast to Room by the loop, so a non-Room entity throws here.
                    For Each entity As Room In Me._mjroomDlgPropertyValues.Entities
                        If entity.RadiantPanel Is Nothing Then
                            Return False
                        ElseIf entity.RadiantPanel.TubingAreas.Count > 0 Then
                            Return False
                        End If
                    Next

                    Return True
                Else
                    Return False
                End If
            End Get
        End Property
        ''' <summary>
        ''' Spacing of the current layout; Nothing once either spacing flag is set, since the stored
        ''' value then no longer matches the layout.
        ''' </summary>
        Public Property ActualSpacing As Measure(Of UnitLength)
            Get
                If Not Me.QDSpacingChanged And Not Me.LayoutSpacingChanged Then
                    Return Me._mjroomDlgPropertyValues.RadiantTab.ActualSpacing.Value
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Measure(Of UnitLength))
                Me._mjroomDlgPropertyValues.RadiantTab.ActualSpacing.Value = value
            End Set
        End Property

        ''' <summary>
        ''' Input template for the first room's attachment method, chosen by the workspace unit
        ''' settings; the first entity must be a Room with a floor radiant panel and structure.
        ''' </summary>
        Public ReadOnly Property SpacingInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Dim room As Room = CType(Me._mjroomDlgPropertyValues.Entities(0), Room)
                Dim attachmentMethod As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(room.FloorRadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)
                If (App.ApplicationWorkspace.UnitSettings.UnitSystem = UnitSystem.IMP) Then
                    Return attachmentMethod.IMPSpacingInputTemplate
                Else
                    Return attachmentMethod.SISpacingInputTemplate
                End If
            End Get
        End Property

        Public Property SupplementalHeat As Measure(Of UnitPower)
            Get
                Return Me._mjroomDlgPropertyValues.RadiantTab.SupplementalHeat.Value
            End Get
            Set(value As Measure(Of UnitPower))
                Me._mjroomDlgPropertyValues.RadiantTab.SupplementalHeat.Value = value
                ' Supplemental heat feeds the output and temperature figures, so they are
                ' announced again.
                OnPanelChanged()
            End Set
        End Property
        ''' <summary>
        ''' Editable only when automatic supplemental heat is definitely off; Checked or
        ''' Indeterminate (mixed or missing) disables it.
        ''' </summary>
        Public ReadOnly Property IsSupplementalHeatEnabled As Boolean
            Get
                Return Me.IsAutoSupplemental = CheckState.Unchecked
            End Get
        End Property


        ''' <summary>
        ''' Returns True for every selection size.
        ''' </summary>
        Public ReadOnly Property IsSupplementalHeatVisible As Boolean
            Get
                If Me._mjroomDlgPropertyValues.Entities.Count = 1 Then

                    Return True

                Else
                    Return True
                End If
            End Get
        End Property

        ''' <summary>
        ''' Three-state view of automatic supplemental heat: Indeterminate when rooms differ or the
        ''' value is absent.
        ''' </summary>
        Public Property IsAutoSupplemental As CheckState
            Get
                If Me._mjroomDlgPropertyValues.RadiantTab.IsAutoSupplemental IsNot Nothing Then
                    If Me._mjroomDlgPropertyValues.RadiantTab.IsAutoSupplemental.HasMultipleValues Then
                        Return CheckState.Indeterminate
                    Else
                        If Me._mjroomDlgPropertyValues.RadiantTab.IsAutoSupplemental.Value Then
                            Return CheckState.Checked
                        Else
                            Return CheckState.Unchecked
                        End If
                    End If
                Else
                    Return CheckState.Indeterminate
                End If
            End Get
            Set(value As CheckState)
                ' Indeterminate writes nothing, so the stored value stays as it was.
                Select Case value
                    Case CheckState.Unchecked
                        Me._mjroomDlgPropertyValues.RadiantTab.IsAutoSupplemental.Value = False
                    Case CheckState.Checked
                        Me._mjroomDlgPropertyValues.RadiantTab.IsAutoSupplemental.Value = True
                    Case CheckState.Indeterminate
                        'do nothing
                End Select
                ' The stored value after the write picks the notification: when on,
                ' AutoSupplementalHeatSet; when off, the manual field and its enabled state are
                ' refreshed.
                If Me._mjroomDlgPropertyValues.RadiantTab.IsAutoSupplemental.Value Then
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AutoSupplementalHeatSet"))
                Else
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SupplementalHeat"))
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsSupplementalHeatEnabled"))
                End If

            End Set
        End Property
        ''' <summary>
        ''' The automatic supplemental heat check box is enabled in every case.
        ''' </summary>
        Public ReadOnly Property IsEnabledIsAutoSupplementalCheck As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Automatic backloss is offered only in the Professional edition; every other edition gets
        ''' a disabled check box.
        ''' </summary>
        Public ReadOnly Property IsEnabledIsAutoBacklossCheck As Boolean
            Get
                If LoopCADAddOnBase.Instance.Edition = LoopCADEditions.Professional Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' The percent can be typed only when all rooms share the backloss mode and that mode is
        ''' Manual.
        ''' </summary>
        Public ReadOnly Property IsBackLossPercentEnabled As Boolean
            Get
                If Me._mjroomDlgPropertyValues.RadiantTab.BackLossMode.HasMultipleValues Then
                    Return False
                Else
                    If Me.IsAutoBackLoss <> CheckState.Unchecked Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            End Get
        End Property

        ''' <summary>
        ''' Checked means Calculated and Unchecked means Manual; mixed modes give Indeterminate.
        ''' </summary>
        Public Property IsAutoBackLoss As CheckState
            Get

                If Me._mjroomDlgPropertyValues.RadiantTab.BackLossMode.HasMultipleValues Then
                    Return CheckState.Indeterminate
                Else
                    If Me._mjroomDlgPropertyValues.RadiantTab.BackLossMode.Value = BackLossMode.Calculated Then
                        Return CheckState.Checked

                    Else
                        Return CheckState.Unchecked

                    End If
                End If
            End Get
            Set(value As CheckState)
                Select Case value
                    Case CheckState.Unchecked
                        Me._mjroomDlgPropertyValues.RadiantTab.BackLossMode.Value = BackLossMode.Manual
                    Case CheckState.Checked
                        Me._mjroomDlgPropertyValues.RadiantTab.BackLossMode.Value = BackLossMode.Calculated
                    Case CheckState.Indeterminate
                        'do nothing
                End Select
                ' Raised after every set, including Indeterminate, so the percent field's enabled
                ' state and its list of choices are rebuilt.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsBackLossPercentEnabled"))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BackLossItemList"))

            End Set
        End Property

        ''' <summary>
        ''' Raw pass-through of the backloss mode without the mixed-value check; callers should look
        ''' at BackLossModeHasMultipleValues first.
        ''' </summary>
        Public Property BackLossMode As BackLossMode
            Get
                Return Me._mjroomDlgPropertyValues.RadiantTab.BackLossMode.Value
            End Get
            Set(value As BackLossMode)
                Me._mjroomDlgPropertyValues.RadiantTab.BackLossMode.Value = value
            End Set
        End Property

        Public ReadOnly Property BackLossModeHasMultipleValues As Boolean
            Get
                Return Me._mjroomDlgPropertyValues.RadiantTab.BackLossMode.HasMultipleValues
            End Get
        End Property

        ''' <summary>
        ''' Text for the percent box: Nothing when modes differ, "Multiple" when percents differ,
        ''' otherwise the stored number as text.
        ''' </summary>
        Public Property BackLossPercent As String
            Get

                If Me._mjroomDlgPropertyValues.RadiantTab.BackLossMode.HasMultipleValues Then
                    Return Nothing
                Else
                    ' BackLossPercentHasMultipleValues converts True to -1.0 and False to 0.0, so
                    ' any nonzero value means the rooms have different percents.
                    If Me.BackLossPercentHasMultipleValues <> 0.0# Then
                        Return "Multiple"
                    Else
                        Return Me._mjroomDlgPropertyValues.RadiantTab.BackLossPercent.Value.ToString()
                    End If
                End If
            End Get
            Set(value As String)
                Dim tmp As Double

                ' Parsing uses the current culture; text that does not parse, such as "abc",
                ' leaves the stored percent unchanged, while "12.5" stores 12.5.
                If Double.TryParse(value, tmp) Then
                    Me._mjroomDlgPropertyValues.RadiantTab.BackLossPercent.Value = tmp
                End If
                ' Raised even when parsing failed, so bound controls re-read the unchanged value.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalBacklosses"))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalBacklossesUnit"))

            End Set
        End Property

        Public ReadOnly Property BackLossPercentHasMultipleValues As Double
            Get
                ' CDbl turns the Boolean into -1.0 for True and 0.0 for False.
                Return CDbl(Me._mjroomDlgPropertyValues.RadiantTab.BackLossPercent.HasMultipleValues)
            End Get
        End Property
        ''' <summary>
        ''' Circuit settings need a single room, an edition other than HeatCAD and quick design off.
        ''' With one room outside HeatCAD, exactly one of this and IsQuickDesignVisible is True.
        ''' </summary>
        Public ReadOnly Property IsCircuitSettingsVisible As Boolean
            Get
                If Me._mjroomDlgPropertyValues.Entities.Count > 1 Or
                LoopCAD.LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD Or
                App.AW.CurrentDocument.RadiantQuickDesign Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property
        ''' <summary>
        ''' For a single room outside HeatCAD this simply follows the document's quick design flag.
        ''' </summary>
        Public ReadOnly Property IsQuickDesignVisible As Boolean
            Get
                If Me._mjroomDlgPropertyValues.Entities.Count > 1 Or LoopCAD.LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD Then
                    Return False
                Else
                    Return App.AW.CurrentDocument.RadiantQuickDesign
                End If
            End Get
        End Property

        ''' <summary>
        ''' Disabled when the panel structure was changed in this dialog or differs between rooms.
        ''' </summary>
        Public ReadOnly Property IsCircuitSettingsEnabled As Boolean
            Get
                If Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.IsValueChanged Or Me._mjroomDlgPropertyValues.RadiantTab.PanelStructureProperty.HasMultipleValues Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

        ''' <summary>
        ''' Describes the single room's layout pattern; any exception while building the description
        ''' gives "n/a", as does a selection of more than one room.
        ''' </summary>
        Public ReadOnly Property CircuitLayoutDescription As String
            Get
                If Me._mjroomDlgPropertyValues.Entities.Count = 1 Then
                    Try
                        Return CircuitLayoutFunctions.GetPatternDescription((CType(Me._mjroomDlgPropertyValues.Entities(0), Room).LayoutSettings))
                    Catch
                        Return "n/a"
                    End Try
                Else
                    Return "n/a"
                End If
            End Get
        End Property

        ''' <summary>
        ''' Opens the circuit layout editor for one room and applies accepted settings inside a
        ''' transaction, regenerating circuits when the room already has a circuit entry.
        ''' </summary>
        Public Sub EditCircuitLayout(owner As IWin32Window)
            Dim circuitLayoutSettingsDialog As CircuitLayoutSettingsDialog = New CircuitLayoutSettingsDialog()
            ' The message is shown whenever IsCircuitSettingsVisible is False, which also covers
            ' the HeatCAD edition and quick design.
            If Not Me.IsCircuitSettingsVisible Then
                MsgBox("The 'Circuit Layout Editor' cannot be used when multiple rooms are selected.")
            Else
                Dim room As Room = CType(Me._mjroomDlgPropertyValues.Entities(0), Room)

                If circuitLayoutSettingsDialog.ShowDialog(owner, room.LayoutSettings, room) = Windows.Forms.DialogResult.OK Then
                    Dim deletedCircuits As CircuitsCollection

                    If room.CircuitEntry IsNot Nothing Then

                        App.ApplicationWorkspace.BeginTransaction("Edit Circuit Layout")


                        ' Leaders are disconnected before the new settings are copied in, and the
                        ' returned circuits are handed to GenerateCircuits so regeneration uses
                        ' the new layout.
                        deletedCircuits = room.CircuitEntry.DisconnectLeaders()

                        ' Settings are copied by saving the dialog's state and restoring it into
                        ' the entry's layout settings, rather than by swapping the object.
                        room.CircuitEntry.LayoutSettings.RestoreState(circuitLayoutSettingsDialog.NewSettings.SaveState())

                        LoopCAD.CircuitLayoutFunctions.GenerateCircuits(deletedCircuits, room.CircuitEntry)
                        App.AW.CommitTransaction()
                    Else
                        ' Without a circuit entry only the room's stored settings change; no
                        ' circuits are generated.
                        App.AW.BeginTransaction("Edit Circuit Layout")

                        room.LayoutSettings.RestoreState(circuitLayoutSettingsDialog.NewSettings.SaveState())

                        App.AW.CommitTransaction()
                    End If

                    ' Marks spacing-dependent values as out of date so TempWaterReq, ActualSpacing
                    ' and the actual outputs return Nothing from now on.
                    Me.LayoutSpacingChanged = True
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CircuitLayoutDescription"))
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TempWaterReq"))
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ActualSpacing"))
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalActualPanelOutput"))
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalActualPanelOutputUnit"))
                End If

            End If
        End Sub
        ''' <summary>
        ''' Choices for the backloss percent box; empty when backloss modes differ.
        ''' </summary>
        Public ReadOnly Property BackLossItemList As List(Of String)

            Get
                Dim list As List(Of String) = New List(Of String)()

                If Not Me.BackLossModeHasMultipleValues Then
                    ' "Automatic" leads the list when the mode is Calculated; in Manual mode
                    ' "Multiple" leads it when the rooms have different percents.
                    If Me.IsAutoBackLoss <> CheckState.Unchecked Then
                        list.Add("Automatic")
                    Else

                        If Not Me.BackLossPercentHasMultipleValues = 0.0# Then
                            list.Add("Multiple")
                        End If
                    End If


                    ' The list holds strings, so these integers become their text form; a Manual
                    ' selection with one shared percent gets eight items, "0" through "40".
                    list.Add(0)
                    list.Add(5)
                    list.Add(10)
                    list.Add(15)
                    list.Add(20)
                    list.Add(25)
                    list.Add(30)
                    list.Add(40)

                End If

                Return list
            End Get
        End Property
        ''' <summary>
        ''' Reports changes from the radiant group only.
        ''' </summary>
        Public Overrides Function HasChanged() As Boolean
            Return Me._mjroomDlgPropertyValues.RadiantTab.HasChanged()
        End Function

        ''' <summary>
        ''' The answer comes from the radiant group; this class adds nothing to it.
        ''' </summary>
        Public Overrides Function IsHeatlossInvalidated() As Object
            Return Me._mjroomDlgPropertyValues.RadiantTab.IsHeatlossInvalidated()
        End Function
        ''' <summary>
        ''' Raised with property names as strings; OnPanelChanged and the setters depend on those
        ''' names matching the properties above.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Carries data for PanelChanged: the spacing that stays in force after a panel structure
        ''' change and the input template that matches the document's unit system.
        ''' </summary>
        Public Class SpacingChangedEventArgs
            Inherits EventArgs
            Public Property NewSpacing As Measure(Of UnitLength)
            Public Property NewSpacingTemplate As IMeasureInputTemplate
            Public Sub New(ByVal spacing As Measure(Of UnitLength), ByVal spacingTemplate As IMeasureInputTemplate)
                Me.NewSpacing = spacing
                Me.NewSpacingTemplate = spacingTemplate
            End Sub

        End Class
    End Class
End Namespace
