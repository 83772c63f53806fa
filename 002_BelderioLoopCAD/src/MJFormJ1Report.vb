' Lays out a Manual J form report for one building. The detail section embeds a per-room subreport
' built from Building, and the group footer adds a warnings subreport only when the building has
' flags. Building must be set before the report runs; if it is Nothing, the room subreport stays
' empty and the footer collapses.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class MJFormJ1Report
    Inherits CAD.Application.MasterReportPortrait

#Region "Private Fields"
    ''' <summary>
    ''' Subtracted from the current page height to get the Y position past which a detail starts on
    ''' a new page.
    ''' </summary>
    Const _pageMargin As Double = 8
#End Region 'Private Fields

#Region "Public Constructors"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ReportTitle = "Form J1"
        ReportSubTitle = "Manual J8 Load Calculation"
    End Sub

#End Region 'Public Constructors

#Region "Public Properties"

    Public Property Building As HeatLoss.ManualJ.JBuilding

#End Region 'Public Properties

#Region "Protected Methods"

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region 'Protected Methods

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJFormJ1Report))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.FormJ1SubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        Me.WarningsSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.FormJ1SubReport})
        Me.Detail1.Height = 0.5!
        Me.Detail1.Name = "Detail1"
        '
        'FormJ1SubReport
        '
        Me.FormJ1SubReport.CloseBorder = False
        Me.FormJ1SubReport.Height = 0.5!
        Me.FormJ1SubReport.Left = 0.0!
        Me.FormJ1SubReport.Name = "FormJ1SubReport"
        Me.FormJ1SubReport.Report = Nothing
        Me.FormJ1SubReport.ReportName = "FormJ1SubReport"
        Me.FormJ1SubReport.Top = 0.0!
        Me.FormJ1SubReport.Width = 7.45!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Height = 0.0!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.WarningsSubReport})
        Me.GroupFooter1.Height = 0.27075!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'WarningsSubReport
        '
        Me.WarningsSubReport.CloseBorder = False
        Me.WarningsSubReport.Height = 0.1149999!
        Me.WarningsSubReport.Left = 0.0!
        Me.WarningsSubReport.Name = "WarningsSubReport"
        Me.WarningsSubReport.Report = Nothing
        Me.WarningsSubReport.ReportName = "WarningsSubReport"
        Me.WarningsSubReport.Top = 0.0!
        Me.WarningsSubReport.Width = 7.437!
        '
        'MJFormJ1Report
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = CType(0.5!, Single)
        Me.PageSettings.Margins.Left = CType(0.5!, Single)
        Me.PageSettings.Margins.Right = CType(0.5!, Single)
        Me.PageSettings.Margins.Top = CType(0.5!, Single)
        Me.PageSettings.PaperHeight = CType(11.0!, Single)
        Me.PageSettings.PaperWidth = CType(8.5!, Single)
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    Private WithEvents FormJ1SubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents WarningsSubReport As DataDynamics.ActiveReports.SubReport

#Region "Private Methods"

    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        If Building IsNot Nothing Then
            Try
                ' With a page height of 11 the threshold is 3, so a detail whose Y is 3.5 gets
                ' NewPage.Before.
                Dim pagebreakY As Double = ReportFunctions.GetCurrentPageHeight(Me) - _pageMargin
                If Detail1.CurrentLocation.Y > pagebreakY Then
                    Detail1.NewPage = NewPage.Before
                Else
                    Detail1.NewPage = NewPage.None
                End If
            Catch
                Detail1.NewPage = NewPage.None
            End Try

            ' A fresh room subreport is bound to the current Building on each format pass.
            FormJ1SubReport.Report = New MJFormJRoomReport1(Building)
        End If
    End Sub

#End Region 'Private Methods

    Private Sub GroupFooter1_Format(sender As Object, e As EventArgs) Handles GroupFooter1.Format
        ' The header holds no controls, so it is collapsed whenever the footer formats.
        GroupHeader1.Height = 0
        GroupHeader1.Visible = False
        ' Without flags, the footer takes zero height and is hidden, so it leaves no blank gap.
        If Building IsNot Nothing AndAlso Building.Flags.Count > 0 Then
            GroupFooter1.Visible = True
            WarningsSubReport.Report = New WarningsFooterPortrait(Building)
        Else
            GroupFooter1.Height = 0
            GroupFooter1.Visible = False
        End If
    End Sub

End Class
