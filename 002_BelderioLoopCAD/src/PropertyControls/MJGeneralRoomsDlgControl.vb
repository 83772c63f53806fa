' Shows and edits one room's general heating and cooling settings by binding the panel's controls
' to a GeneralRoomBindingWrapper. SetBindingDataSource stores the wrapper and then calls
' SetDataBindings, which clears and rebinds every control, so the wrapper must be set before any
' event handler runs. Most values and all enabled and visible states flow through data bindings.
' The heating type and the cooled state are instead pushed to the wrapper from event handlers. The
' two customize links open an ambient-temperature dialog and write its results both to the wrapper
' and straight into the matching text boxes.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace PropertyControls

Friend Class MJGeneralRoomsDlgControl
    Public Sub New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()

    End Sub


    ''' <summary>
    ''' Every binding and every handler reads this wrapper, so it is Nothing until
    ''' SetBindingDataSource has run.
    ''' </summary>
    Private WithEvents m_Binder As GeneralRoomBindingWrapper
    ''' <summary>
    ''' The parameter shadows the field, which is why the assignment needs the Me qualifier.
    ''' </summary>
    Public Sub SetBindingDataSource(ByVal m_Binder As GeneralRoomBindingWrapper)
        Me.m_Binder = m_Binder

        SetDataBindings()
    End Sub
    ''' <summary>
    ''' Each control's bindings are cleared before new ones are added, because WinForms throws if a
    ''' second binding targets the same property; that makes it safe to call this again when the
    ''' wrapper changes.
    ''' </summary>
    Public Sub SetDataBindings()

        Me.NameTextBoxX.DataBindings.Clear()
        NameTextBoxX.DataBindings.Add("Text", m_Binder, "Name")

        GrossAreaMeasureLabel.BindValue(m_Binder, "GrossArea", App.AW.MeasureInputTemplates.RoomAreaInputTemplate)
        InteriorAreaMeasureLabel.BindValue(m_Binder, "InteriourArea", App.AW.MeasureInputTemplates.RoomAreaInputTemplate)

        Me.HeatingZoneComboBoxEx.DataBindings.Clear()
        Me.HeatingZonePanel.DataBindings.Clear()

        ' The data source and member names are set before SelectedItem, so the wrapper's current
        ' zone can be matched against the loaded list.
        HeatingZoneComboBoxEx.DataSource = m_Binder.HeatingZonesListForDisplay
        HeatingZoneComboBoxEx.DisplayMember = "Text"
        HeatingZoneComboBoxEx.ValueMember = "Key"
        HeatingZoneComboBoxEx.SelectedItem = m_Binder.HeatingZone
        ' The explicit SelectedItem assignment above shows the initial zone; this binding then
        ' keeps the selection in step with the wrapper.
        HeatingZoneComboBoxEx.DataBindings.Add("SelectedItem", m_Binder, "HeatingZone")

        HeatingTypeComboBoxEx.DataBindings.Clear()
        ' This combo has no SelectedItem binding, so user changes reach the wrapper only through
        ' the SelectionChangeCommitted handler further down.
        HeatingTypeComboBoxEx.DataSource = HeatingType.HeatingTypeList.Clone()
        HeatingTypeComboBoxEx.DisplayMember = "Name"
        HeatingTypeComboBoxEx.SelectedItem = m_Binder.HeatingType

        HeatingZoneComboBoxEx.DataBindings.Add("Enabled", m_Binder, "IsHeatingZoneEnabled")
        HeatingZonePanel.DataBindings.Add("Visible", m_Binder, "IsHeatingZoneVisible")

        HeatingTempMeasureInputTextBox.DataBindings.Clear()
        HeatingTempPanel.DataBindings.Clear()
        HeatingTempMeasureInputTextBox.BindValue(m_Binder, "HeatingTemp", m_Binder.HeatingTempInputTemplate)
        HeatingTempMeasureInputTextBox.DataBindings.Add("Enabled", m_Binder, "IsHeatingTempEnabled")
        HeatingTempPanel.DataBindings.Add("Visible", m_Binder, "IsHeatingTempVisible")

        UnHeatedMeasureInputTextBox.DataBindings.Clear()
        UnHeatedTempPanel.DataBindings.Clear()
        UnHeatedMeasureInputTextBox.BindValue(m_Binder, "UnHeatedTemp", m_Binder.UnHeatedTempInputTemplate)
        UnHeatedMeasureInputTextBox.DataBindings.Add("Enabled", m_Binder, "IsUnHeatedTempEnabled")
        UnHeatedTempPanel.DataBindings.Add("Visible", m_Binder, "IsUnHeatedTempVisible")

        ' The secondary list is the full heating-type list minus Radiant and NotHeated, so neither
        ' can be chosen as secondary heating.
        Dim secondaryHTypes As HeatingTypeCollection = HeatingType.HeatingTypeList.Clone()
        secondaryHTypes.Remove(HeatingType.Radiant)
        secondaryHTypes.Remove(HeatingType.NotHeated)
        SecondaryHeatingTypeComboBoxEx.DataBindings.Clear()
        SecondaryHeatingPanel.DataBindings.Clear()

        SecondaryHeatingTypeComboBoxEx.DataSource = secondaryHTypes
        SecondaryHeatingTypeComboBoxEx.DisplayMember = "Name"
        SecondaryHeatingTypeComboBoxEx.SelectedItem = m_Binder.SecondaryHeatingType
        ' OnPropertyChanged writes each selection to the wrapper at once, unlike the other
        ' bindings, which use the default update on validation.
        SecondaryHeatingTypeComboBoxEx.DataBindings.Add("SelectedItem", m_Binder, "SecondaryHeatingType", True, DataSourceUpdateMode.OnPropertyChanged)
        SecondaryHeatingTypeComboBoxEx.DataBindings.Add("Enabled", m_Binder, "IsSecondaryHeatingEnabled")
        SecondaryHeatingPanel.DataBindings.Add("Visible", m_Binder, "IsSecondaryHeatingVisible")

        HeatingUnitLoadMeasureLabel.BindValue(m_Binder, "ManualHeatlossUnit", App.AW.MeasureInputTemplates.UnitLoadTemplate)

        UnitLoadPanel.DataBindings.Clear()
        UnitLoadPanel.DataBindings.Add("Visible", m_Binder, "AreLoadFieldsVisible")

        IsCooledCheckBoxX.DataBindings.Clear()
        ' The check state is copied once rather than bound. The CheckedChangedEx handler ignores
        ' code-raised changes, so this assignment does not write back to the wrapper.
        IsCooledCheckBoxX.CheckState = m_Binder.IsCooled
        IsCooledCheckBoxX.DataBindings.Add("Enabled", m_Binder, "IsCooledEnabled")

        CoolingZoneComboBoxEx.DataBindings.Clear()
        CoolingZoneComboBoxEx.DataSource = m_Binder.coolingZonesList
        ' The cooling zone is bound through the combo's Text rather than SelectedItem, so the
        ' wrapper exchanges the displayed text.
        CoolingZoneComboBoxEx.DataBindings.Add("Text", m_Binder, "CoolingZone")
        CoolingZonePanel.DataBindings.Clear()
        CoolingZoneComboBoxEx.DataBindings.Add("Enabled", m_Binder, "IsCoolingZoneEnabled")
        CoolingZonePanel.DataBindings.Add("Visible", m_Binder, "IsCoolingZoneVisible")

        CoolingTempMeasureInputTextBox.DataBindings.Clear()
        CoolingTempPanel.DataBindings.Clear()
        CoolingTempMeasureInputTextBox.BindValue(m_Binder, "CoolingTemp", m_Binder.CoolingTempInputTemplate)
        CoolingTempMeasureInputTextBox.DataBindings.Add("Enabled", m_Binder, "IsCoolingTempEnabled")
        CoolingTempPanel.DataBindings.Add("Visible", m_Binder, "IsCoolingTempVisible")

        UnCooledDesignTempMeasureInputTextBox.DataBindings.Clear()
        UnCooledDesignTempPanel.DataBindings.Clear()
        UnCooledDesignTempMeasureInputTextBox.BindValue(m_Binder, "UnCooledTemp", m_Binder.UnCooledTempInputTemplate)
        UnCooledDesignTempMeasureInputTextBox.DataBindings.Add("Enabled", m_Binder, "IsUnCooledTempEnabled")
        UnCooledDesignTempPanel.DataBindings.Add("Visible", m_Binder, "IsUnCooledTempVisible")

        CoolingSensibleLoadPanel.DataBindings.Clear()
        CoolingLatentLoadPanel.DataBindings.Clear()
        SensibleLoadMeasureLabel.DataBindings.Clear()
        LatentLoadMeasureLabel.DataBindings.Clear()
        SensibleLoadMeasureLabel.BindValue(m_Binder, "CoolingSensibleLoad", App.AW.MeasureInputTemplates.HeatLossTemplate)
        SensibleLoadMeasureLabel.DataBindings.Add("Enabled", m_Binder, "IsSensibleLoadEnabled")
        CoolingSensibleLoadPanel.DataBindings.Add("Visible", m_Binder, "IsSensibleLoadVisible")
        LatentLoadMeasureLabel.BindValue(m_Binder, "CoolingLatentLoad", App.AW.MeasureInputTemplates.HeatLossTemplate)
        LatentLoadMeasureLabel.DataBindings.Add("Enabled", m_Binder, "IsLatentLoadEnabled")
        CoolingLatentLoadPanel.DataBindings.Add("Visible", m_Binder, "IsLatentLoadVisible")

    End Sub
    ''' <summary>
    ''' Forces every binding to re-read its value from the wrapper. Only controls directly in
    ''' Me.Controls are visited; bindings on controls nested inside panels are not reached by this
    ''' loop.
    ''' </summary>
    Public Sub ReadValue()
        For Each ctrl As Control In Me.Controls
            For Each binding As Binding In ctrl.DataBindings
                binding.ReadValue()
            Next
        Next
    End Sub

    Public ReadOnly Property Title As String
        Get
            Return "Ceiling Properties"
        End Get
    End Property

    Public LinkHasVisible As String = String.Empty

    Private Sub HeatingZoneComboBoxEx_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles HeatingZoneComboBoxEx.SelectionChangeCommitted, CoolingZoneComboBoxEx.SelectionChangeCommitted

    End Sub

    Private Sub HeatingTypeComboBoxEx_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles HeatingTypeComboBoxEx.SelectionChangeCommitted
        ' Heating type has no two-way binding, so a committed user selection is copied here.
        ' SelectionChangeCommitted fires only for user actions, not for the assignment made in
        ' SetDataBindings.
        m_Binder.HeatingType = CType(HeatingTypeComboBoxEx.SelectedItem, HeatingType)
    End Sub

    Private Sub IsCooledCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles IsCooledCheckBoxX.CheckedChangedEx
        ' Skips changes raised by code, such as the CheckState assignment in SetDataBindings, so
        ' only user clicks update the wrapper.
        If e.EventSource = DevComponents.DotNetBar.eEventSource.Code Then Exit Sub
        m_Binder.IsCooled = Me.IsCooledCheckBoxX.CheckState
    End Sub

    Private Sub HeatingCustomizeLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles HeatingCustomizeLinkLabel.LinkClicked

        ' The dialog always edits the heating ambient and edits the cooling ambient only when the
        ' uncooled field is visible. On OK the cooling value is applied only under that same
        ' condition.
        Using dlg As New UnconditionedSpaceAmbientDialog(True, m_Binder.IsUnCooledTempVisible, App.AW.CurrentDocument.DesignSettings.DesignLocation)
        Dim result = dlg.ShowDialog()
        If result = System.Windows.Forms.DialogResult.OK Then
            HeatingCustomizeLinkLabel_Click(dlg.HeatingAmbientTemperature)
            If m_Binder.IsUnCooledTempVisible Then CoolingCustomizeLinkLabel_Click(dlg.CoolingAmbientTemperature)
        End If
        End Using
    End Sub
    Private Sub CoolingCustomizeLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles CoolingCustomizeLinkLabel.LinkClicked
        ' This mirrors the heating link: cooling is always edited, and heating is edited and
        ' applied only when the unheated field is visible.
        Using dlg As New UnconditionedSpaceAmbientDialog(m_Binder.IsUnHeatedTempVisible, True, App.AW.CurrentDocument.DesignSettings.DesignLocation)
        Dim result = dlg.ShowDialog()
        If result = DialogResult.OK Then
            CoolingCustomizeLinkLabel_Click(dlg.CoolingAmbientTemperature)
            If m_Binder.IsUnHeatedTempVisible Then HeatingCustomizeLinkLabel_Click(dlg.HeatingAmbientTemperature)
        End If
        End Using
    End Sub
    ''' <summary>
    ''' The value is written to the wrapper and also set on the text box directly. Update and
    ''' Refresh then repaint it right away instead of waiting for the binding to refresh the
    ''' display.
    ''' </summary>
    Private Sub HeatingCustomizeLinkLabel_Click(temp As Measure(Of UnitTemperature))
        m_Binder.UnHeatedTemp = temp
        Me.UnHeatedMeasureInputTextBox.SetValue(temp)
        Me.UnHeatedMeasureInputTextBox.Update()
        Me.UnHeatedMeasureInputTextBox.Refresh()
    End Sub
    ''' <summary>
    ''' This is the cooling counterpart of the method above: it stores the uncooled temperature on
    ''' the wrapper and repaints its text box at once.
    ''' </summary>
    Private Sub CoolingCustomizeLinkLabel_Click(temp As Measure(Of UnitTemperature))
        m_Binder.UnCooledTemp = temp
        Me.UnCooledDesignTempMeasureInputTextBox.SetValue(temp)
        Me.UnCooledDesignTempMeasureInputTextBox.Update()
        Me.UnCooledDesignTempMeasureInputTextBox.Refresh()
    End Sub

End Class
End Namespace
