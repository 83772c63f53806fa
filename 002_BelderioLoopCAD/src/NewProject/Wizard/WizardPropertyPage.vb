Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration
Imports Belderio.LoopCAD.PropertyControls

Namespace NewProject.Wizard

    ''' <summary>
    ''' One step of the new-project wizard: a property page control, shown on its wizard page.
    ''' </summary>
    Public Class WizardPropertyPage

#Region "Fields"
        Private WithEvents m_Control As IPropertyPageUserControl
        Private m_IsLastStep As Boolean
        Private ReadOnly m_ServesProject As Func(Of Boolean)
#End Region

        ''' <summary>Raised when the user finished on the step (for example by double clicking a choice).</summary>
        Public Event SignalFinished(sender As WizardPropertyPage)

        ''' <summary>A step showing control, for the projects servesProject (when given) holds for.</summary>
        Public Sub New(control As IPropertyPageUserControl, Optional servesProject As Func(Of Boolean) = Nothing)
            m_Control = control
            m_ServesProject = servesProject
        End Sub

        ''' <summary>The page control of the step.</summary>
        Public ReadOnly Property Control As IPropertyPageUserControl
            Get
                Return m_Control
            End Get
        End Property

        ''' <summary>The wizard page the step is shown on.</summary>
        Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage
            Get
                Return m_Control.WizardPage
            End Get
        End Property

        ''' <summary>False when the step does not apply to the project and is skipped.</summary>
        Public ReadOnly Property IsVisible As Boolean
            Get
                Return m_Control.IsVisible AndAlso (m_ServesProject Is Nothing OrElse m_ServesProject())
            End Get
        End Property

        ''' <summary>The help topic of the step.</summary>
        Public ReadOnly Property HelpTopicPage As String
            Get
                Return m_Control.HelpTopicPage
            End Get
        End Property

        ''' <summary>True for the wizard's last step.</summary>
        Public Property IsLastStep As Boolean
            Get
                Return m_IsLastStep
            End Get
            Set(value As Boolean)
                m_IsLastStep = value
            End Set
        End Property

        ''' <summary>Shows project's settings of the step, with only the main ones.</summary>
        Public Sub Initialize(project As CADDocument, config As ApplicationConfiguration)
            m_Control.Initialize(project, config, True)
        End Sub

        ''' <summary>Writes the step's values into the project and returns it.</summary>
        Public Function FinalizeProject() As CADDocument
            Return m_Control.FinalizeProject()
        End Function

        Private Sub m_Control_SignalFinished() Handles m_Control.SignalFinished
            RaiseEvent SignalFinished(Me)
        End Sub

    End Class

    ''' <summary>How the new-project wizard closed and the project it made.</summary>
    Public Class NewProjectWizardResult
        ''' <summary>How the wizard closed.</summary>
        Public Property Result As DialogResult
        ''' <summary>The project the wizard's steps made.</summary>
        Public Property Project As CADDocument
    End Class

End Namespace
