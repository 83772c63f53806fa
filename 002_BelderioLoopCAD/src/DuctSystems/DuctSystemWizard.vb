' Runs a multi-page form that creates a new duct system or edits an existing one. A controller
' object holds every value, and the form only fills, shows and binds controls to it. The Load
' handler builds the controller, fills each page's combo boxes, then binds the first page. On each
' page change, that page's bindings are cleared, dependent controls are refreshed, and the
' bindings are added again. The _isLoading flag is checked by the selection handlers, so list and
' selection changes made by code are not written back to the controller. The last page change
' closes the form with an OK result.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.DuctSystems
Imports Belderio.LoopCAD.DuctSystems.Controls
Imports Belderio.HeatLoss.ManualJ.Constants
Imports Belderio.HeatLoss.ManualJ.Constants.EitherOrValue
Imports Belderio.HeatLoss.ManualJ.DuctLoads
Imports Belderio.Units
Imports Belderio.Units.Input
Imports Belderio.EnumHelper
Imports Enumerations = Belderio.HeatLoss.ManualJ.DuctLoads

Namespace DuctSystems
Partial Friend Class DuctSystemWizard
    Inherits System.Windows.Forms.Form

    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolTipRiserDrops As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' WithEvents lets the Handles clause below follow whichever controller instance is assigned
    ''' here, so the one created in Load raises AtticEncapsulatedValueChanged into this form.
    ''' </summary>
    Private WithEvents DuctSystemController As DuctSystemController
    Private EncapsulatedAtticTip As String
    Private _documentFloorplanCollection As DocumentFloorplanCollection
    Private _mjductSystemsCollection As MJDuctSystemsCollection
    Private _ductSystem As MJDuctSystem = Nothing
    ''' <summary>
    ''' Starts True because InitializeComponent and InitializeLists set DataSource and selections,
    ''' which raise selection-change events. Those events must return early until Load clears this
    ''' flag.
    ''' </summary>
    Private _isLoading As Boolean = True

    ''' <summary>
    ''' Passing a duct system means that system is edited. Passing Nothing, through the two-argument
    ''' overload, means a new one is built from the collection. The choice is made later in Load,
    ''' not here.
    ''' </summary>
    Public Sub New(ByVal floorplans As DocumentFloorplanCollection, ByVal ductSystems As MJDuctSystemsCollection, ByVal ductSystem As MJDuctSystem)
        _documentFloorplanCollection = floorplans
        _mjductSystemsCollection = ductSystems
        _ductSystem = ductSystem
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitializeText()
        ' Both picture boxes get the same tip text, which is held in EncapsulatedAtticTip.
        ToolTipRiserDrops.SetToolTip(PictureBox3, EncapsulatedAtticTip)
        ToolTipRiserDrops.SetToolTip(PictureBox4, EncapsulatedAtticTip)
    End Sub

    Public Sub New(ByVal floorplans As DocumentFloorplanCollection, ByVal ductSystems As MJDuctSystemsCollection)
        Me.New(floorplans, ductSystems, Nothing)
    End Sub

    Private Sub DuctSystemWizard_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' An existing system gives a controller seeded from it. Otherwise the controller gets the
        ' whole system collection to build a new one.
        If _ductSystem IsNot Nothing Then
            Me.DuctSystemController = New DuctSystemController(_ductSystem, _documentFloorplanCollection)
        Else
            Me.DuctSystemController = New DuctSystemController(_documentFloorplanCollection, _mjductSystemsCollection)
        End If

        ' Lists must be filled before any selection or binding is applied, because the binding
        ' steps select items by value from these data sources.
        InitializeLists()

        ' Cleared before the first binding pass so that later user selections reach the
        ' controller. CreateDataBindingsForSystemTab raises it again while it sets selections.
        _isLoading = False

        ExecuteBindingsAndInitializations()
    End Sub

    ''' <summary>
    ''' Read only after the form has loaded, because the controller is created in the Load handler.
    ''' Once the last page closes the form with OK, this returns the system the controller built or
    ''' edited.
    ''' </summary>
    Public ReadOnly Property DuctSystemGeneratedByWizard() As MJDuctSystem
        Get
            Return Me.DuctSystemController.DuctSystem
        End Get
    End Property

    Private Sub InitializeText()
        Me.Wizard1.HeaderImage = My.Resources.floorplan

        Me.WizControlPage1.PageTitle = "Duct System Information"
        Me.WizControlPage1.PageDescription = "This duct system wizard will guide you through adding a new duct system to the project. Please enter general information on this step."

        Me.WizControlPage2.PageTitle = "Duct Locations"
        Me.WizControlPage2.PageDescription = "Specify, by percentage, where the ducts will be located."

        Me.WizControlPage3.PageTitle = "Duct System Details"
        Me.WizControlPage3.PageDescription = "Specify details for the duct system."

        Me.DuctSystemNameLabel.Text = "Duct System Name:"
        Me.labelX6.Text = "Primary Floor Plan:"
        Me.labelX5.Text = "Secondary Floor Plan:"
        Me.ScenarioLabel.Text = "Scenario:"
        Me.labelX3.Text = "Encapsulated Attic System:"
        Me.EncapsulatedAtticTipLabel2.Text = "Note: When the duct system is specified as an encapsulated attic the entire system is located in the attic, none in conditioned space, and can only service a single floorplan."

        Me.labelX11.Text = "Supply %"
        Me.labelX12.Text = "Return %"
        Me.labelX21.Text = "Attic / On Roof"
        Me.labelX23.Text = "Attic Duct Location"
        Me.OpenCrawlspaceLabel.Text = "Open Crawlspace"
        Me.ClosedCrawlspaceLabel.Text = "Closed Crawlspace"
        Me.labelX31.Text = "Basement/Closed Crawlspace"
        Me.SupplyUnderSlabLabel.Text = "Supply Under Slab"
        Me.ConditionedSpaceLabel.Text = "Conditioned Space"
        Me.EncapsulatedAtticTipLabel1.Text = "Note: When the duct system is specified as an encapsulated attic the entire system is located in the attic, none in conditioned space, and can only service a single floorplan."
        Me.AutoCalculateDuctAreaSizesCheckBox.Text = "Automatically calculate duct supply/return area"
        Me.labelX1.Text = "Duct System Area (Supply):"
        Me.labelX2.Text = "Duct System Area (Return):"
        Me.labelX11111.Text = "Duct Insulation:"
        ' The R-value units text comes from the shared unit templates, so the label follows the
        ' active unit setting instead of fixed text.
        Me.labelX3111111.Text = LoopCADAddOnBase.UnitTemplates.RValueTemplate.UnitsText()
        Me.labelX1111111.Text = "Duct Leakage:"
        Me.labelX11111111.Text = "Vent Configuration:"
        Me.labelX1111114.Text = "Construction:"
        Me.labelX1111115.Text = "Heating Discharge Temperature:"
        Me.lblTargetReturnCFM.Text = "Target Return CFM:"
        Me.lblSupplyRisersDrops.Text = "Unconditioned Supply Risers/Drops:"
        Me.lblReturnRisersDrops.Text = "Unconditioned Return Risers/Drops:"
        Me.lblSupplyOutletPosition.Text = "Supply Outlet Position:"
        Me.lblReturnGrillePosition.Text = "Return Grille Position:"
    End Sub

    ''' <summary>
    ''' Fills list sources only. Bindings and selections are applied per page by the Create...
    ''' methods.
    ''' </summary>
    Private Sub InitializeLists()
        InitializeSystemTab()
        InitializeDuctLocationsTab()
        InitializeDetailsTab()
    End Sub

    Private Sub InitializeSystemTab()
        Me.cmbPrimaryFloorplan.DisplayMember = "Name"
        Me.cmbPrimaryFloorplan.ValueMember = "ID"
        Me.cmbPrimaryFloorplan.DataSource = Me.DuctSystemController.Lists.GetPrimaryFloorplans() ' Each primary floorplan is chosen by its ID and shown by its Name.

        Me.cmbSecondaryFloorplan.DisplayMember = "Name"
        Me.cmbSecondaryFloorplan.ValueMember = "ID"
        ' The secondary list depends on the primary floorplan, so it is looked up by the
        ' controller's current primary ID. cmbPrimaryFloorplan_SelectedIndexChanged rebuilds it
        ' when the primary changes.
        Me.cmbSecondaryFloorplan.DataSource = Me.DuctSystemController.Lists(Me.DuctSystemController.PrimaryFloorplan.ID)
        Me.cmbScenario.DataSource = Me.DuctSystemController.Lists.GetScenarios() ' Each scenario is chosen by its Key and shown by its Value.
        Me.cmbScenario.DisplayMember = "Value"
        Me.cmbScenario.ValueMember = "Key"
    End Sub

    ''' <summary>
    ''' Paired with CreateDataBindingsForSystemTab. WinForms throws if a second binding targets the
    ''' same control property, so these must be cleared before re-binding.
    ''' </summary>
    Private Sub RemoveDataBindingsForSystemTab()
        Me.txtDuctSystemName.DataBindings.Clear()
        Me.chkAtticEncapsulated.DataBindings.Clear()
        Me.cmbScenario.DataBindings.Clear()
    End Sub

    Private Sub CreateDataBindingsForSystemTab()
        ' Selections below are set in code rather than bound. Raising the flag makes the floorplan
        ' and scenario handlers return early, so they don't rebuild lists or write the same values
        ' back.
        _isLoading = True
        Me.txtDuctSystemName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DuctSystemController, "DuctSystemName", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAtticEncapsulated.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.DuctSystemController, "EncapsulatedAttic", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        ' Selected by ID because InitializeSystemTab set ValueMember to "ID".
        Me.cmbPrimaryFloorplan.SelectedValue = Me.DuctSystemController.PrimaryFloorplan.ID

        Me.cmbSecondaryFloorplan.SelectedValue = Me.DuctSystemController.SecondaryFloorplan.ID
        Me.cmbScenario.SelectedValue = Me.DuctSystemController.Scenario
        _isLoading = False
    End Sub

    ''' <summary>
    ''' Only the attic-location list is filled here. The percentage spinners get their values
    ''' through bindings when page two is shown.
    ''' </summary>
    Private Sub InitializeDuctLocationsTab()
        Me.cmbLocationOfAttic.DataSource = Me.DuctSystemController.Lists.GetAtticDuctLocations()
        Me.cmbLocationOfAttic.DisplayMember = "Value"
        Me.cmbLocationOfAttic.ValueMember = "Key"
    End Sub

    ''' <summary>
    ''' Paired with CreateDataBindingsForDuctLocationsTab. It is called before each re-bind so that
    ''' no control gets two bindings on "Value" or "Text".
    ''' </summary>
    Private Sub RemoveDataBindingsForDuctLocationsTab()
        Me.cmbLocationOfAttic.DataBindings.Clear()
        Me.numSupplyPercent_Attic.DataBindings.Clear()
        Me.numReturnPercent_Attic.DataBindings.Clear()
        Me.numSupplyPercent_OpenCrawlspace.DataBindings.Clear()
        Me.numReturnPercent_OpenCrawlspace.DataBindings.Clear()
        Me.numSupplyPercent_ClosedCrawlspace.DataBindings.Clear()
        Me.numReturnPercent_ClosedCrawlspace.DataBindings.Clear()
        Me.numSupplyPercent_BasementClosedCrawlspace.DataBindings.Clear()
        Me.numReturnPercent_BasementClosedCrawlspace.DataBindings.Clear()
        Me.numSupplyPercent_SupplyUnderSlab.DataBindings.Clear()
        Me.numReturnPercent_SupplyUnderSlab.DataBindings.Clear()
        Me.txtSupplyPercent_Conditionedspace.DataBindings.Clear()
        Me.txtReturnPercent_ConditionedSpace.DataBindings.Clear()
    End Sub

    Private Sub CreateDataBindingsForDuctLocationsTab()
        ' OnPropertyChanged pushes each edit to the controller right away, so page three can read
        ' the attic percentages when it is entered.
        Me.cmbLocationOfAttic.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.DuctSystemController, "AtticDuctLocation", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numSupplyPercent_Attic.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "SupplyPercent_Attic", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numReturnPercent_Attic.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "ReturnPercent_Attic", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numSupplyPercent_OpenCrawlspace.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "SupplyPercent_OpenCrawlspace", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numReturnPercent_OpenCrawlspace.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "ReturnPercent_OpenCrawlspace", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numSupplyPercent_ClosedCrawlspace.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "SupplyPercent_ClosedCrawlspace", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numReturnPercent_ClosedCrawlspace.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "ReturnPercent_ClosedCrawlspace", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numSupplyPercent_BasementClosedCrawlspace.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "SupplyPercent_BasementClosedCrawlspace", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numReturnPercent_BasementClosedCrawlspace.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "ReturnPercent_BasementClosedCrawlspace", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numSupplyPercent_SupplyUnderSlab.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "SupplyPercent_SupplyUnderSlab", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numReturnPercent_SupplyUnderSlab.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "ReturnPercent_SupplyUnderSlab", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        ' Conditioned-space shares are bound to a text box's Text rather than a numeric spinner,
        ' so they show whatever the controller reports.
        Me.txtSupplyPercent_Conditionedspace.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DuctSystemController, "SupplyPercent_ConditionedSpace", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtReturnPercent_ConditionedSpace.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DuctSystemController, "ReturnPercent_ConditionedSpace", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    Private Sub InitializeDetailsTab()
        ' ValueMember is RawValue, so SelectedValue yields the raw insulation value rather than
        ' the list item.
        Me.cmbDuctInsulation.ValueMember = "RawValue"
        Me.cmbDuctInsulation.DataSource = Me.DuctSystemController.Lists.GetDuctInsulations(LoopCADAddOnBase.UnitTemplates)

        ' Any location other than Attic gets the on-roof wording. WizControlPage3_AfterPageChange
        ' rewrites this label each time page three is entered.
        If Me.DuctSystemController.AtticDuctLocation = Enumerations.DuctLocation.Attic Then
            Me.labelX1111114.Text = "AtticConstruction:"
        Else
            Me.labelX1111114.Text = "On RoofConstruction:"
        End If

        ' Leakage items are shown by their ToString text and selected by their ID.
        Me.cmbductLeakage.DisplayMember = "ToString"
        Me.cmbductLeakage.ValueMember = "ID"

        Me.cmbductLeakage.DataSource = Me.DuctSystemController.Lists.GetDuctLeakages()
        Me.cmbVentConfiguration.DataSource = Me.DuctSystemController.Lists.GetVentConfigurations()
        Me.cmbVentConfiguration.DisplayMember = "Value"
        Me.cmbVentConfiguration.ValueMember = "Key"

        ' The construction choices depend on the attic duct location, so this list is re-fetched
        ' on page three if the location has changed.
        Me.cmbAtticOrRoofConstruction.DataSource = Me.DuctSystemController.Lists.GetAtticOrRoofConstructions(Me.DuctSystemController.AtticDuctLocation)
        Me.cmbTargetReturnCFM.DataSource = Me.DuctSystemController.Lists.GetTargetReturnCFMs()

        Me.cmbSupplyOutletPosition.DataSource = Me.DuctSystemController.Lists.GetSupplyOutletPositions()
        Me.cmbSupplyOutletPosition.DisplayMember = "Value"
        Me.cmbSupplyOutletPosition.ValueMember = "Key"

        Me.cmbReturnGrillePosition.DataSource = Me.DuctSystemController.Lists.GetReturnGrillePositions()
        Me.cmbReturnGrillePosition.DisplayMember = "Value"
        Me.cmbReturnGrillePosition.ValueMember = "Key"
    End Sub

    ''' <summary>
    ''' Clears all page-three bindings, including the area text boxes. That lets
    ''' SetControlStateForAutoCalculateAreas bind them again, or leave them unbound, without
    ''' duplicates.
    ''' </summary>
    Private Sub RemoveDataBindingsForDetailsTab()
        Me.AutomaticCalculateDuctSizesCheckBox.DataBindings.Clear()
        Me.txtDuctSystemSupplyArea.DataBindings.Clear()
        Me.txtDuctSystemReturnArea.DataBindings.Clear()
        Me.cmbductLeakage.DataBindings.Clear()
        Me.cmbDuctInsulation.DataBindings.Clear()
        Me.cmbVentConfiguration.DataBindings.Clear()
        Me.cmbAtticOrRoofConstruction.DataBindings.Clear()
        Me.ctlDischargeTemperature.DataBindings.Clear()
        Me.cmbTargetReturnCFM.DataBindings.Clear()
        Me.cmbSupplyOutletPosition.DataBindings.Clear()
        Me.cmbReturnGrillePosition.DataBindings.Clear()
        Me.numSupplyRisersDrops.DataBindings.Clear()
        Me.numReturnRisersDrops.DataBindings.Clear()
    End Sub

    Private Sub CreateDataBindingsForDetailsTab()
        ' Leakage and insulation are selected in code, not bound. The selection handlers write
        ' them back, and the leakage handler skips the write when the ID already matches.
        Me.cmbductLeakage.SelectedValue = Me.DuctSystemController.DuctLeakage.ID
        ComboDuctInsulation_SetSelectedItem()
        ' Set directly, then the area boxes are enabled or disabled to match. The checkbox is not
        ' bound here.
        Me.AutomaticCalculateDuctSizesCheckBox.Checked = Me.DuctSystemController.AutoCalculateDuctAreas
        SetControlStateForAutoCalculateAreas()
        Me.cmbVentConfiguration.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.DuctSystemController, "VentConfiguration", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbAtticOrRoofConstruction.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.DuctSystemController, "AtticConstruction", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        ' Uses the control's own BindValue with a measure template, rather than a Binding object,
        ' so the value passes through that template.
        Me.ctlDischargeTemperature.BindValue(Me.DuctSystemController, "HeatingDischargeTemperature", LoopCADAddOnBase.MeasureInputTemplates.OutdoorCoolingTempTemplate())
        Me.cmbTargetReturnCFM.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.DuctSystemController, "TargetReturnCFM", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbSupplyOutletPosition.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.DuctSystemController, "SupplyOutletPosition", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbReturnGrillePosition.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.DuctSystemController, "ReturnGrillePosition", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numSupplyRisersDrops.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "SupplyRisersDrops", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.numReturnRisersDrops.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DuctSystemController, "ReturnRisersDrops", False, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    ''' <summary>
    ''' When auto-calculation is off, the area boxes are enabled and tied to the override
    ''' properties. When it is on, they are cleared, disabled and left unbound, so no override is
    ''' sent to the controller.
    ''' </summary>
    Private Sub SetControlStateForAutoCalculateAreas()
        If DuctSystemController.AutoCalculateDuctAreas = False Then
            Me.txtDuctSystemSupplyArea.Enabled = True
            Me.txtDuctSystemReturnArea.Enabled = True
            Me.labelX1.Enabled = True
            Me.labelX2.Enabled = True
            Me.txtDuctSystemSupplyArea.BindValue(Me.DuctSystemController, "DuctSystemAreaSupplyOverride", LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero)
            Me.txtDuctSystemReturnArea.BindValue(Me.DuctSystemController, "DuctSystemAreaReturnOverride", LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero)
        Else
            Me.txtDuctSystemSupplyArea.Template = LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero
            Me.txtDuctSystemReturnArea.Template = LoopCADAddOnBase.MeasureInputTemplates.AreaInputTemplateAllowZero
            ' Setting Nothing blanks the box. The template is assigned first so the empty value
            ' goes through the same area template the bound case uses.
            Me.txtDuctSystemSupplyArea.SetValue(Nothing)
            Me.txtDuctSystemReturnArea.SetValue(Nothing)
            Me.labelX1.Enabled = False
            Me.labelX2.Enabled = False
            Me.txtDuctSystemSupplyArea.Enabled = False
            Me.txtDuctSystemReturnArea.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Selects the item whose RawValue equals the controller's insulation. The loop doesn't stop at
    ''' the first match, so with duplicates the last matching index stays selected. With no match,
    ''' the selection is left as it was.
    ''' </summary>
    Private Sub ComboDuctInsulation_SetSelectedItem()
        Dim ductInsulationListItem As DuctInsulationListItem

        For index As Integer = 0 To Me.cmbDuctInsulation.Items.Count - 1
            ductInsulationListItem = CType(Me.cmbDuctInsulation.Items(index), DuctInsulationListItem)

            If ductInsulationListItem.RawValue = Me.DuctSystemController.DuctInsulation Then
                Me.cmbDuctInsulation.SelectedIndex = index
            End If
        Next
    End Sub

    Private Sub WizControlPage1_AfterPageChange(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.WizardCancelPageChangeEventArgs)
        ' Re-runs the first page's full clear-and-bind pass each time the page is entered, so it
        ' picks up any controller changes made on other pages.
        If _isLoading = True Then Return
        ExecuteBindingsAndInitializations()
    End Sub

    Private Sub WizControlPage2_AfterPageChange(sender As Object, e As DevComponents.DotNetBar.WizardCancelPageChangeEventArgs)
        If _isLoading = True Then Return
        ' Order matters: clear the old bindings, update the location controls and tip, then bind
        ' again so the new bindings read the current controller values.
        RemoveDataBindingsForDuctLocationsTab()
        ShowEncapsulatedAtticTip()
        UpdateDuctLocationControls()
        CreateDataBindingsForDuctLocationsTab()
    End Sub

    Private Sub WizControlPage3_AfterPageChange(sender As Object, e As DevComponents.DotNetBar.WizardCancelPageChangeEventArgs)
        If _isLoading = True Then Return
        RemoveDataBindingsForDetailsTab()
        ' The construction row is shown if either attic share is above zero. For example, supply 0
        ' and return 15 shows it, while 0 and 0 hides it and leaves its list as it was.
        Dim showInfo As Boolean = (DuctSystemController.SupplyPercent_Attic > 0.0R) Or (DuctSystemController.ReturnPercent_Attic > 0.0R)
        Me.labelX1111114.Visible = showInfo
        Me.cmbAtticOrRoofConstruction.Visible = showInfo
        If showInfo = True Then
            ' Only Attic and OnRoof change the label. Any other location keeps the text it already
            ' had.
            If Me.DuctSystemController.AtticDuctLocation = Enumerations.DuctLocation.Attic Then
                Me.labelX1111114.Text = "Attic Construction"
            ElseIf Me.DuctSystemController.AtticDuctLocation = Enumerations.DuctLocation.OnRoof Then
                Me.labelX1111114.Text = "On Roof Construction"
            End If
            ' We need to change the list of Attic or On Roof constructions IF the location of the Attic changes between either "OnRoof" or "Attic".
            Me.cmbAtticOrRoofConstruction.DataSource = Me.DuctSystemController.Lists.GetAtticOrRoofConstructions(Me.DuctSystemController.AtticDuctLocation)
        End If
        ' Re-binding comes after the construction list is replaced, so the SelectedItem binding
        ' matches against the new list.
        CreateDataBindingsForDetailsTab()
    End Sub

    Private Sub WizControlPage4_AfterPageChange(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' Setting DialogResult to OK before closing tells the caller to read
        ' DuctSystemGeneratedByWizard.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lblEncapsulatedAtticTip_Click(sender As Object, e As EventArgs)
        ShowEncapsulatedAtticTip()
    End Sub

    ''' <summary>
    ''' The event arguments are ignored. The parameterless overload reads EncapsulatedAttic from the
    ''' controller again.
    ''' </summary>
    Private Sub ShowHideRelevantEncapsulatedAtticControls(datasource As DuctSystemController, encapsulatedAttic As Boolean) Handles DuctSystemController.AtticEncapsulatedValueChanged
        ShowHideRelevantEncapsulatedAtticControls()
    End Sub

    Private Sub cmbPrimaryFloorplan_SelectedIndexChanged(sender As Object, e As EventArgs)
        If _isLoading = True Then Return
        ' Raised during the rebuild so that replacing the secondary and scenario data sources
        ' doesn't run their handlers and write back part-way values.
        _isLoading = True
        ' Looks the floorplan up by the ID held in SelectedValue, because ValueMember is "ID".
        Me.DuctSystemController.PrimaryFloorplan = Me.DuctSystemController.Lists.GetPrimaryFloorplans()(Me.cmbPrimaryFloorplan.SelectedValue)
        Me.cmbSecondaryFloorplan.DataSource = Me.DuctSystemController.Lists(Me.DuctSystemController.PrimaryFloorplan.ID)
        ' The secondary selection is taken back from the controller after the primary is assigned,
        ' so the controller decides which secondary goes with the new primary.
        Me.cmbSecondaryFloorplan.SelectedValue = Me.DuctSystemController.SecondaryFloorplan.ID
        Me.cmbScenario.DataSource = Me.DuctSystemController.Lists.GetScenarios()
        Me.cmbScenario.SelectedValue = Me.DuctSystemController.Scenario
        UpdateScenarioControls()
        _isLoading = False
    End Sub

    Private Sub cmbSecondaryFloorplan_SelectedIndexChanged(sender As Object, e As EventArgs)
        If _isLoading = True Then Return
        _isLoading = True
        ' The secondary is looked up in the list for the current primary, by the ID the user
        ' chose.
        Me.DuctSystemController.SecondaryFloorplan = Me.DuctSystemController.Lists(Me.DuctSystemController.PrimaryFloorplan.ID)(Me.cmbSecondaryFloorplan.SelectedValue)
        Me.cmbScenario.DataSource = Me.DuctSystemController.Lists.GetScenarios()
        Me.cmbScenario.SelectedValue = Me.DuctSystemController.Scenario
        UpdateScenarioControls()
        _isLoading = False
    End Sub

    Private Sub ComboDuctLeakage_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If _isLoading = True Then Return
        Dim ductLeakageID As String = CType(Me.cmbductLeakage.SelectedItem, Belderio.HeatLoss.ManualJ.DuctLoads.JDuctLeakage).ID
        ' Does nothing when the chosen ID already matches. This covers the selection set in code
        ' by CreateDataBindingsForDetailsTab. Otherwise the item with that ID is found in the data
        ' source; if several share it, the last one found is assigned.
        If Not ductLeakageID = Me.DuctSystemController.DuctLeakage.ID Then
            For Each ductLeakage As JDuctLeakage In CType(Me.cmbductLeakage.DataSource, List(Of JDuctLeakage))
                If ductLeakage.ID = ductLeakageID Then
                    Me.DuctSystemController.DuctLeakage = ductLeakage
                End If
            Next
        End If
    End Sub

    Private Sub ComboDuctDesign_SelectedIndexChanged(sender As Object, e As EventArgs)
        If _isLoading = True Then Return
        ' Scenario items are pairs of an enum key and display text. The key is boxed, converted to
        ' its integer, then cast to JFloorplanScenario. For example, a key whose underlying value
        ' is 2 becomes the scenario with value 2.
        Dim idn As KeyValuePair(Of System.Enum, String) = CType(Me.cmbScenario.SelectedItem, KeyValuePair(Of System.Enum, String))
        Dim scenario As JFloorplanScenario = CType(CInt(CObj(idn.Key)), JFloorplanScenario)
        Me.DuctSystemController.Scenario = scenario
    End Sub

    Private Sub ComboDuctInsulation_SelectedIndexChanged(sender As Object, e As EventArgs)
        If _isLoading = True Then Return
        ' SelectedValue holds the value named by ValueMember "RawValue".
        Dim ductInsulationListItem As DuctInsulationListItem = CType(Me.cmbDuctInsulation.SelectedValue, DuctInsulationListItem)
        Me.DuctSystemController.DuctInsulation = ductInsulationListItem.RawValue
    End Sub

    ''' <summary>
    ''' Clears first, then sets control visibility, then binds again. The scenario controls are
    ''' refreshed last, after the bound values are in place.
    ''' </summary>
    Private Sub ExecuteBindingsAndInitializations()
        RemoveDataBindingsForSystemTab()
        ShowHideRelevantEncapsulatedAtticControls()
        CreateDataBindingsForSystemTab()
        UpdateScenarioControls()
    End Sub

    Private Sub ShowHideRelevantEncapsulatedAtticControls()
        Dim encapsulatedAttic As Boolean = Me.DuctSystemController.EncapsulatedAttic
        Me.EncapsulatedAtticTipLabel2.Visible = encapsulatedAttic

        ' An encapsulated attic serves only one floorplan, so the secondary floorplan label and
        ' combo are disabled while it is set. The note label is shown only in that case.
        Me.labelX5.Enabled = Not encapsulatedAttic
        Me.cmbSecondaryFloorplan.Enabled = Not encapsulatedAttic
    End Sub

End Class

End Namespace
