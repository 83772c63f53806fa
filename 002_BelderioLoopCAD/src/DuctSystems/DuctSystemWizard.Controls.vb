' The controls the wizard's designer part lays out (its InitializeComponent creates each one).
Namespace DuctSystems

    Partial Class DuctSystemWizard
        Inherits System.Windows.Forms.Form

#Region "Designer controls"
        ''' <summary>
        ''' Holds the components InitializeComponent creates with a container (the tool tip).
        ''' </summary>
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Disposes the designer's components with the form.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Try/Finally makes the base form's Dispose run even when disposing the components
            ' throws, so the form itself and its child controls are still released.
            Try
                ' Components are released only on an explicit Dispose. When disposing is False the
                ' call comes from finalization, where other managed objects may already be gone.
                ' The Nothing check keeps the call from failing when the container was never
                ' created.
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                ' This runs on every path, so the base Form disposes its child controls, the
                ' fields below, after the container has been dealt with.
                MyBase.Dispose(disposing)
            End Try
        End Sub

        ''' <summary>
        ''' Every control field here is WithEvents so that a Handles clause can name it, as the
        ''' CheckedChanged handler in DuctSystemWizard.Pages.vb does. The wizard's FinishButtonClick
        ''' is not wired that way: it is hooked with AddHandler at first Load, to
        ''' WizControlPage4_AfterPageChange.
        ''' </summary>
        Friend WithEvents DuctSystemWizardControl As DevComponents.DotNetBar.Wizard
        ''' <summary>
        ''' This page's BeforePageDisplayed event is hooked to WizControlPage1_AfterPageChange, so
        ''' that handler runs before the page is shown. The same holds for pages two and three.
        ''' </summary>
        Friend WithEvents WizardPageStep1Information As DevComponents.DotNetBar.WizardPage
        ''' <summary>
        ''' Holds page one's rows of labels and inputs.
        ''' </summary>
        Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
        ''' <summary>
        ''' Code reads this note as EncapsulatedAtticTipLabel2. It is a different note from
        ''' EncapsulationNoteLocationLabel on page two.
        ''' </summary>
        Friend WithEvents EncapsulationNoteLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents DuctSystemNameLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents DuctSystemNameTextbox As DevComponents.DotNetBar.Controls.TextBoxX
        Friend WithEvents EncapsulatedAtticLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents PrimaryFloorPlanLabel As DevComponents.DotNetBar.LabelX
        ''' <summary>
        ''' Both floorplan lists get their SelectedIndexChanged handlers only through AddHandler at
        ''' Load, so selection changes made before the form's Load event reach no handler.
        ''' </summary>
        Friend WithEvents PrimaryFloorPlanComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents SecondaryFloorPlanLabel As DevComponents.DotNetBar.LabelX
        ''' <summary>
        ''' Code reads this list under two names, cmbScenario and ScenarioTable, so both code parts
        ''' see one selection. Its SelectedIndexChanged goes to
        ''' ComboDuctDesign_SelectedIndexChanged.
        ''' </summary>
        Friend WithEvents ScenarioComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents SecondaryFloorPlanComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents EncapsulatedAtticCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
        ''' <summary>
        ''' Page two holds a supply and a return input for each duct location, plus label-only
        ''' values for the conditioned space row.
        ''' </summary>
        Friend WithEvents WizardPageStep2Location As DevComponents.DotNetBar.WizardPage
        ''' <summary>
        ''' At run time this panel also receives the crawlspace warning label, in column 0, row 7,
        ''' spanning every column. Adding, removing or reordering rows here moves that warning or
        ''' puts it over another control.
        ''' </summary>
        Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents ConditionedSpaceReturnPercentLabel As DevComponents.DotNetBar.LabelX
        ''' <summary>
        ''' Code reads this label and ConditionedSpaceSupplyLabel under txt-prefixed names. They are
        ''' LabelX controls, so only code sets their text.
        ''' </summary>
        Friend WithEvents ConditionedSpaceReturnLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents AtticDuctLocationTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents AtticDuctLocationLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents AtticDuctLocationComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents ConditionedSpaceSupplyPercentLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents ConditionedSpaceSupplyLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents ConditionedSpaceLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents SupplyPercentLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents ReturnPercentLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents AtticLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents BasementClosedCrawlLabel As DevComponents.DotNetBar.LabelX
        ''' <summary>
        ''' Each location has a supply and a return DoubleInput. DuctSystemWizard.vb reads each one
        ''' as numSupplyPercent_ or numReturnPercent_, and DuctSystemsLogic.vb reads it as a Primary
        ''' or Secondary AreaTextBox, with supply as primary and return as secondary.
        ''' </summary>
        Friend WithEvents AtticSupplyDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents AtticReturnDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents OpenCrawlSupplyDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents OpenCrawlReturnDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents ClosedCrawlSupplyDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents ClosedCrawlReturnDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents BasementClosedCrawlSupplyDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents BasementClosedCrawlReturnDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents SupplyUnderSlabSupplyDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents SupplyUnderSlabReturnDoubleInput As DevComponents.Editors.DoubleInput
        ''' <summary>
        ''' Its Visible follows the controller's EncapsulatedAttic through ShowEncapsulatedAtticTip.
        ''' Its Click is hooked to lblEncapsulatedAtticTip_Click at Load.
        ''' </summary>
        Friend WithEvents EncapsulationNoteLocationLabel As DevComponents.DotNetBar.LabelX
        ''' <summary>
        ''' Page three holds the duct areas and the detail lists.
        ''' </summary>
        Friend WithEvents WizardPageStep3Details As DevComponents.DotNetBar.WizardPage
        Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents DuctAreaReturnMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
        Friend WithEvents DuctAreaSupplyMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
        ''' <summary>
        ''' The Handles clause on CheckBoxAutoCalcSRArea_CheckedChanged needs this field to stay
        ''' WithEvents. That handler sets _preventEvents while the check already equals the
        ''' controller's AutoCalculateDuctAreas, so only a turn made by the user is written.
        ''' </summary>
        Friend WithEvents CheckBoxAutoCalcSRArea As DevComponents.DotNetBar.Controls.CheckBoxX
        ''' <summary>
        ''' Code reads this label as AutoCalculateDuctAreaSizesCheckBox, although it is a LabelX.
        ''' </summary>
        Friend WithEvents AutoCalcSRAreaLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents DuctAreaSupplyLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents DuctInsulationUnitsLabel As DevComponents.DotNetBar.LabelX
        ''' <summary>
        ''' The ComboItem fields that follow a list are that list's fixed entries. Of these lists,
        ''' DuctInsulationComboBoxEx and DuctLeakageComboBoxEx get SelectedIndexChanged handlers at
        ''' Load.
        ''' </summary>
        Friend WithEvents DuctInsulationComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
        Friend WithEvents ReturnGrilleComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents CloseToTheAirHandlerCotaComboItem As DevComponents.Editors.ComboItem
        Friend WithEvents AwayFromTheAirHandlerComboItem As DevComponents.Editors.ComboItem
        Friend WithEvents SupplyOutletComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents CenterofRoomComboItem As DevComponents.Editors.ComboItem
        Friend WithEvents PerimeterComboItem As DevComponents.Editors.ComboItem
        ''' <summary>
        ''' Each risers-and-drops DoubleInput sits with a picture box. Code reads the two pictures
        ''' as PictureBox3 (supply) and PictureBox4 (return).
        ''' </summary>
        Friend WithEvents PictureBoxSupplyRisers As System.Windows.Forms.PictureBox
        Friend WithEvents SupplyRisersDropsDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents PictureBoxReturnRisers As System.Windows.Forms.PictureBox
        Friend WithEvents ReturnRisersDropsDoubleInput As DevComponents.Editors.DoubleInput
        Friend WithEvents ReturnCFMComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents Item1ReturnCFM As DevComponents.Editors.ComboItem
        Friend WithEvents Item2ReturnCFM As DevComponents.Editors.ComboItem
        Friend WithEvents Item3ReturnCFM As DevComponents.Editors.ComboItem
        Friend WithEvents HeatingDischargeTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
        Friend WithEvents VentConfigurationComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents Item1VentConfiguration As DevComponents.Editors.ComboItem
        Friend WithEvents Item2VentConfiguration As DevComponents.Editors.ComboItem
        ''' <summary>
        ''' A change of selection among these five leakage entries runs
        ''' ComboDuctLeakage_SelectedIndexChanged once the form has loaded.
        ''' </summary>
        Friend WithEvents DuctLeakageComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents Item1DuctLeakage As DevComponents.Editors.ComboItem
        Friend WithEvents Item2DuctLeakage As DevComponents.Editors.ComboItem
        Friend WithEvents Item3DuctLeakage As DevComponents.Editors.ComboItem
        Friend WithEvents Item4DuctLeakage As DevComponents.Editors.ComboItem
        Friend WithEvents Item5DuctLeakage As DevComponents.Editors.ComboItem
        Friend WithEvents ReturnGrillePositionLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents DuctInsulationLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents DuctLeakageLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents VentConfigurationLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents AtticConstructionLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents HeatingDischargeLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents TargetReturnCFMLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents SupplyRisersDropsLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents ReturnRisersDropsLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents SupplyOutletPositionLabel As DevComponents.DotNetBar.LabelX
        ''' <summary>
        ''' Code reads this list of ten attic construction entries as cmbAtticOrRoofConstruction.
        ''' </summary>
        Friend WithEvents AtticConstructionComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
        Friend WithEvents Item1AtticConstruction As DevComponents.Editors.ComboItem
        Friend WithEvents Item2AtticConstruction As DevComponents.Editors.ComboItem
        Friend WithEvents Item3AtticConstruction As DevComponents.Editors.ComboItem
        Friend WithEvents Item4AtticConstruction As DevComponents.Editors.ComboItem
        Friend WithEvents Item5AtticConstruction As DevComponents.Editors.ComboItem
        Friend WithEvents Item6AtticConstruction As DevComponents.Editors.ComboItem
        Friend WithEvents Item7AtticConstruction As DevComponents.Editors.ComboItem
        Friend WithEvents Item8AtticConstruction As DevComponents.Editors.ComboItem
        Friend WithEvents Item9AtticConstruction As DevComponents.Editors.ComboItem
        Friend WithEvents Item10AtticConstruction As DevComponents.Editors.ComboItem
        ''' <summary>
        ''' Code reads this label as labelX2, the return counterpart of labelX1
        ''' (DuctAreaSupplyLabel).
        ''' </summary>
        Friend WithEvents DuctAreaReturnLabel As DevComponents.DotNetBar.LabelX
#End Region

    End Class

End Namespace
