' Declares the controls and working state of a Windows Forms dialog for entering the inputs of one
' quick design area. The inputs include the room name, areas, heights, space above and below,
' construction assemblies, foundation and insulation values, temperatures and a manual heat loss.
' Controls are grouped into general, construction and heat-loss tab pages, with OK and cancel
' buttons. The constructor only runs InitializeComponent, so the area, storage, panel structure
' and R-value fields stay unassigned until other class code sets them.
Imports Belderio.CAD.Document
Imports Belderio.Radiant
Imports Belderio.Units

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class QuickDesignAreaForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Hosts the tab pages declared just below, which split the dialog's inputs into general,
    ''' heat-loss and construction groups.
    ''' </summary>
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTabPage As System.Windows.Forms.TabPage
    Friend WithEvents HeatlossTab As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Its type is resolved through the namespaces imported at the top of the file, since the
    ''' declaration gives no namespace qualifier.
    ''' </summary>
    Friend WithEvents HeatlossSummaryControl1 As HeatlossSummaryControl
    ''' <summary>
    ''' Every control is declared WithEvents, so any method in the class can attach to its events
    ''' with a Handles clause instead of AddHandler.
    ''' </summary>
    Friend WithEvents OkButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Named MyCancelButton, not CancelButton, because a field named CancelButton would shadow the
    ''' inherited Form.CancelButton property.
    ''' </summary>
    Friend WithEvents MyCancelButton As System.Windows.Forms.Button
    Friend WithEvents ConstructionTabPage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Each construction input below uses the same BuildingConstructionInputTextBox type, one each
    ''' for unheated floor, skylight, roof, door, window and wall.
    ''' </summary>
    Friend WithEvents UnheatedFloorConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents SkylightConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' Private, unlike most of its Friend neighbours, so only this class can reach it; Friend
    ''' members are open to any code in the same assembly.
    ''' </summary>
    Private WithEvents RoofConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents DoorConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents WindowConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents WallConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Private WithEvents UnheatedFloorsNote As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' Takes a measurement value, the same MeasureInputTextBox type used for the other numeric
    ''' inputs on the form.
    ''' </summary>
    Private WithEvents SLabInsualtionMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SlabTypeTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' Groups the basement type, floor and wall insulation and above-grade height inputs, so the
    ''' whole basement block can be handled as one container.
    ''' </summary>
    Friend WithEvents BasementPanel As System.Windows.Forms.Panel
    Friend WithEvents BasementFloorInsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Private WithEvents BasementFloorInsulationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BasementTypeTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' Container for slab-on-grade inputs, paired with BasementPanel for the other foundation kind.
    ''' </summary>
    Friend WithEvents SlabOnGradePanel As System.Windows.Forms.Panel
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RoomNameTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Private WithEvents DepthBelowGradePanel As System.Windows.Forms.Panel
    Private WithEvents DepthBelowGradeInputBox As Belderio.UI.MeasureInputTextBox
    Private WithEvents AreaLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Private WithEvents RoomAreaInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpaceBelowPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' A DotNetBar ComboBoxEx holds the space-below choice; SpaceAboveCombo is its counterpart for
    ''' the space above.
    ''' </summary>
    Friend WithEvents SpaceBelowCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpaceAbovePanel As System.Windows.Forms.Panel
    Private WithEvents SpaceAboveCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Private WithEvents HeightPanel As System.Windows.Forms.Panel
    Private WithEvents RoomHeightInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SkylightPanel As System.Windows.Forms.Panel
    Private WithEvents SkylightAreaInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ManualHeatLossPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Sits on ManualHeatLossPanel next to ManualHeatLossInputBox; ExposedCeilingAreaResetButton is
    ''' the matching button for the ceiling area.
    ''' </summary>
    Private WithEvents HeatLossResetButton As System.Windows.Forms.Button
    Private WithEvents ManualHeatLossInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BasementHeightAboveGradePanel As System.Windows.Forms.Panel
    Friend WithEvents BasementHeightAboveGradeTextBox As Belderio.UI.MeasureInputTextBox
    Private WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Private WithEvents FloorCoveringPanel As System.Windows.Forms.Panel
    Private WithEvents FloorCoveringInputBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Private WithEvents FloorCoveringLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents MaxSurfaceTempPanel As System.Windows.Forms.Panel
    Private WithEvents MaxSurfaceTempTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents MaxSurfaceTempLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents HeatingDesignTempPanel As System.Windows.Forms.Panel
    Private WithEvents HeatingDesignTempTextBox As Belderio.UI.MeasureInputTextBox
    Private WithEvents HeatingDesignTempLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents HeatedAreaPanel As System.Windows.Forms.Panel
    Private WithEvents HeatedAreaInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX23 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BasementWallInsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Private WithEvents BasementWallInsulationLabelX As DevComponents.DotNetBar.LabelX
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents CeilingAreaPanel As System.Windows.Forms.Panel
    Friend WithEvents CeilingAreaInputBox As Belderio.UI.MeasureInputTextBox
    Private WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Private WithEvents ExposedCeilingAreaResetButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Embeds a WebBrowser, so this summary is shown as HTML rather than through the DotNetBar
    ''' labels used elsewhere.
    ''' </summary>
    Private WithEvents CSASummaryWebBrowser As System.Windows.Forms.WebBrowser
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' Foundation settings come from a dedicated CSA2012FoundationSettingsControl rather than from
    ''' individual text boxes on this form.
    ''' </summary>
    Friend WithEvents CsABasementSettingsControl As Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl
    Private WithEvents SuspendedPanelInsulationPanel As System.Windows.Forms.Panel
    Private WithEvents SuspendedPanelInsMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Private WithEvents SuspendedPanelInsulationLabelX As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' A LinkLabel reports clicks through LinkClicked, which can be handled here because it is
    ''' declared WithEvents.
    ''' </summary>
    Private WithEvents SuspendedPanelApplyAllLinkLabel As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' No initializer and not set by New, so it stays Nothing until class code assigns it; any
    ''' earlier use fails.
    ''' </summary>
    Private quickDesignArea As QuickDesignArea
    Private storage As Belderio.Library.Storage
    Private radiantPanelStructure As RadiantPanelStructure
    ''' <summary>
    ''' Roof and wall R-values are held as typed measures in UnitRValue, so the unit travels with
    ''' the number.
    ''' </summary>
    Private _constructionHeatLoss_Roof As Measure(Of UnitRValue)
    Private _constructionHeatLoss_Wall As Measure(Of UnitRValue)
    ''' <summary>
    ''' Explicitly False, which is also the Boolean default, so the flag starts cleared for each new
    ''' form.
    ''' </summary>
    Private _programChange As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run before any control field is touched, because until then every
    ''' control field is Nothing.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
End Class
