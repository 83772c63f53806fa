' Shows a read-only summary of a CAD project as a wizard property page and lets the user save the
' project as a template. Initialize checks whether the radiant defaults mark the project as snow
' melt and fills one of two table panels. It then stores the document and configuration.
' FinalizeProject returns that same document unchanged, so this page edits nothing. The template
' and defaults handlers act on the stored document, so they depend on Initialize having run first.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Radiant
Imports Belderio.LoopCAD.CustomControls
Imports Belderio.LoopCAD.PropertyControls.SnowMeltLoadCalculation
Imports Belderio.LoopCAD.ProjectTemplates
Imports Belderio.LoopCAD.Configuration

Namespace PropertyControls.ProjectSummary
Public Class ProjectSummaryControl
    Inherits UserControl
    Implements IPropertyPageUserControl

    Private _Document As CADDocument
    Private _Configuration As ApplicationConfiguration


    Public Sub Initialize(project As CADDocument, config As ApplicationConfiguration, simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
        ' The summary is filled from the parameter before the fields are set, so the two update
        ' methods never read _Document.
        If project.RadiantDesignDefaults.IsSnowMeltProject Then
            UpdateSnowMeltSummaryInfo(project)
        Else
            UpdateNewProjectSummaryInfo(project)
        End If
        ' Stays Nothing until Initialize runs. FinalizeProject and both save handlers read it.
        _Document = project
        _Configuration = config
    End Sub


    Private Sub UpdateNewProjectSummaryInfo(caddocument As CADDocument)
        SnowMeltSummaryTablePanel.Visible = False
        RadiantSummaryTablePanel.Visible = True

        ' Every value label is blanked first, so fields skipped below keep no text from an earlier
        ' Initialize. One example is the floorplan labels when there are no floorplans.
        lblTypeVal.Text = String.Empty
        lblUnitVal.Text = String.Empty
        lblHeatlossVal.Text = String.Empty
        lblFluidDeltaTVal.Text = String.Empty
        lblFluidTypeVal.Text = String.Empty
        lblLocationVal.Text = String.Empty
        lblFloorplanVal.Text = String.Empty
        lblLowerFPVal.Text = String.Empty
        lblSlabBaseVal.Text = String.Empty
        lblAboveGradeVal.Text = String.Empty

        lblTypeVal.Text = caddocument.DesignSettings.HeatingType.Name
        lblUnitVal.Text = caddocument.DesignUnits.Name
        ' A drawing-only project has no heat-loss method to look up, so it shows "None" instead.
        If Not caddocument.DesignSettings.DrawingOnly Then
            lblHeatlossVal.Text = ControlPropertyUtilities.GetMethodDisplayName(
                caddocument.DesignSettings, caddocument.RadiantDesignDefaults, Belderio.LoopCAD.ProjectTemplates.ProjectTypes.ProjectTypes.GetProjectType(caddocument.DesignSettings, caddocument.RadiantDesignDefaults), False)
        Else
            lblHeatlossVal.Text = "None"
        End If

        ' Fluid settings apply only to a radiant project that is not drawing-only.
        If caddocument.DesignSettings.HeatingType Is Heatloss.HeatingType.Radiant And Not caddocument.DesignSettings.DrawingOnly Then
            lblFluidSettings.Visible = True
            lblFluidDeltaTVal.Visible = True
            lblFluidTypeVal.Visible = True

            ' The delta-T text is the description of the mode on the above-grade default panel,
            ' not on the below-grade one.
            lblFluidDeltaTVal.Text = EnumHelper.EnumHelper.GetDescription(caddocument.RadiantDesignDefaults.DefaultPanelAboveGrade.DeltaTMode)
            lblFluidTypeVal.Text = caddocument.RadiantDesignDefaults.DefaultHeatingFluid.Name
        Else
            lblFluidSettings.Visible = False
            lblFluidTypeVal.Visible = False
        End If

        ' There is no design location when heat loss is entered manually or the project is
        ' drawing-only. Otherwise the text reads "Name, ProvState (temperature)", and the outdoor
        ' design temperature is formatted by the application's temperature template.
        If caddocument.DesignSettings.IsManualHeatloss Or caddocument.DesignSettings.DrawingOnly Then
            lblLocationVal.Text = "N/A"
        Else
            lblLocationVal.Text = caddocument.DesignSettings.DesignLocation.Name & ", " & caddocument.DesignSettings.DesignLocation.ProvState & " (" & App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(caddocument.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp) & ")"
        End If


        ' BottomFloorplan is read only when at least one floorplan exists. With zero floorplans,
        ' both labels stay blank from the clearing above.
        If caddocument.Floorplans.Count > 0 Then
            lblFloorplanVal.Text = caddocument.Floorplans.Count.ToString
            lblLowerFPVal.Text = caddocument.Floorplans.BottomFloorplan.StructureTypeText
        End If


        ' The slab and above-grade panel rows depend only on the heating type, so they still show
        ' for a drawing-only radiant project.
        If caddocument.DesignSettings.HeatingType Is Heatloss.HeatingType.Radiant Then
            lblSlabBaseVal.Visible = True
            lblSlabBase.Visible = True
            lblAboveGrade.Visible = True
            lblAboveGradeVal.Visible = True

            lblSlabBaseVal.Text = caddocument.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure.Name
            lblAboveGradeVal.Text = caddocument.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure.Name
        Else
            lblSlabBaseVal.Visible = False
            lblSlabBase.Visible = False
            lblAboveGrade.Visible = False
            lblAboveGradeVal.Visible = False
        End If
    End Sub

  Private Sub UpdateSnowMeltSummaryInfo(caddocument As CADDocument)
    RadiantSummaryTablePanel.Visible = False
    SnowMeltSummaryTablePanel.Visible = True

    ' Setting the width and type of the left column of the load calcolator panel.
    SnowMeltSummaryTablePanel.ColumnStyles(0).SizeType = SizeType.Absolute
    ' The left column gets a fixed width from the snow-melt load settings. The same width is
    ' passed as an integer at the next call, so the load table's field column lines up with this
    ' panel.
    SnowMeltSummaryTablePanel.ColumnStyles(0).Width = SnowMeltLoadMethodControlsSettingsValues.FieldColumnWidth
    lblSMTypeVal.Text = "Snow Melt"
    lblSMUnitVal.Text = caddocument.DesignUnits.Name
    ' Setting settings table.
    Dim TableInit As New ProjectSummarySnowMeltLoadCalcInitializer
    ' The initializer fills TableLayoutPanelLoad from the document's snow-melt load data.
    TableInit.Initialize(caddocument, TableLayoutPanelLoad, CInt(SnowMeltSummaryTablePanel.ColumnStyles(0).Width))

    ' Fluid settings
    lblSMFluidDeltaTVal.Text = EnumHelper.EnumHelper.GetDescription(CircuitDeltaTMode.Forced)
    ' The delta-T label above is always the Forced mode and is not read from the document. Fluid
    ' and panel come from the snow-melt defaults.
    lblSMFluidTypeVal.Text = caddocument.RadiantDesignDefaults.DefaultSnowMeltFluid.Name
    lblSMPanelTypeVal.Text = caddocument.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure.Name

  End Sub

  Public Function FinalizeProject() As CADDocument Implements IPropertyPageUserControl.FinalizeProject
        ' Returns the document given to Initialize without changes, or Nothing if Initialize was
        ' never called.
        Return _Document
    End Function

    Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return Me.WizardPageProjectSummary
        End Get
    End Property

    ' Save the given defaults.
    Private Sub ButtonSaveDefaultsToTemplate(sender As Object, e As System.EventArgs)
        ' Writes the current document's settings as the default project template, then confirms
        ' with a message box.
        WizardAutoDefaultTemplates.WizardAutoDefaultTemplates.SetDefaultProjectTemplateSettings(_Document)
        MsgBox("The current settings have been saved as your project defaults.", MsgBoxStyle.Information, "Defaults Saved")
    End Sub

    Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            ' The page is always shown in the wizard.
            Return True
        End Get
    End Property

    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            ' No help topic is linked to this page.
            Return Nothing
        End Get
    End Property

    Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished

    Private Sub ButtonSaveTemplate_Click(sender As Object, e As EventArgs) Handles ButtonSaveTemplate.Click
        ' The dialog works on the stored document. ShowDialog does not dispose the form when it
        ' closes, so it is disposed explicitly afterwards.
        Dim projectTemplateSaveForm As New ProjectTemplateSaveForm(_Document)
        projectTemplateSaveForm.ShowDialog()
        projectTemplateSaveForm.Dispose()
    End Sub
End Class
End Namespace
