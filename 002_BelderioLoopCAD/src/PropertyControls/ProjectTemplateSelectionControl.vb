' Wizard page that lists the project templates matching a project's type and, on finish, applies
' the chosen template to the project. Initialize stores the document and configuration, resolves
' the project type, and builds the template buttons. The builder's TemplateDeleted event rebuilds
' that list. FinalizeProject applies the first selected template with the add-on's overrides and
' may rewrite the template file with the overridden result. It then validates the returned
' project, so Initialize must run before it.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration
Imports Belderio.LoopCAD.ProjectTemplates
Imports Belderio.LoopCAD.ProjectTemplates.ProjectTypes

Namespace PropertyControls
Public Class ProjectTemplateSelectionControl
    Implements IPropertyPageUserControl, ISettingsPropertyPage

#Region "Private Variables"

    Private m_applicationConfiguration As ApplicationConfiguration
    Private m_caddocument As CADDocument
    Private m_simpleMode As Boolean

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' stores the project and the application configuration, determines the project type and
    ''' fills the item panel with the templates available for it
    ''' </summary>
    ''' <param name="project">the project document</param>
    ''' <param name="config">the application configuration settings</param>
    Public Sub Initialize(ByVal project As CADDocument, ByVal config As ApplicationConfiguration, ByVal simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize

        m_applicationConfiguration = config
        m_caddocument = project

        m_iProjectTemplateProjectType = ProjectTypes.GetProjectType(project.DesignSettings, project.RadiantDesignDefaults)

        BindTemplateToItemPanels()

    End Sub

    ''' <summary>
    ''' Declared WithEvents so the TemplateDeleted handler below is wired to this one builder for
    ''' the control's lifetime.
    ''' </summary>
    Private WithEvents m_buttonListBuilder As New ProjectTemplateSelectionButtonListBuilder
    ''' <summary>
    ''' Set in Initialize and reused on every rebuild, so a rebuild after a deletion filters by the
    ''' same project type.
    ''' </summary>
    Private m_iProjectTemplateProjectType As IProjectTemplateProjectType

    Private Sub BindTemplateToItemPanels()

        ' Clearing first keeps a rebuild from stacking a second set of buttons onto the old ones.
        ItemPanelTemplateSelection.Items.Clear()

        ItemPanelTemplateSelection.Items.AddRange(m_buttonListBuilder.CreateTemplateButtonList(m_iProjectTemplateProjectType, FetchTemplates(m_iProjectTemplateProjectType), ItemPanelTemplateSelection))
    End Sub

    Private Sub m_buttonListBuilder_TemplateDeleted() Handles m_buttonListBuilder.TemplateDeleted
        BindTemplateToItemPanels()
        ItemPanelTemplateSelection.Refresh()
    End Sub

    Private Function FetchTemplates(ByVal projectType As IProjectTemplateProjectType) As List(Of ProjectTemplate)

        Dim fetcher = New ProjectTemplateFetcher

        Dim view = New ProjectTemplateSettingsView

        ' Searches the folders from the settings view (called with False), optionally their
        ' subfolders, and keeps only templates for this project type that pass the add-on's OEM
        ' filter.
        Dim Templates = fetcher.FetchTemplates(view.GetProjectFolders(False).ToArray, view.IncludeProjectTemplateSubFolders, projectType, LoopCADAddOnBase.Instance.OEMTemplateFilter)

        Return Templates

    End Function


    Public Function FinalizeProject() As Belderio.CAD.Document.CADDocument Implements IPropertyPageUserControl.FinalizeProject
        Dim projectToReturn = CreateProjectWithTemplate(m_caddocument)
        LoopCADAddOnBase.Instance.ValidateProjectSettings(projectToReturn)
        Return projectToReturn
    End Function

    Private Function CreateProjectWithTemplate(ByVal document As CADDocument) As CADDocument

        ' Uses the Tag of the first selected button, so at least one item must be selected or the
        ' index fails. A Nothing tag returns the document unchanged.
        Dim selectedTemplate As ProjectTemplate = CType(ItemPanelTemplateSelection.SelectedItems(0).Tag, ProjectTemplate)

        If selectedTemplate Is Nothing Then Return document

        Dim applicationResult = selectedTemplate.ApplyTemplateWithOverridesToProject(document, LoopCADAddOnBase.Instance.ProjectTemplateOverrides)

        ' With no applied overrides the template file is left alone and only the resulting project
        ' is returned.
        If applicationResult.AppliedOverrides.Count > 0 Then

            Using displayForm = New ProjectTemplateOverrideDisplayForm(applicationResult.AppliedOverrides)

            ' OrElse short-circuits: when the form is not meant to be shown, the template is
            ' rewritten without asking; otherwise it is rewritten only on OK. Either way the
            ' overridden project is still returned.
            If displayForm.ShowDialogToUser = False OrElse displayForm.ShowDialog() = DialogResult.OK Then
                UpdateTemplate(selectedTemplate, applicationResult)
            End If
            End Using

        End If

        Return applicationResult.ProjectAfterTemplate

    End Function

    Private Sub UpdateTemplate(ByVal originalTemplate As ProjectTemplate, applicationResult As TemplateApplicationResult)

        Dim factory = New ProjectTemplateFactory

        ' Builds a template from the overridden project at the current template version and keeps
        ' the original name and description. It then overwrites the original's file, so later uses
        ' start with the overrides already applied.
        Dim newTemplate = factory.CreateProjectTemplate(applicationResult.ProjectAfterTemplate, ProjectTemplateSettings.CurrentApplicationTemplateVersion)

        newTemplate.Name = originalTemplate.Name
        newTemplate.Description = originalTemplate.Description
        newTemplate.SaveToFile(originalTemplate.LoadedLocationPath)

    End Sub


#Region "IPropertyPageUserControl Interface"

    Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return WizardPageTemplateSelection
        End Get
    End Property

    Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            ' The page is always shown in the wizard.
            Return True
        End Get
    End Property

    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            Return Nothing
        End Get
    End Property

    Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished

#End Region


#Region "ISettingsPropertyPage"

    ''' <summary>
    ''' Both settings-page members do nothing; all work happens in Initialize and FinalizeProject.
    ''' </summary>
    Public Sub ApplyProperties() Implements ISettingsPropertyPage.ApplyProperties
    End Sub

    Public Sub ReadProperties() Implements ISettingsPropertyPage.ReadProperties
    End Sub

#End Region

End Class
End Namespace
