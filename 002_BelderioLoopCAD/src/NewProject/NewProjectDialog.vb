' Runs the new-project wizard dialog, where a WizardStepController hands out pages one step at a
' time. Pages are appended to the DotNetBar wizard control as the user moves forward and removed
' as they move back. A blank placeholder page follows the current page unless that page is the
' last step. ShowWizard must create the controller and load the first page before the dialog is
' shown. After the dialog closes, the controller's project goes through the manual, snow-melt and
' spreadsheet initializers in that order.
#Region " Imports "

Imports Belderio.LoopCAD.NewProject.Wizard

#End Region

Namespace NewProject
Public Partial Class NewProjectDialog

#Region " Fields "

    Private ReadOnly applicationConfiguration As Configuration.ApplicationConfiguration
    Private WithEvents m_wizardController As WizardStepController

    Private wizardPropertyPage As WizardPropertyPage

    ''' <summary>
    ''' Counts only the real pages added by m_Next; whenever it differs from WizardPages.Count, the
    ''' last page in the control is the blank placeholder.
    ''' </summary>
    Private numberOfWizardPagesDisplayed As Integer = 0
    Private isUpdatingProject As Boolean = False

#End Region

#Region " Constructors "

    Public Sub New(ByVal config As Configuration.ApplicationConfiguration)
        InitializeComponent()
        Me.applicationConfiguration = config

        ' Pricing component data is checked only when the add-on has a component database.
        If LoopCADAddOnBase.Instance().HasComponentDatabase Then
            Pricing.AsyncPricingUpdate.CheckForNewerAndResetComponentData()
        End If
    End Sub

#End Region

#Region " Methods "

    Private Sub NextButton_Click(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardNewProject.NextButtonClick
        m_Next()
    End Sub

    Private Sub BackButton_Click(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardNewProject.BackButtonClick
        m_Back()
    End Sub

    Private Sub m_wizardController_SkipToEndSignalled() Handles m_wizardController.SkipToEndSignalled
        ' The controller decides whether skipping to the end may close the dialog; if it refuses,
        ' the wizard stays open.
        If Me.m_wizardController.SignalWizardClose Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

#Region " Next "

    Private Sub m_Next()

        '' Remove Last Wizard Page
        If numberOfWizardPagesDisplayed <> Me.WizardNewProject.WizardPages.Count Then
            ' Drops the trailing placeholder so the real page can take its place at the end.
            Me.WizardNewProject.WizardPages.RemoveAt(Me.WizardNewProject.WizardPages.Count - 1)
        End If

        '' Get next property page in work flow
        Dim nextWizardPage As WizardPropertyPage = Me.wizardPropertyPage
        ' Starts from the current page, or Nothing on the first call, and keeps asking the
        ' controller until a visible page or the end is reached; if step B is invisible and C is
        ' visible, the loop lands on C.
        Do
            nextWizardPage = Me.m_wizardController.GetNextWizardPage(nextWizardPage)
        Loop Until nextWizardPage Is Nothing OrElse nextWizardPage.IsVisible

        '' Close dialogue if last page
        If nextWizardPage Is Nothing AndAlso Me.m_wizardController.SignalWizardClose Then
            ' No visible page is left and the controller allows closing, so the wizard ends with
            ' OK.
            Me.DialogResult = DialogResult.OK
            Me.Close()
            Return
        End If

        Dim nextWizardDotNetBarPage As DevComponents.DotNetBar.WizardPage = nextWizardPage.WizardPage
        ' Each page is shown undocked at a fixed size with a 50-pixel left padding.
        nextWizardDotNetBarPage.Dock = DockStyle.None
        nextWizardDotNetBarPage.AutoSize = False
        nextWizardDotNetBarPage.Padding = New Padding(50, 3, 3, 3)
        Me.WizardNewProject.WizardPages.Add(nextWizardDotNetBarPage)
        Me.numberOfWizardPagesDisplayed += 1

        AddEmptyWizardPageAtEnd(nextWizardPage)

        ' Becomes the start point for the next GetNextWizardPage search and the source of the help
        ' topic.
        Me.wizardPropertyPage = nextWizardPage
    End Sub

#End Region

#Region " BACK "

    Private Sub m_Back()

        '' Get previous property page in work flow
        Dim previousWizardPage = Me.m_wizardController.RetreatStep()
        ' Retreats as many steps as needed to skip invisible pages, mirroring the forward loop.
        While previousWizardPage IsNot Nothing AndAlso Not previousWizardPage.IsVisible
            previousWizardPage = Me.m_wizardController.RetreatStep
        End While

        '' Remove last wizard page (which is an reserved empty page)
        If Me.numberOfWizardPagesDisplayed <> Me.WizardNewProject.WizardPages.Count Then
            ' With a placeholder present, the current page sits second to last; for pages [A, B,
            ' blank] with 2 displayed, index 1 removes B and leaves [A, blank].
            Me.WizardNewProject.WizardPages.RemoveAt(Me.WizardNewProject.WizardPages.Count - 2)
        Else
            ' Without a placeholder the current page was the last step; [A, B] becomes [A], and a
            ' new placeholder follows A unless A is itself a last step.
            Me.WizardNewProject.WizardPages.RemoveAt(Me.WizardNewProject.WizardPages.Count - 1)
            AddEmptyWizardPageAtEnd(previousWizardPage)
        End If

        Me.numberOfWizardPagesDisplayed -= 1
        Me.wizardPropertyPage = previousWizardPage

    End Sub

#End Region

    ''' <summary>
    ''' Appends a blank page that the next m_Next call removes and replaces with the real page.
    ''' </summary>
    Private Sub AddEmptyWizardPageAtEnd(ByVal wizardPage As WizardPropertyPage)
        '' Add new empty WizardPage which will become a property page to the end
        If Not wizardPage.IsLastStep Then
            Dim newWizardPage As New DevComponents.DotNetBar.WizardPage
            Me.WizardNewProject.WizardPages.Add(newWizardPage)
        End If
    End Sub

    Public Function ShowWizard(ByVal project As CAD.Document.CADDocument) As NewProjectWizardResult

        ' Each call builds a new controller from the configuration and the given project.
        Me.m_wizardController = New WizardStepController(applicationConfiguration, project)
        Me.WizardNewProject.HeaderImage = My.Resources.floorplan
        ' Clearing the current page makes the first m_Next start at the beginning of the workflow.
        Me.wizardPropertyPage = Nothing

        Me.m_Next()

        Dim result As New NewProjectWizardResult()
        result.Result = Me.ShowDialog()
        ' The project is read back from the controller, not from the argument.
        result.Project = Me.m_wizardController.Project

        ' All three initializers run whatever the dialog result is. Snow melt runs before
        ' spreadsheet, so a snow-melt spreadsheet has its single "Snow Melt" floorplan before an
        ' area is added to it.
        Me.InitializeManuallyCreatedProject(result.Project)
        Me.InitializeSnowMeltProjectIfApplicable(result.Project)
        Me.InitializeSpreadsheetProjectIfApplicable(result.Project)

        ' Apply defualt unit preferences upon creation of new project
        CAD.Application.App.AW.SetOverrideUnits(Nothing)
        Return result
    End Function

    Private Sub InitializeManuallyCreatedProject(ByVal project As CAD.Document.CADDocument)
        Dim projectInitializer As New NewProject.ManualProjectInitializer()
        projectInitializer.InitializeProject(project)
    End Sub

    Private Sub InitializeSnowMeltProjectIfApplicable(ByVal project As CAD.Document.CADDocument)
        If project.RadiantDesignDefaults.IsSnowMeltProject Then
            Dim snowMeltProjectInitializer As New NewProject.SnowMeltProjectInitializer()
            snowMeltProjectInitializer.InitializeProject(project)
        End If
    End Sub

    Private Sub InitializeSpreadsheetProjectIfApplicable(ByVal project As CAD.Document.CADDocument)
        If project.DocumentType = CAD.Document.DocumentType.Spreadsheet Then
            Dim spreadsheetProjectInitializer As New NewProject.SpreadsheetProjectInitializer
            spreadsheetProjectInitializer.InitalizeProject(project)
        End If
    End Sub

    Private Sub wizard1_FinishButtonClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardNewProject.FinishButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ShowPage(ByVal pageToAdd As DevComponents.DotNetBar.WizardPage)
        ' The Contains checks make showing an already present page, or hiding an absent one, do
        ' nothing.
        If Not WizardNewProject.WizardPages.Contains(pageToAdd) Then
            WizardNewProject.WizardPages.Add(pageToAdd)
        End If
    End Sub

    Private Sub HidePage(ByVal pageToHide As DevComponents.DotNetBar.WizardPage)
        If WizardNewProject.WizardPages.Contains(pageToHide) Then
            WizardNewProject.WizardPages.Remove(pageToHide)
        End If
    End Sub

    Private Sub wizardNewProject_HelpButtonClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardNewProject.HelpButtonClick
        ' The help topic comes from the property page that is currently displayed.
        System.Windows.Forms.Help.ShowHelp(Me, Me.BelderioHelpProvider1.HelpNamespace, HelpNavigator.Topic, Me.wizardPropertyPage.HelpTopicPage)
    End Sub

#End Region

End Class
End Namespace
