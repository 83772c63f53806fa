' A property panel for one skylight. BindViews stores a skylight view object and an optional
' heat-loss method ID, then UpdateView wires each input control to that view, either by data
' binding or by filling combo boxes from enums and setting their selection. Edits flow back
' through the bindings or through SelectionChangeCommitted handlers that write the view directly.
' Coverage and exposure enable states are then re-read from the view. BindViews must run before
' any handler, since every handler reads the stored view.
Imports System.ComponentModel
Imports Belderio.CAD.Application
Namespace PropertyControls

Partial Class MJSkylightPropertiesControl
#Region "Members"
    Public Event DeleteSkylight(ByVal sender As Object, ByVal e As EventArgsClasses.MJDeleteSkylightEventArgs)
    Private WithEvents m_SkylightBinder As BindingWrapperClasses.MJSkylightPropertiesView
    Private m_HeatlossMethodID As String = String.Empty
#End Region
#Region "Properties"
    ''' <summary>
    ''' When BindViews received an empty or null ID, this falls back to the current document's
    ''' design setting, so an empty ID means "use the document's method".
    ''' </summary>
    Private Property HeatlossMethodID As String
        Get
            If String.IsNullOrEmpty(m_HeatlossMethodID) Then
                Return App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
            Else
                Return m_HeatlossMethodID
            End If
        End Get
        Set(ByVal value As String)
            m_HeatlossMethodID = value
        End Set
    End Property
#End Region
#Region "Methods"
    Public Sub BindViews(ByVal view As BindingWrapperClasses.MJSkylightPropertiesView, ByVal ID As String)
        Me.m_SkylightBinder = view
        m_HeatlossMethodID = ID
        UpdateView()
    End Sub
    Public Sub UpdateView()
        ' Bindings are cleared first because UpdateView can run again for the same controls, and
        ' WinForms throws when a second binding targets the same control property.
        Me.SkylightNameLabelX.DataBindings.Clear()
        Me.SkylightNameLabelX.DataBindings.Add("Text", Me.m_SkylightBinder, "Name")

        Me.SkylightConstructionInputTextBox.BindValue(Me.m_SkylightBinder, "SkylightConstruction", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        Me.SkylightConstructionInputTextBox.StructureType = HeatLoss.StructureConstructionTypes.Fenestration
        ' This callback copies the construction picked in the selector back into the view, because
        ' the picker result is not carried by a data binding.
        Me.SkylightConstructionInputTextBox.AfterConstructionSelectionOperations = AddressOf Me.OnConstructionSelectionMade

        Me.TiltTextBoxX.DataBindings.Clear()

        Me.LengthMeasureInputTextBox.BindValue(Me.m_SkylightBinder, "Length", LoopCADAddOnBase.MeasureInputTemplates.GenericLengthTemplate)
        Me.WidthMeasureInputTextBox.BindValue(Me.m_SkylightBinder, "Width", LoopCADAddOnBase.MeasureInputTemplates.GenericLengthTemplate)
        Me.TiltTextBoxX.DataBindings.Add(New Binding("Text", Me.m_SkylightBinder, "Tilt"))

        Me.InternalShadingComboBoxEx.DataSource = EnumHelper.EnumHelper.EnumToList(GetType(HeatLoss.ManualJ.Fenestration.InternalShading))
        Me.InternalShadingComboBoxEx.DisplayMember = "Value"
        Me.InternalShadingComboBoxEx.ValueMember = "Key"
        ' The selection is set once rather than bound, so user changes reach the view only through
        ' OnInternalShadingChange.
        Me.InternalShadingComboBoxEx.SelectedValue = Me.m_SkylightBinder.InternalShading

        ' Items must exist before the SelectedItem binding below, so the bound coverage value can
        ' match one of the strings.
        LoadInternalShadingCoverages(InternalCoverageComboBoxEx)

        Me.InternalCoverageComboBoxEx.DataBindings.Clear()

        Me.InternalCoverageComboBoxEx.DataBindings.Add(New Binding("SelectedItem", Me.m_SkylightBinder, "InternalShadingCoverage"))

        Me.ExposureComboBoxEx.DataSource = EnumHelper.EnumHelper.EnumToList(GetType(HeatLoss.ManualJ.Fenestration.Exposure))
        Me.ExposureComboBoxEx.DisplayMember = "Value"
        Me.ExposureComboBoxEx.ValueMember = "Key"
        Me.ExposureComboBoxEx.SelectedValue = Me.m_SkylightBinder.Exposure

        Me.AreaMeasureLabel.BindValue(Me.m_SkylightBinder, "Area", LoopCADAddOnBase.MeasureInputTemplates.SkylightAreaInputTemplate)

        SetPropertyEnableStates()
    End Sub
    Private Sub SetPropertyEnableStates()
        Me.InternalCoverageComboBoxEx.Enabled = Me.m_SkylightBinder.IsInternalShadingCoverageEnabled
        Me.ExposureComboBoxEx.Enabled = Me.m_SkylightBinder.IsExposureEnabled
    End Sub
    Private Sub OnConstructionInputTextBoxButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkylightConstructionInputTextBox.ButtonClick
        Dim buildingConstructionTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox = DirectCast(sender, Belderio.Heatloss.UI.BuildingConstructionInputTextBox)
        ' The picker's selection controls come from the heat-loss method found by
        ' HeatlossMethodID, which may be the document's method or the one passed to BindViews.
        Dim heatlossMethod As IHeatlossMethod = LoopCADAddOnBase.HeatlossMethods(True)(HeatlossMethodID)
        buildingConstructionTextBox.SelectConstruction(buildingConstructionTextBox, App.AW.MeasureDisplayTemplates, heatlossMethod.ConstructionSelectionControls, App.AW.MainAddOn.SettingsPath)
    End Sub
    Private Sub OnConstructionSelectionMade()
        Me.m_SkylightBinder.SkylightConstruction = Me.SkylightConstructionInputTextBox.Selected
    End Sub
    Private Sub OnInternalShadingChange(ByVal sender As Object, ByVal e As EventArgs) Handles InternalShadingComboBoxEx.SelectionChangeCommitted
        Me.m_SkylightBinder.InternalShading = CType(Me.InternalShadingComboBoxEx.SelectedValue, HeatLoss.ManualJ.Fenestration.InternalShading)
        SetPropertyEnableStates()
    End Sub
    ''' <summary>
    ''' Validated fires only when Validating was not cancelled, so enable states are refreshed only
    ''' for accepted tilt values.
    ''' </summary>
    Private Sub OnTiltTextBoxX_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TiltTextBoxX.Validated
        SetPropertyEnableStates()
    End Sub
    Private Sub LoadInternalShadingCoverages(ByVal cmbBoxDoorCoverage As DevComponents.DotNetBar.Controls.ComboBoxEx)
        cmbBoxDoorCoverage.Items.Clear()
        ' Produces eleven strings, "0%", "10%" through "100%", in steps of ten.
        For i As Integer = 0 To 100 Step 10
            cmbBoxDoorCoverage.Items.Add(i & "%")
        Next
    End Sub
    Private Sub TiltTextBoxX_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TiltTextBoxX.Validating
        Dim value As Double
        ' Bounds are inclusive. "45" and "90" clear the error, "95" or "-1" cancel, and "abc"
        ' fails parsing. Cancelling keeps focus in the box, so the binding does not push the
        ' rejected text to the view.
        If Double.TryParse(Me.TiltTextBoxX.Text, value) Then
            If value < 0 Or value > 90 Then
                Me.ErrorProvider1.SetError(Me.TiltTextBoxX, "The value for tilt must be between 0 and 90 degrees.")
                e.Cancel = True
            Else
                Me.ErrorProvider1.SetError(Me.TiltTextBoxX, "")
            End If
        Else
            Me.ErrorProvider1.SetError(Me.TiltTextBoxX, "The value for tilt must be a numeric value between 0 and 90 degrees.")
            e.Cancel = True
        End If
    End Sub
    Private Sub RemoveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        ' Only a Yes answer raises the event. The handler receives the view itself and must
        ' perform the removal, since this control does nothing else.
        If MsgBox("Are you sure you want to delete " + Me.m_SkylightBinder.Name + "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Skylight?") = MsgBoxResult.Yes Then
            RaiseEvent DeleteSkylight(Me, New EventArgsClasses.MJDeleteSkylightEventArgs(Me.m_SkylightBinder))
        End If
    End Sub
    Private Sub ExposureComboBoxEx_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExposureComboBoxEx.SelectionChangeCommitted
        ' Unlike the internal shading handler, this does not refresh enable states after writing
        ' exposure.
        Me.m_SkylightBinder.Exposure = CType(Me.ExposureComboBoxEx.SelectedValue, HeatLoss.ManualJ.Fenestration.Exposure)
    End Sub
#End Region
End Class
End Namespace
