Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration
Imports Belderio.LoopCAD.PropertyControls

Namespace NewProject.Wizard

    ''' <summary>
    ''' The order of the new-project wizard's steps and the project they work on: each step is shown
    ''' with the project as the steps before it left it, and writes its values into it when the user
    ''' goes on or finishes on it.
    ''' </summary>
    Public Class WizardStepController

#Region "Fields"
        Private ReadOnly m_Config As ApplicationConfiguration
        Private m_Project As CADDocument
        Private ReadOnly m_Steps As New List(Of WizardPropertyPage)
        Private m_Index As Integer = -1
        Private m_SignalWizardClose As Boolean
#End Region

        ''' <summary>Raised when a step finished the wizard early; SignalWizardClose is then True.</summary>
        Public Event SkipToEndSignalled()

        ''' <summary>The wizard's steps in order, for project, with the edition's features in config.</summary>
        Public Sub New(config As ApplicationConfiguration, project As CADDocument)
            m_Config = config
            m_Project = project
            AddStep(New ProjectTypeControl, AllProjects)
            AddStep(New ProjectTemplateSelectionControl, AllProjects)
            AddStep(New ProjectInformationControl, AllProjects)
            AddStep(New PropertyControls.DesignSettingsControl, AllProjects)
            AddStep(New DesignConditionsControl, AllProjects)
            AddStep(New HeatingSystemControl, Function(p) Not IsSnowMelt(p))
            AddStep(New CommercialHeatingSystemControl, Function(p) p.DesignSettings.IsCommercialMode AndAlso Not IsSnowMelt(p))
            AddStep(New RadiantPanelsControl, Function(p) Not IsSnowMelt(p))
            AddStep(New PropertyControls.ConstructionSettingsControl, AddressOf HasCalculatedLoads)
            AddStep(New InfiltrationVentilationControl, AddressOf HasCalculatedLoads)
            AddStep(New ManualUnitLoadsControl, Function(p) Not IsSnowMelt(p) AndAlso Not p.DesignSettings.IsCommercialMode AndAlso Not HasCalculatedLoads(p))
            AddStep(New SnowMeltDesignControl, AddressOf IsSnowMelt)
            AddStep(New FloorplanSettingsControl, Function(p) Not IsSnowMelt(p))
            m_Steps.Add(MakeSummaryStep())
        End Sub

        ''' <summary>Adds the step of control, shown for the projects appliesTo holds for.</summary>
        Private Sub AddStep(control As IPropertyPageUserControl, appliesTo As Func(Of CADDocument, Boolean))
            m_Steps.Add(MakeStep(control, appliesTo))
        End Sub

        Private Function MakeStep(control As IPropertyPageUserControl, appliesTo As Func(Of CADDocument, Boolean)) As WizardPropertyPage
            Dim page As New WizardPropertyPage(control, Function() appliesTo(m_Project))
            AddHandler page.SignalFinished, AddressOf Step_SignalFinished
            ' Finish on the step's page closes the wizard there: the step's values are taken as on Next.
            AddHandler page.WizardPage.FinishButtonClick, Sub() TakeProject(page.FinalizeProject())
            Return page
        End Function

        ' The last step, the summary: it adds its rows as it is shown, so each time it is reached it
        ' is a new one (Back removes its page from the dialog).
        Private Function MakeSummaryStep() As WizardPropertyPage
            Dim page = MakeStep(New ProjectSummary.ProjectSummaryControl, AllProjects)
            page.IsLastStep = True
            Return page
        End Function

#Region "Which projects a step serves"
        Private Shared ReadOnly AllProjects As Func(Of CADDocument, Boolean) = Function(p) True

        Private Shared Function IsSnowMelt(project As CADDocument) As Boolean
            Return project.RadiantDesignDefaults.IsSnowMeltProject
        End Function

        ''' <summary>True for a heating project whose heat loss method works its loads out (they are not entered by hand).</summary>
        Private Shared Function HasCalculatedLoads(project As CADDocument) As Boolean
            Return Not IsSnowMelt(project) AndAlso Not LoopCADAddOnBase.SafeGetHeatlossMethod(project).IsManual
        End Function
#End Region

        ''' <summary>The project the steps work on; it is the current document while they do (their commands work on that).</summary>
        Public ReadOnly Property Project As CADDocument
            Get
                Return m_Project
            End Get
        End Property

        ''' <summary>True once the project is complete: the last step was passed or a step finished early.</summary>
        Public ReadOnly Property SignalWizardClose As Boolean
            Get
                Return m_SignalWizardClose
            End Get
        End Property

        ''' <summary>
        ''' Takes the values of current (a shown step) into the project and returns the next step,
        ''' shown with the project; Nothing after the last step (the wizard may then close).
        ''' </summary>
        Public Function GetNextWizardPage(current As WizardPropertyPage) As WizardPropertyPage
            If current IsNot Nothing AndAlso current.IsVisible Then TakeProject(current.FinalizeProject())
            If m_Index < m_Steps.Count Then m_Index += 1
            If m_Index >= m_Steps.Count Then
                m_SignalWizardClose = True
                Return Nothing
            End If
            If m_Index = m_Steps.Count - 1 Then m_Steps(m_Index) = MakeSummaryStep()
            Dim nextStep = m_Steps(m_Index)
            ' A step that does not serve the project is passed over unshown (the snow melt step
            ' would make the floor plans snow melt ones).
            If nextStep.IsVisible Then nextStep.Initialize(m_Project, m_Config)
            Return nextStep
        End Function

        ''' <summary>Goes back one step and returns it as the user left it; Nothing before the first.</summary>
        Public Function RetreatStep() As WizardPropertyPage
            m_SignalWizardClose = False
            If m_Index > 0 Then m_Index -= 1 Else m_Index = -1
            If m_Index < 0 Then Return Nothing
            Return m_Steps(m_Index)
        End Function

        ''' <summary>Makes project (a step may hand back a new one) the steps' project and the current document.</summary>
        Private Sub TakeProject(project As CADDocument)
            m_Project = project
            If App.AW.CurrentDocument IsNot project Then App.AW.CurrentDocument = project
        End Sub

        Private Sub Step_SignalFinished(sender As WizardPropertyPage)
            TakeProject(sender.FinalizeProject())
            m_SignalWizardClose = True
            RaiseEvent SkipToEndSignalled()
        End Sub

    End Class

End Namespace
