Imports System.IO
Imports Belderio.CAD.Application
Imports DevComponents.DotNetBar

''' <summary>
''' The program's start page: new and open project actions, the recent projects, the program's
''' licence status, updates, news and the calculation methods. The designer half lays out the
''' panels; this half holds them, puts the action and recent project columns in place and fills
''' them from the workspace.
''' </summary>
Partial Public Class LoopCADMainMenu

#Region "Designer fields"
    Private components As System.ComponentModel.IContainer
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents CalculationMethodMoreNewShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CalculationMethodMoreNewsContent As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CalculationMethodsPanel As System.Windows.Forms.Panel
    Friend WithEvents CheckUpdatesBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents GetNewsItemsBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents HeatlossMethodsPanel As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents LabelMoreNews As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LeftHeaderPicture As System.Windows.Forms.PictureBox
    Friend WithEvents LicenseItemPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents NewsItemPanel As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents NewsPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelCheckForUpdates As System.Windows.Forms.Panel
    Friend WithEvents PanelCheckUpdates As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelColumn2 As System.Windows.Forms.Panel
    Friend WithEvents PanelColumn3 As System.Windows.Forms.Panel
    Friend WithEvents PanelMoreNews As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelMoreNewsShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelProgramStatus As System.Windows.Forms.Panel
    Friend WithEvents PanelProgramStatusShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelSubsctiption As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelUpToDate As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelUpToDateShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelUpdateAvailable As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelUpdateAvailableShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelUpdatesShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureProgramStatus As System.Windows.Forms.PictureBox
    Friend WithEvents PictureSubWarning As System.Windows.Forms.PictureBox
    Friend WithEvents PictureUpdateWarning As System.Windows.Forms.PictureBox
    Friend WithEvents PricingPanel As Belderio.CAD.Application.MainMenuPricingUpdateControl
    Friend WithEvents RightHeaderPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TimerPricingBlink As System.Windows.Forms.Timer
    Friend WithEvents btnCheckUpdates As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSubRenew As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnUpdateDownload As DevComponents.DotNetBar.ButtonX
    Friend WithEvents calculationHeading As DevComponents.DotNetBar.PanelEx
    Friend WithEvents calculationHeadingShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lblDaysRemaining As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblDaysText As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblProgramStatus As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblProgramStatusInfo As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblRemainingText As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblSendErrorReport As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblSubStatus As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblUpToDate As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblUpdateAvailableText As DevComponents.DotNetBar.LabelX
    Friend WithEvents newHeading As DevComponents.DotNetBar.PanelEx
    Friend WithEvents newsHeadingShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents newsItemPanelShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents pictureCheckUpdates As System.Windows.Forms.PictureBox
    Friend WithEvents programOptionsHeading As DevComponents.DotNetBar.PanelEx
    Friend WithEvents programOptionsShadow As DevComponents.DotNetBar.PanelEx

    ' The first column (actions and recent projects) is made here, not by the designer; the
    ' designer styles these panels, so they exist before InitializeComponent runs.
    Friend WithEvents ActionsItemPanel As New DevComponents.DotNetBar.ItemPanel
    Friend WithEvents RecentDocumentPanel As New DevComponents.DotNetBar.ItemPanel
    Friend WithEvents ActionItemPanelShadow As New DevComponents.DotNetBar.PanelEx
    Friend WithEvents CenteringPanel As New DevComponents.DotNetBar.PanelEx
    Friend WithEvents MoreRecentProjectsPanel As New DevComponents.DotNetBar.PanelEx
    Friend WithEvents MoreRecentProjectsShadowPanel As New DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelColumn1 As New System.Windows.Forms.Panel
    Friend WithEvents RecentDocumentShadow As New DevComponents.DotNetBar.PanelEx
    Friend WithEvents RecentPanel As New DevComponents.DotNetBar.PanelEx
    Friend WithEvents RecentShadow As New DevComponents.DotNetBar.PanelEx
#End Region

#Region "Construction"
    ''' <summary>Makes the start page with its columns in place.</summary>
    Public Sub New()
        ' The designer orders the first column within the centring panel and the centring panel
        ' within the page, so both must be in place before it runs.
        CenteringPanel.Controls.Add(PanelColumn1)
        Me.Controls.Add(CenteringPanel)
        InitializeComponent()
        LayOutFirstColumn()
        FillActions()
    End Sub

    ''' <summary>Frees the designer's components with the control.</summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' The centring panel fills the page below the header and holds the three columns; the first
    ''' column stacks the actions over the recent projects, with "more" at the bottom.
    ''' </summary>
    Private Sub LayOutFirstColumn()
        PanelColumn1.Dock = DockStyle.Left
        PanelColumn1.Width = PanelColumn2.Width

        ActionsItemPanel.Dock = DockStyle.Fill
        ActionsItemPanel.LayoutOrientation = eOrientation.Vertical
        ActionItemPanelShadow.Dock = DockStyle.Top
        ActionItemPanelShadow.Height = 110
        ActionItemPanelShadow.Controls.Add(ActionsItemPanel)

        RecentDocumentPanel.Dock = DockStyle.Fill
        RecentDocumentPanel.LayoutOrientation = eOrientation.Vertical
        RecentDocumentShadow.Dock = DockStyle.Fill
        RecentDocumentShadow.Controls.Add(RecentDocumentPanel)
        RecentPanel.Dock = DockStyle.Top
        RecentPanel.Height = 34
        RecentPanel.Text = "RECENT PROJECTS"
        MoreRecentProjectsPanel.Dock = DockStyle.Fill
        MoreRecentProjectsPanel.Text = "MORE PROJECTS..."
        MoreRecentProjectsShadowPanel.Dock = DockStyle.Bottom
        MoreRecentProjectsShadowPanel.Height = 34
        MoreRecentProjectsShadowPanel.Controls.Add(MoreRecentProjectsPanel)
        RecentShadow.Dock = DockStyle.Fill
        RecentShadow.Controls.Add(RecentDocumentShadow)
        RecentShadow.Controls.Add(MoreRecentProjectsShadowPanel)
        RecentShadow.Controls.Add(RecentPanel)

        PanelColumn1.Controls.Add(RecentShadow)
        PanelColumn1.Controls.Add(ActionItemPanelShadow)
        CenteringPanel.Controls.Add(PanelColumn1)
        CenteringPanel.Dock = DockStyle.Fill
        Me.Controls.Add(CenteringPanel)
        CenteringPanel.BringToFront()
    End Sub
#End Region

#Region "Actions and recent projects"
    ''' <summary>The page's actions: a new project and opening one.</summary>
    Private Sub FillActions()
        Dim newProject As New ButtonItem("NewProject", "New Project")
        AddHandler newProject.Click, AddressOf NewProject_Click
        Dim openProject As New ButtonItem("OpenProject", "Open Project...")
        AddHandler openProject.Click, AddressOf OpenProject_Click
        ActionsItemPanel.Items.Add(newProject)
        ActionsItemPanel.Items.Add(openProject)
    End Sub

    ''' <summary>The recent projects, newest first; a project file that is gone is left out.</summary>
    Private Sub FillRecentProjects()
        RecentDocumentPanel.Items.Clear()
        For Each fileName In App.AW.Settings.RecentFiles
            If Not File.Exists(fileName) Then Continue For
            Dim item As New ButtonItem("Recent" & RecentDocumentPanel.Items.Count, Path.GetFileNameWithoutExtension(fileName))
            item.Tag = fileName
            item.Tooltip = fileName
            AddHandler item.Click, AddressOf RecentProject_Click
            RecentDocumentPanel.Items.Add(item)
        Next
        RecentDocumentPanel.Refresh()
    End Sub

    Private Sub NewProject_Click(sender As Object, e As EventArgs)
        If App.AW.MainForm IsNot Nothing Then App.AW.MainForm.NewDocument()
    End Sub

    Private Sub OpenProject_Click(sender As Object, e As EventArgs)
        If App.AW.MainForm Is Nothing Then Return
        Using dialog As New OpenFileDialog With {.Filter = Desktop.ProjectFileFilter, .InitialDirectory = App.AW.Settings.DefaultProjectPath}
            If dialog.ShowDialog(Me) = DialogResult.OK Then App.AW.MainForm.OpenDocument(dialog.FileName)
        End Using
    End Sub

    Private Sub RecentProject_Click(sender As Object, e As EventArgs)
        Dim fileName = TryCast(CType(sender, BaseItem).Tag, String)
        If App.AW.MainForm IsNot Nothing AndAlso fileName IsNot Nothing Then App.AW.MainForm.OpenDocument(fileName)
    End Sub

    Private Sub MoreRecentProjectsPanel_Click(sender As Object, e As EventArgs) Handles MoreRecentProjectsPanel.Click
        OpenProject_Click(sender, e)
    End Sub
#End Region

#Region "Program status"
    ''' <summary>
    ''' The licence state as the licensing SDK reports it: licensed, trial, expired trial, or not
    ''' licensed. The SDK reports no subscription, so the subscription panel (the designer's
    ''' placeholder state, days and RENEW) stays hidden.
    ''' </summary>
    Private Sub ShowProgramStatus()
        Dim info = App.AW.Info
        If info.IsValid Then
            lblProgramStatus.Text = "Licensed"
        ElseIf info.IsTrialExpired Then
            lblProgramStatus.Text = "Trial Expired"
        ElseIf info.IsTrial Then
            lblProgramStatus.Text = "Trial"
        Else
            lblProgramStatus.Text = "Not Licensed"
        End If
        PanelSubsctiption.Visible = False
        ' The designer hides the panel and its heading until the state is read.
        For Each part As Control In {programOptionsShadow, programOptionsHeading, PanelProgramStatusShadow, LicenseItemPanel}
            part.Visible = True
        Next
    End Sub
#End Region

#Region "Links"
    ''' <summary>MORE NEWS...: the program's news on its web site, as Help, What's New, Application.</summary>
    Private Sub LabelMoreNews_Click(sender As Object, e As EventArgs) Handles LabelMoreNews.Click
        If App.AW.MainForm IsNot Nothing Then App.AW.MainForm.ShowWhatsNew(False)
    End Sub

    ''' <summary>MORE INFO... under the calculations: the calculation methods dialog.</summary>
    Private Sub LabelX3_Click(sender As Object, e As EventArgs) Handles LabelX3.Click
        Call New ShowCalculationMethodsDialogCommand().Execute()
    End Sub

    ''' <summary>SEND ERROR REPORT under a failed update check: the diagnostics report, as Help, Send Diagnostics Report.</summary>
    Private Sub lblSendErrorReport_MarkupLinkClick(sender As Object, e As MarkupLinkClickEventArgs) Handles lblSendErrorReport.MarkupLinkClick
        If e.HRef = "SENDERROR" AndAlso App.AW.MainForm IsNot Nothing Then App.AW.MainForm.SendDiagnosticsReport()
    End Sub
#End Region

#Region "IViewInterface"
    ''' <summary>Each time the page shows, the recent projects and the licence state are read afresh.</summary>
    Public Overrides Sub ShowStep()
        MyBase.ShowStep()
        FillRecentProjects()
        ShowProgramStatus()
    End Sub
#End Region

End Class
