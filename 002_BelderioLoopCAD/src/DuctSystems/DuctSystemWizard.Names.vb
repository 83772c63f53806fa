' The names the wizard's code parts read for the controls its designer part lays out. The form
' was built three times under three naming schemes: the designer (DuctSystemWizard.Designer.vb)
' names each control once, DuctSystemWizard.vb and DuctSystemsLogic.vb read the same controls under
' their own names. Each name below is the designer's control read under the code's name.
Namespace DuctSystems

    Partial Class DuctSystemWizard

#Region "Names read by DuctSystemWizard.vb"
        ''' <summary>
        ''' Each getter returns the designer field itself, so a change made through either name
        ''' lands on the same control. The properties are ReadOnly, so code cannot swap a control
        ''' out. Because they are properties and not WithEvents fields, no Handles clause can name
        ''' them; that is why DuctSystemWizard.Pages.vb hooks its handlers to the designer names.
        ''' </summary>
        Private ReadOnly Property Wizard1 As DevComponents.DotNetBar.Wizard
            Get
                Return DuctSystemWizardControl
            End Get
        End Property
        ''' <summary>
        ''' The page names map in step order: page 1 is information, page 2 location, page 3
        ''' details. No WizControlPage4 property exists; the handler of that name is hooked to the
        ''' wizard's FinishButtonClick instead.
        ''' </summary>
        Private ReadOnly Property WizControlPage1 As DevComponents.DotNetBar.WizardPage
            Get
                Return WizardPageStep1Information
            End Get
        End Property
        Private ReadOnly Property WizControlPage2 As DevComponents.DotNetBar.WizardPage
            Get
                Return WizardPageStep2Location
            End Get
        End Property
        Private ReadOnly Property WizControlPage3 As DevComponents.DotNetBar.WizardPage
            Get
                Return WizardPageStep3Details
            End Get
        End Property
        ''' <summary>
        ''' The numbers in the labelX names follow no order. For example, labelX6 is the primary
        ''' floorplan label and labelX5 the secondary one, so look each name up here rather than
        ''' going by its digits.
        ''' </summary>
        Private ReadOnly Property labelX6 As DevComponents.DotNetBar.LabelX
            Get
                Return PrimaryFloorPlanLabel
            End Get
        End Property
        Private ReadOnly Property labelX5 As DevComponents.DotNetBar.LabelX
            Get
                Return SecondaryFloorPlanLabel
            End Get
        End Property
        ''' <summary>
        ''' labelX3 is the label beside the encapsulated attic check box. The two
        ''' EncapsulatedAtticTipLabel names point at different notes: Label2 is page one's note, and
        ''' Label1, further down, is page two's.
        ''' </summary>
        Private ReadOnly Property labelX3 As DevComponents.DotNetBar.LabelX
            Get
                Return EncapsulatedAtticLabel
            End Get
        End Property
        Private ReadOnly Property EncapsulatedAtticTipLabel2 As DevComponents.DotNetBar.LabelX
            Get
                Return EncapsulationNoteLabel
            End Get
        End Property
        ''' <summary>
        ''' DuctSystemWizard.vb reads both floorplan lists here, while their change handlers are
        ''' hooked at Load through the designer names.
        ''' </summary>
        Private ReadOnly Property cmbPrimaryFloorplan As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return PrimaryFloorPlanComboBox
            End Get
        End Property
        Private ReadOnly Property cmbSecondaryFloorplan As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return SecondaryFloorPlanComboBox
            End Get
        End Property
        ''' <summary>
        ''' The scenario list is read again as ScenarioTable in the DuctSystemsLogic.vb region, so
        ''' both code parts share one selection.
        ''' </summary>
        Private ReadOnly Property cmbScenario As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return ScenarioComboBox
            End Get
        End Property
        Private ReadOnly Property txtDuctSystemName As DevComponents.DotNetBar.Controls.TextBoxX
            Get
                Return DuctSystemNameTextbox
            End Get
        End Property
        Private ReadOnly Property chkAtticEncapsulated As DevComponents.DotNetBar.Controls.CheckBoxX
            Get
                Return EncapsulatedAtticCheckBox
            End Get
        End Property
        Private ReadOnly Property labelX11 As DevComponents.DotNetBar.LabelX
            Get
                Return SupplyPercentLabel
            End Get
        End Property
        Private ReadOnly Property labelX12 As DevComponents.DotNetBar.LabelX
            Get
                Return ReturnPercentLabel
            End Get
        End Property
        Private ReadOnly Property labelX21 As DevComponents.DotNetBar.LabelX
            Get
                Return AtticLabel
            End Get
        End Property
        Private ReadOnly Property labelX23 As DevComponents.DotNetBar.LabelX
            Get
                Return AtticDuctLocationLabel
            End Get
        End Property
        Private ReadOnly Property labelX31 As DevComponents.DotNetBar.LabelX
            Get
                Return BasementClosedCrawlLabel
            End Get
        End Property
        ''' <summary>
        ''' EncapsulatedAtticTipLabel1 is the note that ShowEncapsulatedAtticTip shows or hides. Its
        ''' Click goes to lblEncapsulatedAtticTip_Click.
        ''' </summary>
        Private ReadOnly Property EncapsulatedAtticTipLabel1 As DevComponents.DotNetBar.LabelX
            Get
                Return EncapsulationNoteLocationLabel
            End Get
        End Property
        Private ReadOnly Property cmbLocationOfAttic As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return AtticDuctLocationComboBox
            End Get
        End Property
        ''' <summary>
        ''' The supply and return inputs come in pairs, one pair per location. The same ten
        ''' DoubleInputs are read again in the DuctSystemsLogic.vb region under Primary and
        ''' Secondary names, so a value written under one name is seen under the other.
        ''' </summary>
        Private ReadOnly Property numSupplyPercent_Attic As DevComponents.Editors.DoubleInput
            Get
                Return AtticSupplyDoubleInput
            End Get
        End Property
        Private ReadOnly Property numReturnPercent_Attic As DevComponents.Editors.DoubleInput
            Get
                Return AtticReturnDoubleInput
            End Get
        End Property
        Private ReadOnly Property numSupplyPercent_OpenCrawlspace As DevComponents.Editors.DoubleInput
            Get
                Return OpenCrawlSupplyDoubleInput
            End Get
        End Property
        Private ReadOnly Property numReturnPercent_OpenCrawlspace As DevComponents.Editors.DoubleInput
            Get
                Return OpenCrawlReturnDoubleInput
            End Get
        End Property
        Private ReadOnly Property numSupplyPercent_ClosedCrawlspace As DevComponents.Editors.DoubleInput
            Get
                Return ClosedCrawlSupplyDoubleInput
            End Get
        End Property
        Private ReadOnly Property numReturnPercent_ClosedCrawlspace As DevComponents.Editors.DoubleInput
            Get
                Return ClosedCrawlReturnDoubleInput
            End Get
        End Property
        Private ReadOnly Property numSupplyPercent_BasementClosedCrawlspace As DevComponents.Editors.DoubleInput
            Get
                Return BasementClosedCrawlSupplyDoubleInput
            End Get
        End Property
        Private ReadOnly Property numReturnPercent_BasementClosedCrawlspace As DevComponents.Editors.DoubleInput
            Get
                Return BasementClosedCrawlReturnDoubleInput
            End Get
        End Property
        Private ReadOnly Property numSupplyPercent_SupplyUnderSlab As DevComponents.Editors.DoubleInput
            Get
                Return SupplyUnderSlabSupplyDoubleInput
            End Get
        End Property
        Private ReadOnly Property numReturnPercent_SupplyUnderSlab As DevComponents.Editors.DoubleInput
            Get
                Return SupplyUnderSlabReturnDoubleInput
            End Get
        End Property
        ''' <summary>
        ''' Despite the txt prefix, both conditioned space names return LabelX controls, so code can
        ''' set their Text but the user cannot edit them.
        ''' </summary>
        Private ReadOnly Property txtSupplyPercent_Conditionedspace As DevComponents.DotNetBar.LabelX
            Get
                Return ConditionedSpaceSupplyLabel
            End Get
        End Property
        Private ReadOnly Property txtReturnPercent_ConditionedSpace As DevComponents.DotNetBar.LabelX
            Get
                Return ConditionedSpaceReturnLabel
            End Get
        End Property
        ''' <summary>
        ''' This name ends in CheckBox but returns the LabelX beside the check box. The check box
        ''' itself is AutomaticCalculateDuctSizesCheckBox below, and CalculateDuctAreasCheckBox in
        ''' the other region.
        ''' </summary>
        Private ReadOnly Property AutoCalculateDuctAreaSizesCheckBox As DevComponents.DotNetBar.LabelX
            Get
                Return AutoCalcSRAreaLabel
            End Get
        End Property
        ''' <summary>
        ''' CheckedChanged on this control runs the handler in DuctSystemWizard.Pages.vb. That
        ''' handler forwards to CalculateDuctsOnlyCheckBox_CheckedChanged, with _preventEvents set
        ''' when the check only mirrors the controller.
        ''' </summary>
        Private ReadOnly Property AutomaticCalculateDuctSizesCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
            Get
                Return CheckBoxAutoCalcSRArea
            End Get
        End Property
        Private ReadOnly Property labelX1 As DevComponents.DotNetBar.LabelX
            Get
                Return DuctAreaSupplyLabel
            End Get
        End Property
        Private ReadOnly Property labelX2 As DevComponents.DotNetBar.LabelX
            Get
                Return DuctAreaReturnLabel
            End Get
        End Property
        ''' <summary>
        ''' The two duct area boxes are MeasureInputTextBox controls, unlike the DoubleInputs of the
        ''' location grid.
        ''' </summary>
        Private ReadOnly Property txtDuctSystemSupplyArea As Belderio.UI.MeasureInputTextBox
            Get
                Return DuctAreaSupplyMeasureInputTextBox
            End Get
        End Property
        Private ReadOnly Property txtDuctSystemReturnArea As Belderio.UI.MeasureInputTextBox
            Get
                Return DuctAreaReturnMeasureInputTextBox
            End Get
        End Property
        ''' <summary>
        ''' The labelX111… names differ only in their count of ones and their last digit. For
        ''' example, labelX11111 is the insulation label and labelX3111111 its units label.
        ''' </summary>
        Private ReadOnly Property labelX11111 As DevComponents.DotNetBar.LabelX
            Get
                Return DuctInsulationLabel
            End Get
        End Property
        Private ReadOnly Property labelX3111111 As DevComponents.DotNetBar.LabelX
            Get
                Return DuctInsulationUnitsLabel
            End Get
        End Property
        ''' <summary>
        ''' Choosing in the insulation or leakage list runs a handler hooked at Load.
        ''' WireWizardHandlers hooks none to the vent, attic construction, return CFM or position
        ''' lists read here.
        ''' </summary>
        Private ReadOnly Property cmbDuctInsulation As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return DuctInsulationComboBoxEx
            End Get
        End Property
        Private ReadOnly Property labelX1111111 As DevComponents.DotNetBar.LabelX
            Get
                Return DuctLeakageLabel
            End Get
        End Property
        Private ReadOnly Property cmbductLeakage As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return DuctLeakageComboBoxEx
            End Get
        End Property
        Private ReadOnly Property labelX11111111 As DevComponents.DotNetBar.LabelX
            Get
                Return VentConfigurationLabel
            End Get
        End Property
        Private ReadOnly Property cmbVentConfiguration As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return VentConfigurationComboBoxEx
            End Get
        End Property
        Private ReadOnly Property labelX1111114 As DevComponents.DotNetBar.LabelX
            Get
                Return AtticConstructionLabel
            End Get
        End Property
        Private ReadOnly Property cmbAtticOrRoofConstruction As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return AtticConstructionComboBoxEx
            End Get
        End Property
        Private ReadOnly Property labelX1111115 As DevComponents.DotNetBar.LabelX
            Get
                Return HeatingDischargeLabel
            End Get
        End Property
        ''' <summary>
        ''' The discharge temperature is also a MeasureInputTextBox, read as
        ''' ctlDischargeTemperature.
        ''' </summary>
        Private ReadOnly Property ctlDischargeTemperature As Belderio.UI.MeasureInputTextBox
            Get
                Return HeatingDischargeTempMeasureInputTextBox
            End Get
        End Property
        Private ReadOnly Property lblTargetReturnCFM As DevComponents.DotNetBar.LabelX
            Get
                Return TargetReturnCFMLabel
            End Get
        End Property
        Private ReadOnly Property cmbTargetReturnCFM As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return ReturnCFMComboBoxEx
            End Get
        End Property
        Private ReadOnly Property lblSupplyRisersDrops As DevComponents.DotNetBar.LabelX
            Get
                Return SupplyRisersDropsLabel
            End Get
        End Property
        Private ReadOnly Property numSupplyRisersDrops As DevComponents.Editors.DoubleInput
            Get
                Return SupplyRisersDropsDoubleInput
            End Get
        End Property
        ''' <summary>
        ''' PictureBox3 sits with the supply risers input and PictureBox4 with the return risers
        ''' input.
        ''' </summary>
        Private ReadOnly Property PictureBox3 As System.Windows.Forms.PictureBox
            Get
                Return PictureBoxSupplyRisers
            End Get
        End Property
        Private ReadOnly Property lblReturnRisersDrops As DevComponents.DotNetBar.LabelX
            Get
                Return ReturnRisersDropsLabel
            End Get
        End Property
        Private ReadOnly Property numReturnRisersDrops As DevComponents.Editors.DoubleInput
            Get
                Return ReturnRisersDropsDoubleInput
            End Get
        End Property
        Private ReadOnly Property PictureBox4 As System.Windows.Forms.PictureBox
            Get
                Return PictureBoxReturnRisers
            End Get
        End Property
        Private ReadOnly Property lblSupplyOutletPosition As DevComponents.DotNetBar.LabelX
            Get
                Return SupplyOutletPositionLabel
            End Get
        End Property
        Private ReadOnly Property cmbSupplyOutletPosition As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return SupplyOutletComboBoxEx
            End Get
        End Property
        Private ReadOnly Property lblReturnGrillePosition As DevComponents.DotNetBar.LabelX
            Get
                Return ReturnGrillePositionLabel
            End Get
        End Property
        Private ReadOnly Property cmbReturnGrillePosition As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return ReturnGrilleComboBoxEx
            End Get
        End Property
#End Region

#Region "Names read by DuctSystemsLogic.vb"
        ''' <summary>
        ''' ActiveDuctSystem is the only name here that returns no control. It hands
        ''' DuctSystemsLogic.vb the form's DuctSystemController, the same object whose
        ''' EncapsulatedAttic and AutoCalculateDuctAreas the page code reads.
        ''' </summary>
        Private ReadOnly Property ActiveDuctSystem As DuctSystemController
            Get
                Return DuctSystemController
            End Get
        End Property
        ''' <summary>
        ''' The Primary names are the supply column of the location grid and the Secondary names the
        ''' return column. Each is a DoubleInput despite the TextBox in its name.
        ''' </summary>
        Private ReadOnly Property PrimaryAreaTextBox As DevComponents.Editors.DoubleInput
            Get
                Return AtticSupplyDoubleInput
            End Get
        End Property
        Private ReadOnly Property SecondaryAreaTextBox As DevComponents.Editors.DoubleInput
            Get
                Return AtticReturnDoubleInput
            End Get
        End Property
        Private ReadOnly Property OpenCrawlspaceOnGradePrimaryAreaTextBox As DevComponents.Editors.DoubleInput
            Get
                Return OpenCrawlSupplyDoubleInput
            End Get
        End Property
        Private ReadOnly Property OpenCrawlspaceOnGradeSecondaryAreaTextBox As DevComponents.Editors.DoubleInput
            Get
                Return OpenCrawlReturnDoubleInput
            End Get
        End Property
        Private ReadOnly Property ClosedCrawlspacePrimaryAreaTextBox As DevComponents.Editors.DoubleInput
            Get
                Return ClosedCrawlSupplyDoubleInput
            End Get
        End Property
        Private ReadOnly Property ClosedCrawlspaceSecondaryAreaTextBox As DevComponents.Editors.DoubleInput
            Get
                Return ClosedCrawlReturnDoubleInput
            End Get
        End Property
        ''' <summary>
        ''' BasementClosedCrawlLabel is read under two names: labelX31 above and BasementLabel here.
        ''' </summary>
        Private ReadOnly Property BasementLabel As DevComponents.DotNetBar.LabelX
            Get
                Return BasementClosedCrawlLabel
            End Get
        End Property
        Private ReadOnly Property BasementPrimaryAreaTextBox As DevComponents.Editors.DoubleInput
            Get
                Return BasementClosedCrawlSupplyDoubleInput
            End Get
        End Property
        Private ReadOnly Property BasementSecondaryAreaTextBox As DevComponents.Editors.DoubleInput
            Get
                Return BasementClosedCrawlReturnDoubleInput
            End Get
        End Property
        Private ReadOnly Property SlabPrimaryAreaTextBox As DevComponents.Editors.DoubleInput
            Get
                Return SupplyUnderSlabSupplyDoubleInput
            End Get
        End Property
        Private ReadOnly Property SlabSecondaryAreaTextBox As DevComponents.Editors.DoubleInput
            Get
                Return SupplyUnderSlabReturnDoubleInput
            End Get
        End Property
        ''' <summary>
        ''' ScenarioTable and cmbScenario are the same ComboBoxEx, so a selection made under one
        ''' name shows under the other.
        ''' </summary>
        Private ReadOnly Property ScenarioTable As DevComponents.DotNetBar.Controls.ComboBoxEx
            Get
                Return ScenarioComboBox
            End Get
        End Property
        ''' <summary>
        ''' CalculateDuctAreasCheckBox, AutomaticCalculateDuctSizesCheckBox and the designer's
        ''' CheckBoxAutoCalcSRArea are one check box. A change to Checked made under any of these
        ''' names raises the handler wired by Handles on the designer field.
        ''' </summary>
        Private ReadOnly Property CalculateDuctAreasCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
            Get
                Return CheckBoxAutoCalcSRArea
            End Get
        End Property
#End Region

    End Class

End Namespace
