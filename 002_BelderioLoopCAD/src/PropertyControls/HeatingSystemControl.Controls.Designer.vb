Namespace PropertyControls
Partial Class HeatingSystemControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents WizardPageHeatingSystem As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanelHeatingSystems As CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents lblHeating As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelCalculationOptions As CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents RadioButtonManualHeatloss As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents RadioButtonCoolingAndHeating As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents RadioButtonHeatingOnly As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RadiantSystemSettingsControl As RadiantSystemTypesControl
    Friend WithEvents TableLayoutPanelHeatlossMethods As CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents LabelResidentialCalcMethod As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelHeatLossMethodSelection As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanelHeatlossMethodSelection As CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents DisclaimerLink As DevComponents.DotNetBar.LabelX
    Friend WithEvents PictureBoxHeatlossMethod As System.Windows.Forms.PictureBox
    Friend WithEvents UpgradeCalcsButton As Button
    Friend WithEvents UnitLoadBelowLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblPrimHeatingType As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingSystemTypeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblSecondaryHeating As DevComponents.DotNetBar.LabelX
    Friend WithEvents UnitLoadAboveLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ForcedAirSizingLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ForcedAirSizingLabelMJ As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelSystemOptionsTitle As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelRadiantSystemTypes As Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelRadiantSystemTypes As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelSensibleCoolingLoad As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelSystemOptionsContainer As CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents TableLayoutPanelSystemOptions As CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents ForcedAirSizingPanel As System.Windows.Forms.Panel
    Friend WithEvents HeatingCFMLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingCFMLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeatingDeltaTLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingDeltaTLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeatingDeltaTMeasureInputTextBox As UI.MeasureInputTextBox
    Friend WithEvents CoolingDeltaTMeasureInputTextBox As UI.MeasureInputTextBox
    Friend WithEvents CoolingCFMMeasureInputTextBox As UI.MeasureInputTextBox
    Friend WithEvents HeatingCFMMeasureInputTextBox As UI.MeasureInputTextBox
    Friend WithEvents SpecifyEquipmentDeltaTCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents SpecifyBlowerCFMCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents AutomaticCoolingDeltaTCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BlowerLoadTableLayoutPanel As CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents BlowerLoadCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BlowerLoadMeasureInputTextBox As UI.MeasureInputTextBox
    Friend WithEvents CalculateAirFlowCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents MeasureInputTextBoxUnitSensibleCoolingLoad As UI.MeasureInputTextBox
    Friend WithEvents AtmosphericCombustTableLayoutPanel As CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents AtmosphericCombustLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents AtmosphericCombustMeasureInputTextBox As UI.MeasureInputTextBox
    Friend WithEvents AtmosphericCombustCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents WinterHumidCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents PrimaryHeatingTypeCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents UnitLoadBasementInputBox As UI.MeasureInputTextBox
End Class
End Namespace
