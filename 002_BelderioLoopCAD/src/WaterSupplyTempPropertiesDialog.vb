' Shows a modal dialog for one water temperature supply. It displays that supply's heating and
' cooling figures and lets the user pick the fluid and the control scheme. ShowDialog wraps the
' supply in PropertyValue objects, one for each named property, binds them to labels and fields,
' and then shows the form. On OK it writes the fluid override and the control scheme back inside
' one transaction. When a debugger is attached it also writes the design mode and the heating and
' cooling flags. UpdateSettings and the design-mode and checkbox handlers keep the debug-only
' controls in step with their wrappers.
Imports Belderio.Library
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports Belderio.UI

Public Class WaterSupplyTempPropertiesDialog

    ''' <summary>
    ''' Hides the debug-only controls first; UpdateSettings shows them again only when a debugger is
    ''' attached.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal WaterTempSupply As WaterTemperatureSupply) As DialogResult
        Me.PrimaryDesignModeComboBoxEx.Visible = False
        Me.PrimaryDesignModeLabelX.Visible = False
        Me.IsCooledCheckBoxX.Visible = False
        Me.IsHeatedCheckBoxX.Visible = False


        ' PropertyValue reads from a list of objects, so the single supply is put in a one-element
        ' list.
        Dim waterSupplyList As New List(Of WaterTemperatureSupply)
        waterSupplyList.Add(WaterTempSupply)

        LoadMeasureValue = New PropertyValue(Of Measure(Of UnitPower))(waterSupplyList, "Heating_TotalPower")
        FlowrateMeasureValue = New PropertyValue(Of Measure(Of UnitVolumetricFlowRate))(waterSupplyList, "TotalFlow")
        HeadlossMeasureValue = New PropertyValue(Of Measure(Of UnitPressure))(waterSupplyList, "MaxHeadloss")
        NameMeasureValue = New PropertyValue(Of String)(waterSupplyList, "Name")
        SupplyTempMeasureValue = New PropertyValue(Of Measure(Of UnitTemperature))(waterSupplyList, "Heating_Temperature")
        ControlSchemeValue = New PropertyValue(Of WaterTempControlSchemeSettings)(waterSupplyList, "ControlSchemeSettings")
        IsSnowMelt = New PropertyValue(Of Boolean)(waterSupplyList, "IsSnowMelt")
        Cooling_SuppplyTemp = New PropertyValue(Of Measure(Of UnitTemperature))(waterSupplyList, "Cooling_Temperature")
        Cooling_TotalLoad = New PropertyValue(Of Measure(Of UnitPower))(waterSupplyList, "Cooling_TotalPower")

        ' These three wrappers are created only under a debugger, so otherwise the fields stay
        ' Nothing. UpdateSettings and the OK path check the same condition before they touch them.
        If Debugger.IsAttached Then
            IsCoolingEnabled = New PropertyValue(Of Boolean)(waterSupplyList, "IsCoolingEnabled")
            IsHeatingEnabled = New PropertyValue(Of Boolean)(waterSupplyList, "IsHeatingEnabled")
            PrimaryDesignModeValue = New PropertyValue(Of RadiantDesignMode)(waterSupplyList, "PrimaryDesignMode")
        End If

        ' Fills the fluid list before display, so the current fluid is preselected when the form
        ' opens.
        SetFluidMenuInfo(WaterTempSupply.Fluid)

        Me.NameLabelX.Text = NameMeasureValue.Value
        Me.LoadMeasureLabel.BindValue(LoadMeasureValue, "value", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
        Me.SupplyTempMeasureLabel.BindValue(SupplyTempMeasureValue, "value", LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
        Me.FlowrateMeasureLabel.BindValue(FlowrateMeasureValue, "value", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
        Me.HeadlossMeasureLabel.BindValue(HeadlossMeasureValue, "value", LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)


        ' Hides the cooling and heating headings when no supply in the document has cooling
        ' enabled. The cooling load is still bound below, just not shown.
        If Not WaterTempSupply.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
            Me.CoolingLoadMeasureLabel.Visible = False
            Me.CoolingSupplyTempMeasureLabel.Visible = False
            Me.CoolingLabelX.Visible = False
            Me.HeatingLabelX.Visible = False
        End If

        Me.CoolingLoadMeasureLabel.BindValue(Cooling_TotalLoad, "value", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
        ' The cooling supply temperature is bound only for a supply with cooling enabled;
        ' otherwise the label shows an empty value.
        If WaterTempSupply.IsCoolingEnabled Then
            Me.CoolingSupplyTempMeasureLabel.BindValue(Cooling_SuppplyTemp, "value", LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
        Else
            Me.CoolingSupplyTempMeasureLabel.SetValue(Nothing, LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
        End If

        ' Binds the text to the scheme name of the wrapper's current value. The box is read-only,
        ' so the scheme changes only through its custom button.
        Me.ControlSchemeTextBoxX.DataBindings.Add("text", ControlSchemeValue, "value.SchemeName")

        Me.ControlSchemeTextBoxX.ReadOnly = True
        Me.ControlSchemeTextBoxX.BackColor = Color.White

        ' Checks the project settings of the current document before the form opens.
        LoopCADAddOnBase.Instance.ValidateProjectSettings(App.AW.CurrentDocument)

        UpdateSettings()

        Dim dr As DialogResult = MyBase.ShowDialog(Me.Owner)
        If dr = DialogResult.OK Then
            ' Every write below happens inside this one transaction; OpenForWrite must come before
            ' any property is changed.
            App.AW.BeginTransaction("Water Supply Temperature Properties")
            WaterTempSupply.OpenForWrite()
            ' The fluid override is set only when the chosen fluid differs from the current one,
            ' so an unchanged choice leaves the override as it was.
            If Not WaterTempSupply.Fluid.IsEqualTo(Me.FluidTypeComboBox.SelectedItem) Then
                WaterTempSupply.FluidOverride = Me.FluidTypeComboBox.SelectedItem
            End If
            ' UpdateObjects pushes each wrapper's value to the supply. The load, flow, headloss
            ' and temperature wrappers are only displayed and are not pushed here.
            ControlSchemeValue.UpdateObjects()
            If Debugger.IsAttached Then
                PrimaryDesignModeValue.UpdateObjects()
                IsCoolingEnabled.UpdateObjects()
                IsHeatingEnabled.UpdateObjects()
            End If
            App.AW.CommitTransaction()
        End If

        Return dr
    End Function

    ''' <summary>
    ''' Rebuilds the design-mode list, copies the wrapper values into the checkboxes, and hides the
    ''' checkbox for the primary mode. For example, with Heating as the primary mode, the heated box
    ''' is hidden and only the cooled box remains.
    ''' </summary>
    Private Sub UpdateSettings()
        If Debugger.IsAttached Then

            Me.PrimaryDesignModeComboBoxEx.Visible = True
            Me.PrimaryDesignModeLabelX.Visible = True
            Me.IsCooledCheckBoxX.Visible = True
            Me.IsHeatedCheckBoxX.Visible = True

            Me.PrimaryDesignModeComboBoxEx.Items.Clear()
            Me.PrimaryDesignModeComboBoxEx.Items.Add(RadiantDesignMode.Heating.ToString)
            Me.PrimaryDesignModeComboBoxEx.Items.Add(RadiantDesignMode.Cooling.ToString)
            ' The items are the enum names as strings, so the selection is also set by name.
            Me.PrimaryDesignModeComboBoxEx.SelectedItem = Me.PrimaryDesignModeValue.Value.ToString

            Me.IsCooledCheckBoxX.Checked = Me.IsCoolingEnabled.Value
            Me.IsHeatedCheckBoxX.Checked = Me.IsHeatingEnabled.Value

            Select Case Me.PrimaryDesignModeValue.Value
                Case RadiantDesignMode.Cooling
                    Me.IsCooledCheckBoxX.Visible = False
                    Me.IsHeatedCheckBoxX.Visible = True
                Case RadiantDesignMode.Heating
                    Me.IsHeatedCheckBoxX.Visible = False
                    Me.IsCooledCheckBoxX.Visible = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Adds every configured fluid and selects the one equal to the given fluid. If none is equal,
    ''' nothing is selected. The list shows each fluid's Name.
    ''' </summary>
    Private Sub SetFluidMenuInfo(ByVal FluidType As Fluid)
        Me.FluidTypeComboBox.Items.Clear()
        For Each fluidItem As Fluid In LoopCADAddOnBase.Instance.FluidTypeList
            Me.FluidTypeComboBox.Items.Add(fluidItem)
            If fluidItem.IsEqualTo(FluidType) Then
                Me.FluidTypeComboBox.SelectedItem = fluidItem
            End If
        Next
        Me.FluidTypeComboBox.DisplayMember = "Name"
    End Sub

    Private Sub ControlSchemeTextBoxX_ButtonCustomClick(sender As Object, e As EventArgs) Handles ControlSchemeTextBoxX.ButtonCustomClick
        ' Opens the scheme picker with the current scheme. The wrapper is replaced only when both
        ' the result and its Selection are non-null, so cancelling keeps the old scheme.
        Dim returnVale As WaterTempControlSelectionDialogResult = LoopCADAddOnBase.Instance.SelectWaterTempControlScheme(ControlSchemeValue.Value, App.AW.CurrentDocument)
        If returnVale IsNot Nothing AndAlso returnVale.Selection IsNot Nothing Then
            ControlSchemeValue.Value = returnVale.Selection
        End If
    End Sub

    Public Sub DoUpdate()

    End Sub

    ''' <summary>
    ''' One handler serves both checkboxes, and the sender decides which wrapper receives the new
    ''' state. The change reaches the supply only when the user presses OK.
    ''' </summary>
    Private Sub IsCooledCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles IsCooledCheckBoxX.CheckedChangedEx, IsHeatedCheckBoxX.CheckedChangedEx
        If sender Is Me.IsCooledCheckBoxX Then
            Me.IsCoolingEnabled.Value = e.NewChecked.Checked
        End If
        If sender Is Me.IsHeatedCheckBoxX Then
            Me.IsHeatingEnabled.Value = e.NewChecked.Checked
        End If
    End Sub

    Private Sub PrimaryDesignModeComboBoxEx_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles PrimaryDesignModeComboBoxEx.SelectionChangeCommitted
        Dim item As Object = Me.PrimaryDesignModeComboBoxEx.SelectedItem
        ' Maps the selected enum name back to the enum, then calls UpdateSettings so the checkbox
        ' visibility follows the new primary mode.
        If item = RadiantDesignMode.Cooling.ToString Then
            Me.PrimaryDesignModeValue.Value = RadiantDesignMode.Cooling
        ElseIf item = RadiantDesignMode.Heating.ToString Then
            Me.PrimaryDesignModeValue.Value = RadiantDesignMode.Heating
        End If

        UpdateSettings()
    End Sub


    ''' <summary>
    ''' Each field wraps one named property of the supply, as set up in ShowDialog. The design-mode,
    ''' heating and cooling wrappers are set only when a debugger is attached.
    ''' </summary>
    Private PrimaryDesignModeValue As PropertyValue(Of RadiantDesignMode)
    Private FlowrateMeasureValue As PropertyValue(Of Measure(Of UnitVolumetricFlowRate))
    Private HeadlossMeasureValue As PropertyValue(Of Measure(Of UnitPressure))
    Private NameMeasureValue As PropertyValue(Of String)
    Private SupplyTempMeasureValue As PropertyValue(Of Measure(Of UnitTemperature))
    Private ControlSchemeValue As PropertyValue(Of WaterTempControlSchemeSettings)
    Private IsHeatingEnabled As PropertyValue(Of Boolean)
    Private IsCoolingEnabled As PropertyValue(Of Boolean)
    Private IsSnowMelt As PropertyValue(Of Boolean)
    Private Cooling_SuppplyTemp As PropertyValue(Of Measure(Of UnitTemperature))
    Private Cooling_TotalLoad As PropertyValue(Of Measure(Of UnitPower))
    Private LoadMeasureValue As PropertyValue(Of Measure(Of UnitPower))

End Class
