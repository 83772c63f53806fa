Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration
Imports Belderio.LoopCAD.PropertyControls

Namespace NewProject.Wizard

    ''' <summary>
    ''' The order of the new-project wizard's steps and the project they work on: each step is shown
    ''' with the project as the steps before it left it, and writes its values into it when the user
    ''' goes on.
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
            AddStep(New ProjectTypeControl)
            AddStep(New ProjectTemplateSelectionControl)
            AddStep(New ProjectInformationControl)
            AddStep(New PropertyControls.DesignSettingsControl)
            AddStep(New DesignConditionsControl)
            AddStep(New HeatingSystemControl)
            AddStep(New RadiantPanelsControl)
            AddStep(New PropertyControls.ConstructionSettingsControl)
            AddStep(New InfiltrationVentilationControl)
            AddStep(New ManualUnitLoadsControl)
            AddStep(New SnowMeltDesignControl)
            AddStep(New FloorplanSettingsControl)
            AddStep(New ProjectSummary.ProjectSummaryControl)
            m_Steps(m_Steps.Count - 1).IsLastStep = True
        End Sub

        Private Sub AddStep(control As IPropertyPageUserControl)
            Dim page As New WizardPropertyPage(control)
            AddHandler page.SignalFinished, AddressOf Step_SignalFinished
            m_Steps.Add(page)
        End Sub

        ''' <summary>The project the steps work on.</summary>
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
            If current IsNot Nothing AndAlso current.IsVisible Then m_Project = current.FinalizeProject()
            If m_Index < m_Steps.Count Then m_Index += 1
            If m_Index >= m_Steps.Count Then
                m_SignalWizardClose = True
                Return Nothing
            End If
            Dim nextStep = m_Steps(m_Index)
            nextStep.Initialize(m_Project, m_Config)
            Return nextStep
        End Function

        ''' <summary>Goes back one step and returns it as the user left it; Nothing before the first.</summary>
        Public Function RetreatStep() As WizardPropertyPage
            m_SignalWizardClose = False
            If m_Index > 0 Then m_Index -= 1 Else m_Index = -1
            If m_Index < 0 Then Return Nothing
            Return m_Steps(m_Index)
        End Function

        Private Sub Step_SignalFinished(sender As WizardPropertyPage)
            m_Project = sender.FinalizeProject()
            m_SignalWizardClose = True
            RaiseEvent SkipToEndSignalled()
        End Sub

    End Class

End Namespace
