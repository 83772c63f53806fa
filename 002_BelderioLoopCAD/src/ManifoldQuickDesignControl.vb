' Shows and edits the properties of one or more selected manifolds. Initialize stores the
' selection and RefreshDisplay builds a PropertyValue wrapper for each edited property, binds the
' inputs to them, and fills read-only totals from the nested TotalsView. Edits in the panel change
' only those wrappers and the _ResetDesignDeltaT flag until DoUpdate opens every manifold for
' write and pushes the values back. Design ΔT editing follows the selection's primary design mode,
' heating or cooling, and is hidden when the selected manifolds disagree on that mode. Name and
' supply/return settings are edited only when exactly one manifold is selected.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.Library

''' <summary>
''' Initialize must run before DoUpdate or any event handler, because the PropertyValue wrappers
''' they use are created only in RefreshDisplay.
''' </summary>
Public Class ManifoldQuickDesignControl
    Implements IEntityPropertyControl

#Region "Private Members"

    ''' <summary>
    ''' The selected manifolds. Every PropertyValue below is built over this collection, and item 0
    ''' serves as the representative manifold for reads of single values, so the collection must not
    ''' be empty.
    ''' </summary>
    Private _EntityCollection As EntityCollection

    Private _HeightAboveFloorProp As PropertyValue(Of Units.Measure(Of Units.UnitLength))

    Private _ManifoldSettingsProp As PropertyValue(Of Belderio.Radiant.ManifoldSettings)

    Private _IsMultiZoneProp As PropertyValue(Of Boolean)

    ''' <summary>
    ''' Starts False and is set True at the end of SetFluidTypeCombo. The SelectedIndexChanged
    ''' handler copies the combo's item into _FluidProp only after this is True, so events raised
    ''' while the list first fills write nothing.
    ''' </summary>
    Private _IsComboBoxInit As Boolean = False
    Private _FluidProp As PropertyValue(Of Belderio.Radiant.Fluid)

    Private _HeatingDesignDeltaTProperty As PropertyValue(Of Units.Measure(Of Units.UnitTemperatureDiff))
    ''' <summary>
    ''' Wraps either Heating_HasCustomDesignDeltaT or Cooling_HasCustomDesignDeltaT, depending on
    ''' the design mode read in RefreshDisplay. Its value decides whether the reset link is shown.
    ''' </summary>
    Private _HasCustomDesignDeltaTProperty As PropertyValue(Of Boolean)
    ''' <summary>
    ''' Set by the reset link and cleared again when the user commits a ΔT choice or RefreshDisplay
    ''' runs. When True at DoUpdate, ResetDesignDeltaT is called on each manifold after the ΔT
    ''' values are written.
    ''' </summary>
    Private _ResetDesignDeltaT As Boolean = False

    'Default DeltaT holder
    Private _DefaultHeatingDesignDeltaTProperty As PropertyValue(Of Units.Measure(Of Units.UnitTemperatureDiff))

    'Cooling Properties
    Private _CoolingDesignDeltaTProperty As PropertyValue(Of Units.Measure(Of Units.UnitTemperatureDiff))
    Private _CoolingHasCustomDesignDeltaTProperty As PropertyValue(Of Boolean)
    Private _DefaultCoolingDesignDeltaTProperty As PropertyValue(Of Units.Measure(Of Units.UnitTemperatureDiff))
    Private _CoolingDefaultDeltaTProperty As PropertyValue(Of Units.Measure(Of Units.UnitTemperatureDiff))

    'Defines if Heating or Cooling should be used as Design Mode
    Private _CoolDesignModeProperty As PropertyValue(Of RadiantDesignMode)

#End Region

#Region "Totals View Class"

    ''' <summary>
    ''' Holds the summary values that RefreshDisplay binds to labels. It sums flow, heating load,
    ''' cooling load and circuits, keeps the largest head loss, and joins room names. For example,
    ''' manifolds with 3 and 5 circuits serving "A" and "B, C" give 8 circuits and "A, B, C".
    ''' </summary>
    Private Class TotalsView

        Public Property TotalFlowRate As Units.Measure(Of Units.UnitVolumetricFlowRate) = 0 * Units.UnitVolumetricFlowRate.GallonsUS_Per_Minute

        Public Property MaxHeadLoss As Units.Measure(Of Units.UnitPressure) = 0 * Units.UnitPressure.Psi

        Public Property TotalLoad As Units.Measure(Of Units.UnitPower) = 0 * Units.UnitPower.Btu_per_Hour
        Public Property RCTotalLoad As Units.Measure(Of Units.UnitPower) = 0 * Units.UnitPower.Btu_per_Hour

        Public Property TotalCircuits As Integer = 0

        Public Property RoomsServed As String = String.Empty

        ''' <summary>
        ''' In a drawing-only document only circuits and rooms are gathered, so flow, loads and head
        ''' loss keep their zero defaults.
        ''' </summary>
        Public Sub New(entityCollection As EntityCollection)
            Dim manifold As Manifold = CType(entityCollection.Item(0), Manifold)

            If entityCollection.Count > 0 Then

                If Not manifold.Document.DesignSettings.DrawingOnly Then
                    ' Starting from the first manifold's value and then keeping the larger one in
                    ' the loop gives a maximum, not a sum: head losses of 2 psi and 3.5 psi give
                    ' 3.5 psi.
                    MaxHeadLoss = manifold.MaxHeadloss

                    For Each man As Manifold In entityCollection

                        If man.MaxHeadloss > MaxHeadLoss Then MaxHeadLoss = man.MaxHeadloss
                        TotalFlowRate += man.FlowRate
                        TotalLoad += man.Heating_TotalLoad
                        RCTotalLoad += man.Cooling_TotalLoad
                        TotalCircuits += man.NumberOfCircuits
                        ' The separator is added only once a name is already present, so the
                        ' joined list has no leading comma.
                        If RoomsServed <> String.Empty Then RoomsServed += ", "
                        RoomsServed += man.RoomsServed.Names
                    Next
                Else

                    For Each man As Manifold In entityCollection
                        TotalCircuits += man.NumberOfCircuits
                        If RoomsServed <> String.Empty Then RoomsServed += ", "
                        RoomsServed += man.RoomsServed.Names
                    Next
                End If
            End If
        End Sub

    End Class

#End Region

#Region "IEntityPropertyControl Members"

    Private ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return "Manifold Properties"
        End Get
    End Property

    ''' <summary>
    ''' Every manifold is opened for write before any property write or command below changes it.
    ''' </summary>
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate

        For Each manifold As Manifold In _EntityCollection
            manifold.OpenForWrite()
        Next

        _HeightAboveFloorProp.UpdateObjects()
        _ManifoldSettingsProp.UpdateObjects()

        _HeatingDesignDeltaTProperty.UpdateObjects()
        _CoolingDesignDeltaTProperty.UpdateObjects()

        ' A fluid change is applied through ChangeManifoldFluidCommand using the combo's current
        ' item, rather than through a write of the wrapper.
        If _FluidProp.IsValueChanged Then
            Dim command As New ChangeManifoldFluidCommand(_EntityCollection, FluidTypeComboBox.SelectedItem)
            command.Execute()
        End If

        'If we have set ResetDesignDeltaT, remove the custom values
        If _ResetDesignDeltaT Then
            For Each man As Manifold In _EntityCollection
                man.ResetDesignDeltaT()
            Next
        End If

        'Only do supply/return and name changes on a single selection.
        'This is because the Supply/Return settings can have more message box interaction that requires the selected manifold.
        If _EntityCollection.Count = 1 Then
            Dim manifold = CType(_EntityCollection(0), Manifold)
            manifold.Name = ManifoldNameTextBoxX.Text

            'Supply/Return
            If LoopCADAddOnBase.Instance().IsSupplyReturnEnabled Then

                ' The child control's edited state is copied into the manifold's own
                ' SupplyReturnInfo through a SaveState and RestoreState round trip.
                manifold.SupplyReturnInfo.RestoreState(SupplyReturnSelectionControl1.SupplyReturnInfo.SaveState())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wraps the single entity in a collection so that both overloads share one path through
    ''' RefreshDisplay.
    ''' </summary>
    Public Sub Initialize(entity As CADEntity) Implements IEntityPropertyControl.Initialize

        Dim entities As New EntityCollection
        entities.Add(entity)

        Initialize(entities)

    End Sub

    Public Sub Initialize(entities As EntityCollection) Implements IEntityPropertyControl.Initialize

        ' Only the reference is kept. Every wrapper built from it is recreated on each
        ' RefreshDisplay.
        _EntityCollection = entities

        RefreshDisplay()

    End Sub

    ''' <summary>
    ''' Rebuilds every wrapper and binding from the current selection and drops any pending ΔT
    ''' reset, so edits not yet applied by DoUpdate are discarded.
    ''' </summary>
    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay

        MultipleManifoldsNoteAutoSizeHeightLabelX.Text = "Note:  Multiple manifolds have been selected and the summary values above are for the combined manifolds."
        _ResetDesignDeltaT = False

        ' Read first because the design mode decides which ΔT wrapper is bound, which HasCustom
        ' flag is read and which default value the reset link uses.
        _CoolDesignModeProperty = New PropertyValue(Of RadiantDesignMode)(_EntityCollection, "PrimaryDesignMode")

        _HeightAboveFloorProp = New PropertyValue(Of Units.Measure(Of Units.UnitLength))(_EntityCollection, "HeightAboveFloor")
        _IsMultiZoneProp = New PropertyValue(Of Boolean)(_EntityCollection, "IsMultiZone")

        HeightInputTextBox.BindValue(_HeightAboveFloorProp, "Value", LoopCADAddOnBase.MeasureInputTemplates.ManifoldHeightTemplate)

        Dim manifold As Manifold = CType(_EntityCollection(0), Manifold)

        _ManifoldSettingsProp = New PropertyValue(Of Belderio.Radiant.ManifoldSettings)(_EntityCollection, "ManifoldSettings")

        ' When the selected manifolds have different settings, the box is left blank instead of
        ' showing one manifold's type name.
        If _ManifoldSettingsProp.HasMultipleValues Then
            ManifoldTextBox.Text = Nothing
        Else
            ManifoldTextBox.Text = _ManifoldSettingsProp.Value.TypeName
        End If

        _HeatingDesignDeltaTProperty = New PropertyValue(Of Units.Measure(Of Units.UnitTemperatureDiff))(_EntityCollection, "Heating_DesignDeltaT")
        _CoolingDesignDeltaTProperty = New PropertyValue(Of Units.Measure(Of Units.UnitTemperatureDiff))(_EntityCollection, "Cooling_DesignDeltaT")

        'Show Reset if CoolingDT/HeatingDT is defined.

        If _CoolDesignModeProperty.HasMultipleValues Then

            ' With mixed heating and cooling modes there is no single ΔT to edit, so both the
            ' combo and the reset link are hidden.
            ResetDesignDeltaTLinkLabel.Visible = False
            DesignDeltaTCombo.Visible = False

        Else

            Select Case _CoolDesignModeProperty.Value
                Case RadiantDesignMode.Cooling
                    _HasCustomDesignDeltaTProperty = New PropertyValue(Of Boolean)(_EntityCollection, "Cooling_HasCustomDesignDeltaT")
                    ' In cooling mode the default holder reads the document's cooling default ΔT.
                    ' In heating mode it reads the floorplan's default radiant panel heating ΔT.
                    ' The reset link uses this holder in either mode.
                    _DefaultHeatingDesignDeltaTProperty = New PropertyValue(Of Units.Measure(Of Units.UnitTemperatureDiff))(_EntityCollection, "Document.RadiantDesignDefaults.Cooling_DefaultDeltaT")

                    DesignDeltaTCombo.BindValue(_CoolingDesignDeltaTProperty, "Value", LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)
                    DesignDeltaTLabelX.Text = "Cooling Design ΔT:"

                Case RadiantDesignMode.Heating
                    _HasCustomDesignDeltaTProperty = New PropertyValue(Of Boolean)(_EntityCollection, "Heating_HasCustomDesignDeltaT")
                    _DefaultHeatingDesignDeltaTProperty = New PropertyValue(Of Units.Measure(Of Units.UnitTemperatureDiff))(_EntityCollection, "Floorplan.DefaultRadiantPanel.Heating_DeltaT")

                    DesignDeltaTCombo.BindValue(_HeatingDesignDeltaTProperty, "Value", LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)
                    DesignDeltaTLabelX.Text = "Heating Design ΔT:"

            End Select

            ' If the manifolds disagree on whether they have a custom ΔT, the link is shown so
            ' that all of them can be reset together.
            If _HasCustomDesignDeltaTProperty.HasMultipleValues Then
                ResetDesignDeltaTLinkLabel.Visible = True
            Else
                ResetDesignDeltaTLinkLabel.Visible = _HasCustomDesignDeltaTProperty.Value
            End If

        End If

        SetFluidTypeCombo()

        'Load the SupplyReturnControl
        If _EntityCollection.Count = 1 Then
            'Enabled Name
            ManifoldNameTextBoxX.Enabled = True
            ManifoldNameTextBoxX.Text = manifold.Name

            'Hide Message
            MultipleManifoldsNoteAutoSizeHeightLabelX.Visible = False

            'Configure and display Supply Return settings
            If LoopCADAddOnBase.Instance().IsSupplyReturnEnabled Then

                'Get current Supply Return Information
                Dim supplyReturnInfo = manifold.SupplyReturnInfo
                Dim hasFittingData = LoopCADAddOnBase.RadiantProvider.ComponentsData.HasSupplyReturnFittings
                Dim drawingOnly = Not Belderio.CAD.Application.App.AW.CurrentDocument.DesignSettings.DrawingOnly

                ' The child control gets the representative manifold's flow, fluid and estimated
                ' average temperature together with the current document's sizing, supply/return
                ' and project defaults.
                SupplyReturnSelectionControl1.Init(_ManifoldSettingsProp.Value, _
                                                   Belderio.CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.AutoPipeSizingSettings, _
                                                   supplyReturnInfo, _
                                                   Belderio.CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.SupplyReturnDefaults, _
                                                   manifold.FlowRate, _
                                                   manifold.Fluid, _
                                                   manifold.Heating_EstimatedAverageTemperature,
                                                   manifold.Floorplan.Name, drawingOnly, hasFittingData, Belderio.CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.OEMProjectSettings)
            Else

                ' Removes the second tab when supply/return is disabled. The count check keeps a
                ' repeated refresh from removing another tab.
                If TabControl1.TabPages.Count > 1 Then
                    TabControl1.TabPages.RemoveAt(1)
                End If
            End If

        Else
            'Name and Sup/Ret only enabled for single
            ManifoldNameTextBoxX.Enabled = False

            'Dispay Message
            MultipleManifoldsNoteAutoSizeHeightLabelX.Visible = True

            ' With several manifolds selected, the supply/return control is hidden; DoUpdate also
            ' skips it in this case.
            SupplyReturnSelectionControl1.Visible = False

        End If

        'Totals
        Dim totals = New TotalsView(_EntityCollection)
        TotalFlowMeasureLabel.BindValue(totals, "TotalFlowRate", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
        TotalLoadMeasureLabel.BindValue(totals, "TotalLoad", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)

        ' The cooling load total and its caption are shown only when some water temperature supply
        ' has cooling enabled.
        If manifold.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
            RCTotalLoadMeasureLabel.BindValue(totals, "RCTotalLoad", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
        Else
            RCTotalLoadMeasureLabel.Visible = False
            RCTotalLoadLabelX.Visible = False
        End If

        HeadLossMeasureLabel.BindValue(totals, "MaxHeadLoss", LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
        NumCircuitsLabelX.Text = CStr(totals.TotalCircuits)

        ' The multi-zone flag is shown as "multiple" when the selection disagrees, and as Yes or
        ' No otherwise.
        If _IsMultiZoneProp.HasMultipleValues Then
            NumActuatorsLabelX.Text = "multiple"
        ElseIf _IsMultiZoneProp.Value Then
            NumActuatorsLabelX.Text = "Yes"
        Else
            NumActuatorsLabelX.Text = "No"
        End If

        ' In a drawing-only document the calculation panel is hidden; TotalsView has left its
        ' flow, load and head loss totals at zero there.
        If _EntityCollection.Item(0).Document.DesignSettings.DrawingOnly Then
            Me.RadiantCalcPanel.Visible = False
        End If

        'Fill the RoomsServed Label
        RoomsServedAutoSizeHeightLabelX.Text = totals.RoomsServed

    End Sub

#End Region

#Region "Private Helper Methods"

    ''' <summary>
    ''' Fills the fluid combo from FluidTypeList and selects the entry whose IsEqualTo matches the
    ''' shared fluid value. When the selection holds mixed fluids, nothing is selected.
    ''' </summary>
    Private Sub SetFluidTypeCombo()

        'Add Fluids
        _FluidProp = New PropertyValue(Of Radiant.Fluid)(_EntityCollection, "Fluid")

        FluidTypeComboBox.Items.Clear()

        For Each fluid In LoopCADAddOnBase.Instance().FluidTypeList()

            FluidTypeComboBox.Items.Add(fluid)

            If Not _FluidProp.HasMultipleValues Then
                If fluid.IsEqualTo(_FluidProp.Value) Then
                    FluidTypeComboBox.SelectedItem = fluid
                End If

            End If

        Next

        'Multi
        If _FluidProp.HasMultipleValues Then
            FluidTypeComboBox.SelectedItem = Nothing
        End If

        ' The combo lists fluid objects, so the Name member supplies their displayed text.
        FluidTypeComboBox.DisplayMember = "Name"

        _IsComboBoxInit = True

    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Opens the manifold picker, seeded with the current settings or with Nothing when they
    ''' differ. The snowmelt flag of the first manifold is passed for the whole selection.
    ''' </summary>
    Private Sub ManifoldTextBox_ButtonCustomClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManifoldTextBox.ButtonCustomClick

        Dim manifold As Manifold = CType(_EntityCollection(0), Manifold)
        Dim IsSnowmelt As Boolean = manifold.IsSnowMelt

        Dim selection = LoopCADAddOnBase.RadiantProvider.SelectManifold(If(_ManifoldSettingsProp.HasMultipleValues, Nothing, _ManifoldSettingsProp.Value), IsSnowmelt)

        If selection.DialogResult = DialogResult.OK Then
            ' The choice is held in the wrapper until DoUpdate calls UpdateObjects on it.
            _ManifoldSettingsProp.Value = selection.Selection
            ManifoldTextBox.Text = selection.Selection.TypeName
            If LoopCADAddOnBase.Instance().IsSupplyReturnEnabled Then ' if Supply Return is enabled

                'Update sup/ret info if single
                If _EntityCollection.Count = 1 Then

                    Dim fittingData = LoopCADAddOnBase.RadiantProvider.ComponentsData.HasSupplyReturnFittings
                    Dim drawingOnly = Not App.AW.CurrentDocument.DesignSettings.DrawingOnly

                    ' Recalculates the child control's SupplyReturnInfo for the newly chosen
                    ' manifold settings, then reinitialises the control so it shows the
                    ' recalculated values.
                    LoopCADAddOnBase.RadiantCalculations.CalculateManifoldSupplyReturn(selection.Selection,
                                                                                       App.AW.CurrentDocument.RadiantDesignDefaults.AutoPipeSizingSettings,
                                                                                       SupplyReturnSelectionControl1.SupplyReturnInfo,
                                                                                       App.AW.CurrentDocument.RadiantDesignDefaults.SupplyReturnDefaults,
                                                                                       manifold.FlowRate,
                                                                                       manifold.Fluid,
                                                                                       manifold.Heating_EstimatedAverageTemperature, manifold.Document.RadiantDesignDefaults.OEMProjectSettings)

                    SupplyReturnSelectionControl1.Init(selection.Selection,
                                                       App.AW.CurrentDocument.RadiantDesignDefaults.AutoPipeSizingSettings,
                                                       SupplyReturnSelectionControl1.SupplyReturnInfo,
                                                       App.AW.CurrentDocument.RadiantDesignDefaults.SupplyReturnDefaults,
                                                       manifold.FlowRate,
                                                       manifold.Fluid,
                                                       manifold.Heating_EstimatedAverageTemperature,
                                                       manifold.Floorplan.Name, drawingOnly, fittingData, Belderio.CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.OEMProjectSettings)
                End If
            Else
                ' The same tab removal as in RefreshDisplay, guarded by the page count.
                If TabControl1.TabPages.Count > 1 Then
                    TabControl1.TabPages.RemoveAt(1)
                End If
            End If

        End If

    End Sub

    Private Sub ResetDesignDeltaTLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ResetDesignDeltaTLinkLabel.LinkClicked

        ' Does nothing when the design modes are mixed, since no ΔT combo is bound in that case.
        If Not _CoolDesignModeProperty.HasMultipleValues Then

            ' Picks the ΔT wrapper for the current mode; the default holder already reads the
            ' matching default, chosen in RefreshDisplay.
            Dim designDeltaTProperty = If(_CoolDesignModeProperty.Value = RadiantDesignMode.Cooling, _CoolingDesignDeltaTProperty, _HeatingDesignDeltaTProperty)

            If _DefaultHeatingDesignDeltaTProperty.Value IsNot Nothing Then
                designDeltaTProperty.Value = _DefaultHeatingDesignDeltaTProperty.Value
            Else
                designDeltaTProperty.Value = Nothing
            End If

            ' Marks the reset for DoUpdate and hides the link until the next refresh.
            _ResetDesignDeltaT = True
            ResetDesignDeltaTLinkLabel.Visible = False

        End If
    End Sub

    Private Sub DesignDeltaTCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignDeltaTCombo.SelectionChangeCommitted
        ' Committing a ΔT choice cancels any pending reset, so DoUpdate keeps the user's value.
        _ResetDesignDeltaT = False
    End Sub

    Private Sub FluidTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FluidTypeComboBox.SelectedIndexChanged

        ' Skips writes made while the list is still first being filled.
        If _IsComboBoxInit = True Then
            _FluidProp.Value = FluidTypeComboBox.SelectedItem
        End If
    End Sub

#End Region

End Class
