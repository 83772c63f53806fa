' Builds a landscape heating system summary from a materials-list project, with sections that nest
' from the outside in: report header/footer, zone header/footer, room-details header/footer, and
' the detail section. The constructor collects one panel per distinct construction name among
' heated rooms and binds that list as the data source, so the detail section formats once per
' construction. Each section's Format handler first decides whether to start a new page, using
' MIN_HEIGHT against the current page height, and then builds the subreport that section shows.
' The detail handler walks m_panels through m_rowCounter, which ReportStart resets before each
' run. Load columns and their footnotes appear only when the project is not drawing-only.
Imports Belderio.LoopCAD.ReportFunctions
Imports Belderio.LoopCAD.MLReportFunctions
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Reports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class MLHeatingSummaryReport
    Inherits Belderio.CAD.Application.MasterReportLandscape

    ''' <summary>
    ''' The detail section holds one construction label and one construction table; both are
    ''' overwritten for each panel record in its Format handler.
    ''' </summary>
    Private WithEvents HeatingSystemSummaryReportRoomHeatingDetails As DataDynamics.ActiveReports.Detail
    Friend WithEvents HeatingSystemSummaryReportHeader As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents HeatingSystemSummaryReportFooter As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents ProjectSummaryReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents ConstructionSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents ConstructionLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label
    Friend WithEvents Label3 As DataDynamics.ActiveReports.Label
    Friend WithEvents ManifoldSummarySubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' Header of the room-details group; its FirstDetail keep-together setting keeps the heading on
    ''' the same page as the first construction table.
    ''' </summary>
    Private WithEvents HeatingSystemSummartReportRoomHeatingDetailsHeader As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Label4 As DataDynamics.ActiveReports.Label
    Private WithEvents ZoneHeatingSummaryHeader As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents ZoneSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents SupplyLabel As DataDynamics.ActiveReports.Label
    Private WithEvents SupplySubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents ZoneHeatingSummaryFooter As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents NonRadiantRoomSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblTitle As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Footer of the room-details group, holding the non-radiant room table; GetNonRadiantRoomTable
    ''' collapses and hides it when there are no such rooms.
    ''' </summary>
    Friend WithEvents HeatingSystemSummartReportRoomHeatingDetailsFooter As DataDynamics.ActiveReports.GroupFooter

    ''' <summary>
    ''' Space, in report units, that must remain below a section's start. For example, if
    ''' GetCurrentPageHeight returns 10, a section starting at Y 8.5 is past 8 and moves to a new
    ''' page.
    ''' </summary>
    Const MIN_HEIGHT As Double = 2.0

    ''' <summary>
    ''' One entry per distinct construction name among heated rooms, in room order. Each entry gives
    ''' one construction table in the detail section.
    ''' </summary>
    Private m_panels As IList(Of Radiant.RadiantPanelStructure)
    ''' <summary>
    ''' Index of the panel the next detail Format will use; it is advanced only after a panel has
    ''' been consumed, and ReportStart sets it back to 0.
    ''' </summary>
    Private m_rowCounter As Integer
    ''' <summary>
    ''' While False, the zone header collapses the supply label and supply subreport to zero height
    ''' and hides them.
    ''' </summary>
    Private m_supplyReportNeedOwnPage As Boolean = False

    ''' <summary>
    ''' Shared source for the panel list, the legend, every subreport and both room tables; it is
    ''' set in the constructor before any other member reads it.
    ''' </summary>
    Private m_materialsListProject As MaterialsListProject

    ''' <summary>
    ''' No resources of its own are released here; disposal is left to the base report.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MLHeatingSummaryReport))
        Me.HeatingSystemSummaryReportRoomHeatingDetails = New DataDynamics.ActiveReports.Detail
        Me.ConstructionSubReport = New DataDynamics.ActiveReports.SubReport
        Me.ConstructionLabel = New DataDynamics.ActiveReports.Label
        Me.HeatingSystemSummaryReportHeader = New DataDynamics.ActiveReports.GroupHeader
        Me.ProjectSummaryReport = New DataDynamics.ActiveReports.SubReport
        Me.Label2 = New DataDynamics.ActiveReports.Label
        Me.Line1 = New DataDynamics.ActiveReports.Line
        Me.HeatingSystemSummaryReportFooter = New DataDynamics.ActiveReports.GroupFooter
        Me.Label3 = New DataDynamics.ActiveReports.Label
        Me.ManifoldSummarySubReport = New DataDynamics.ActiveReports.SubReport
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader = New DataDynamics.ActiveReports.GroupHeader
        Me.Label4 = New DataDynamics.ActiveReports.Label
        Me.HeatingSystemSummartReportRoomHeatingDetailsFooter = New DataDynamics.ActiveReports.GroupFooter
        Me.ZoneHeatingSummaryHeader = New DataDynamics.ActiveReports.GroupHeader
        Me.ZoneSubReport = New DataDynamics.ActiveReports.SubReport
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.SupplyLabel = New DataDynamics.ActiveReports.Label
        Me.SupplySubReport = New DataDynamics.ActiveReports.SubReport
        Me.ZoneHeatingSummaryFooter = New DataDynamics.ActiveReports.GroupFooter
        Me.NonRadiantRoomSubReport = New DataDynamics.ActiveReports.SubReport
        Me.lblTitle = New DataDynamics.ActiveReports.Label
        CType(Me.ConstructionLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplyLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'HeatingSystemSummaryReportRoomHeatingDetails
        '
        Me.HeatingSystemSummaryReportRoomHeatingDetails.ColumnSpacing = 0.0!
        Me.HeatingSystemSummaryReportRoomHeatingDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ConstructionSubReport, Me.ConstructionLabel})
        Me.HeatingSystemSummaryReportRoomHeatingDetails.Height = 0.8125!
        Me.HeatingSystemSummaryReportRoomHeatingDetails.KeepTogether = True
        Me.HeatingSystemSummaryReportRoomHeatingDetails.Name = "HeatingSystemSummaryReportRoomHeatingDetails"
        '
        'ConstructionSubReport
        '
        Me.ConstructionSubReport.CloseBorder = False
        Me.ConstructionSubReport.Height = 0.375!
        Me.ConstructionSubReport.Left = 0.0!
        Me.ConstructionSubReport.Name = "ConstructionSubReport"
        Me.ConstructionSubReport.Report = Nothing
        Me.ConstructionSubReport.ReportName = "SubReport1"
        Me.ConstructionSubReport.Top = 0.3225!
        Me.ConstructionSubReport.Width = 9.938!
        '
        'ConstructionLabel
        '
        Me.ConstructionLabel.Height = 0.1875!
        Me.ConstructionLabel.HyperLink = Nothing
        Me.ConstructionLabel.Left = 0.0!
        Me.ConstructionLabel.Name = "ConstructionLabel"
        Me.ConstructionLabel.Style = ""
        Me.ConstructionLabel.Text = "constructionLabel"
        Me.ConstructionLabel.Top = 0.093!
        Me.ConstructionLabel.Width = 4.9375!
        '
        'HeatingSystemSummaryReportHeader
        '
        Me.HeatingSystemSummaryReportHeader.CanShrink = True
        Me.HeatingSystemSummaryReportHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ProjectSummaryReport, Me.Label2, Me.Line1})
        Me.HeatingSystemSummaryReportHeader.Height = 1.197917!
        Me.HeatingSystemSummaryReportHeader.Name = "HeatingSystemSummaryReportHeader"
        '
        'ProjectSummaryReport
        '
        Me.ProjectSummaryReport.CloseBorder = False
        Me.ProjectSummaryReport.Height = 0.7085!
        Me.ProjectSummaryReport.Left = 0.0!
        Me.ProjectSummaryReport.Name = "ProjectSummaryReport"
        Me.ProjectSummaryReport.Report = Nothing
        Me.ProjectSummaryReport.ReportName = "SubReport1"
        Me.ProjectSummaryReport.Top = 0.3125!
        Me.ProjectSummaryReport.Width = 9.9375!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.0!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label2.Text = "Project Summary"
        Me.Label2.Top = 0.083!
        Me.Label2.Width = 2.75!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 1.125!
        Me.Line1.Width = 10.0!
        Me.Line1.X1 = 10.0!
        Me.Line1.X2 = 0.0!
        Me.Line1.Y1 = 1.125!
        Me.Line1.Y2 = 1.125!
        '
        'HeatingSystemSummaryReportFooter
        '
        Me.HeatingSystemSummaryReportFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label3, Me.ManifoldSummarySubReport})
        Me.HeatingSystemSummaryReportFooter.Height = 0.84375!
        Me.HeatingSystemSummaryReportFooter.Name = "HeatingSystemSummaryReportFooter"
        '
        'Label3
        '
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 0.0!
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label3.Text = "Manifold Summary"
        Me.Label3.Top = 0.1335!
        Me.Label3.Width = 2.75!
        '
        'ManifoldSummarySubReport
        '
        Me.ManifoldSummarySubReport.CloseBorder = False
        Me.ManifoldSummarySubReport.Height = 0.375!
        Me.ManifoldSummarySubReport.Left = 0.0!
        Me.ManifoldSummarySubReport.Name = "ManifoldSummarySubReport"
        Me.ManifoldSummarySubReport.Report = Nothing
        Me.ManifoldSummarySubReport.ReportName = "SubReport2"
        Me.ManifoldSummarySubReport.Top = 0.353!
        Me.ManifoldSummarySubReport.Width = 9.9375!
        '
        'HeatingSystemSummartReportRoomHeatingDetailsHeader
        '
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label4})
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader.GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.FirstDetail
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader.Height = 0.2916667!
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader.KeepTogether = True
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader.Name = "HeatingSystemSummartReportRoomHeatingDetailsHeader"
        '
        'Label4
        '
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 0.0!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label4.Text = "Room Heating Summary (By Construction Type)"
        Me.Label4.Top = 0.1!
        Me.Label4.Width = 3.25!
        '
        'HeatingSystemSummartReportRoomHeatingDetailsFooter
        '
        Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.NonRadiantRoomSubReport, Me.lblTitle})
        Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.Height = 0.47!
        Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.Name = "HeatingSystemSummartReportRoomHeatingDetailsFooter"
        '
        'ZoneHeatingSummaryHeader
        '
        Me.ZoneHeatingSummaryHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ZoneSubReport, Me.Label1, Me.SupplyLabel, Me.SupplySubReport})
        Me.ZoneHeatingSummaryHeader.Height = 0.7598332!
        Me.ZoneHeatingSummaryHeader.Name = "ZoneHeatingSummaryHeader"
        '
        'ZoneSubReport
        '
        Me.ZoneSubReport.CloseBorder = False
        Me.ZoneSubReport.Height = 0.25!
        Me.ZoneSubReport.Left = 0.0!
        Me.ZoneSubReport.Name = "ZoneSubReport"
        Me.ZoneSubReport.Report = Nothing
        Me.ZoneSubReport.ReportName = "SubReport1"
        Me.ZoneSubReport.Top = 0.434!
        Me.ZoneSubReport.Width = 9.9375!
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Zone Heating Summary"
        Me.Label1.Top = 0.2040001!
        Me.Label1.Width = 2.75!
        '
        'SupplyLabel
        '
        Me.SupplyLabel.Height = 0.025!
        Me.SupplyLabel.HyperLink = Nothing
        Me.SupplyLabel.Left = 0.0!
        Me.SupplyLabel.Name = "SupplyLabel"
        Me.SupplyLabel.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.SupplyLabel.Text = "Supply Summary"
        Me.SupplyLabel.Top = 0.07000017!
        Me.SupplyLabel.Width = 2.75!
        '
        'SupplySubReport
        '
        Me.SupplySubReport.CloseBorder = False
        Me.SupplySubReport.Height = 0.025!
        Me.SupplySubReport.Left = 0.0!
        Me.SupplySubReport.Name = "SupplySubReport"
        Me.SupplySubReport.Report = Nothing
        Me.SupplySubReport.ReportName = "SupplySubReport"
        Me.SupplySubReport.Top = 0.1220001!
        Me.SupplySubReport.Width = 9.938!
        '
        'ZoneHeatingSummaryFooter
        '
        Me.ZoneHeatingSummaryFooter.Height = 0.0!
        Me.ZoneHeatingSummaryFooter.Name = "ZoneHeatingSummaryFooter"
        '
        'NonRadiantRoomSubReport
        '
        Me.NonRadiantRoomSubReport.CloseBorder = False
        Me.NonRadiantRoomSubReport.Height = 0.05!
        Me.NonRadiantRoomSubReport.Left = 0.0!
        Me.NonRadiantRoomSubReport.Name = "NonRadiantRoomSubReport"
        Me.NonRadiantRoomSubReport.Report = Nothing
        Me.NonRadiantRoomSubReport.ReportName = "SubReport1"
        Me.NonRadiantRoomSubReport.Top = 0.323!
        Me.NonRadiantRoomSubReport.Width = 9.938!
        '
        'lblTitle
        '
        Me.lblTitle.Height = 0.1875!
        Me.lblTitle.HyperLink = Nothing
        Me.lblTitle.Left = 0.0!
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Style = ""
        Me.lblTitle.Text = "Non-Radiant Heated Rooms"
        Me.lblTitle.Top = 0.093!
        Me.lblTitle.Width = 4.9375!
        '
        'MLHeatingSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.HeatingSystemSummaryReportHeader)
        Me.Sections.Add(Me.ZoneHeatingSummaryHeader)
        Me.Sections.Add(Me.HeatingSystemSummartReportRoomHeatingDetailsHeader)
        Me.Sections.Add(Me.HeatingSystemSummaryReportRoomHeatingDetails)
        Me.Sections.Add(Me.HeatingSystemSummartReportRoomHeatingDetailsFooter)
        Me.Sections.Add(Me.ZoneHeatingSummaryFooter)
        Me.Sections.Add(Me.HeatingSystemSummaryReportFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: no" & _
                    "rmal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.ConstructionLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplyLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' The CAD document goes to the base report and is read back later as Me.Project by the project
    ''' header and the construction table footnote.
    ''' </summary>
    Public Sub New(ByVal project As CAD.Document.CADDocument, ByVal mlProj As MaterialsListProject)
        MyBase.New(project)
        m_materialsListProject = mlProj
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MyBase.ReportTitle = "Heating System Summary"
        ' An empty subtitle is passed so the base report shows no subtitle text under the title.
        MyBase.ReportSubTitle = ""

        ' GetPanels reads m_materialsListProject, so it must come after that field is set.
        m_panels = GetPanels()

        ' ActiveReports produces one detail record per list entry, so an empty list gives no
        ' construction tables at all.
        Me.DataSource = m_panels

        ' The fluid note must be assigned before the standard legend text is appended below, so it
        ' prints first.
        If m_materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
            ' This uses plain assignment, so it replaces whatever Legend held before; the line
            ' below appends either way.
            MyBase.Legend = "*Multiple fluid types are used, see water supply summary report for additional details." & vbNewLine
        End If

        ' With a single fluid type, the legend is only this landscape text appended to the
        ' existing value.
        MyBase.Legend += ReportFunctions.ReportLegendTextLandscape

    End Sub

    ''' <summary>
    ''' Before building the zone and supply subreports, decides whether the zone header should start
    ''' on a new page. If the page height or location lookup throws, it falls back to no forced
    ''' break.
    ''' </summary>
    Private Sub ZoneHeatingSystemSummaryReportPanelHeading_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneHeatingSummaryHeader.Format
        Try
            ' Starting this close to the page end would strand the heading and leave its subreport
            ' to flow onto the next page.
            If Me.ZoneHeatingSummaryHeader.CurrentLocation.Y > GetCurrentPageHeight(Me) - MIN_HEIGHT Then
                Me.ZoneHeatingSummaryHeader.NewPage = DataDynamics.ActiveReports.NewPage.Before
            Else
                Me.ZoneHeatingSummaryHeader.NewPage = DataDynamics.ActiveReports.NewPage.None
            End If
        Catch
            ' Falling back to no break means an error in the lookup never stops the report from
            ' rendering; the section simply flows where it is.
            Me.ZoneHeatingSummaryHeader.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try

        ' While the flag is False, the supply label and subreport are hidden and collapsed to zero
        ' height, so they leave no blank space in the zone header.
        If m_supplyReportNeedOwnPage = False Then
            SupplyLabel.Visible = False
            SupplyLabel.Height = 0
            SupplySubReport.Height = 0
            SupplySubReport.Visible = False
        End If

        ' Subreports are rebuilt each time the section formats, so a repeated format does not
        ' reuse an already rendered report.
        ZoneSubReport.Report = Me.CreateZoneReport

        ' The supply report is still built when the subreport is hidden; hiding only affects what
        ' prints.
        SupplySubReport.Report = MLReportFunctions.CreateMLSupplyReport(m_materialsListProject, SupplySubReport.Width)

    End Sub

    ''' <summary>
    ''' Rebuilds the project header subreport each time the report header formats, so it is never
    ''' reused from an earlier format.
    ''' </summary>
    Private Sub SystemHeaderSubReport_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeatingSystemSummaryReportHeader.Format
        ProjectSummaryReport.Report = CreateProjectHeaderReport()
    End Sub

    ''' <summary>
    ''' Formats one construction record: the page-break check runs first, then the label and table
    ''' for the panel at m_rowCounter are filled in. For example, with a page height of 10.5 the
    ''' limit is 8.5, so a detail at Y 8.4 stays on the page and one at 8.6 breaks.
    ''' </summary>
    Private Sub HeatingSystemSummaryReportRoomHeatingDetails_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeatingSystemSummaryReportRoomHeatingDetails.Format
        Try
            Dim maxHeight As Double = GetCurrentPageHeight(Me) - MIN_HEIGHT

            If Me.HeatingSystemSummaryReportRoomHeatingDetails.CurrentLocation.Y > maxHeight Then
                HeatingSystemSummaryReportRoomHeatingDetails.NewPage = DataDynamics.ActiveReports.NewPage.Before
            Else
                HeatingSystemSummaryReportRoomHeatingDetails.NewPage = DataDynamics.ActiveReports.NewPage.None
            End If
        Catch
            HeatingSystemSummaryReportRoomHeatingDetails.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try
        ' With no heated rooms there are no panels, so indexing is skipped and the detail section
        ' shows nothing.
        If m_panels.Count > 0 Then

            ' m_panels is also the report's data source, so each detail Format takes the next
            ' panel by position. This only stays in step because this handler runs once per record
            ' and m_rowCounter is reset to 0 at ReportStart.
            Dim panel As Belderio.Radiant.RadiantPanelStructure = m_panels(m_rowCounter)
            ConstructionLabel.Text = panel.Name

            Dim constructionTableReport As New TableReport

            ' The table lists only rooms whose construction matches this panel's name, so each
            ' detail shows one construction group.
            constructionTableReport = GetConstructionTable(panel.Name)
            ' Matches the table to the subreport width so every construction table spans the same
            ' width.
            constructionTableReport.AutoSizeWidth = ConstructionSubReport.Width

            Me.ConstructionSubReport.Report = constructionTableReport.GenerateReport()

            ' The counter is incremented only inside the Count check, so it never moves past an
            ' empty list.
            m_rowCounter += 1
        End If

    End Sub


    ''' <summary>
    ''' Positions the room-details footer and fills it with the non-radiant room table when one
    ''' exists.
    ''' </summary>
    Private Sub HeatingSystemSummartReportRoomHeatingDetailsFooter_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeatingSystemSummartReportRoomHeatingDetailsFooter.Format
        Try
            Dim maxHeight As Double = GetCurrentPageHeight(Me) - MIN_HEIGHT
            If Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.CurrentLocation.Y > maxHeight Then
                Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.NewPage = DataDynamics.ActiveReports.NewPage.Before
            Else
                Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.NewPage = DataDynamics.ActiveReports.NewPage.None
            End If
        Catch
            Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try
        Dim nonRadiantReport As New TableReport
        ' This call can set the footer's Height to 0 and Visible to False while the footer is
        ' being formatted, when there are no non-radiant rooms.
        nonRadiantReport = GetNonRadiantRoomTable()
        ' Nothing means there are no non-radiant rooms; the footer has already been hidden in that
        ' case.
        If nonRadiantReport IsNot Nothing Then
            Me.NonRadiantRoomSubReport.Report = nonRadiantReport.GenerateReport()
        End If
    End Sub

    ''' <summary>
    ''' Last section: after the same page-break check, it builds the manifold summary fresh each
    ''' time the footer formats.
    ''' </summary>
    Private Sub HeatingSystemSummaryReportFooter_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeatingSystemSummaryReportFooter.Format
        Try
            Dim maxHeight As Double = GetCurrentPageHeight(Me) - MIN_HEIGHT
            If Me.HeatingSystemSummaryReportFooter.CurrentLocation.Y > maxHeight Then
                Me.HeatingSystemSummaryReportFooter.NewPage = DataDynamics.ActiveReports.NewPage.Before
            Else
                Me.HeatingSystemSummaryReportFooter.NewPage = DataDynamics.ActiveReports.NewPage.None
            End If
        Catch
            Me.HeatingSystemSummaryReportFooter.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try

        Me.ManifoldSummarySubReport.Report = Me.CreateManifoldReport()

    End Sub

    ''' <summary>
    ''' The header report receives both the materials-list project and the CAD document held by the
    ''' base report.
    ''' </summary>
    Private Function CreateProjectHeaderReport() As Object
        Dim report As New MLHeatingSystemHeaderReport(m_materialsListProject, Me.Project)
        With report
            ' The project header in this report includes tubing information.
            .ShowTubingInformation = True
        End With
        Return report
    End Function

    ''' <summary>
    ''' Returns a new zone summary for the zone header; it is called on every format of that
    ''' section.
    ''' </summary>
    Private Function CreateZoneReport() As MLZoneHeatingSummaryReport
        Dim report As New MLZoneHeatingSummaryReport(m_materialsListProject)
        With report
            ' Field rooms are left out of the zone summary in this report.
            .ShowFieldRooms = False
        End With
        Return report
    End Function

    ''' <summary>
    ''' A fresh manifold summary is built from the shared materials-list project on each call.
    ''' </summary>
    Private Function CreateManifoldReport() As MLManifoldSummaryReport
        Return New MLManifoldSummaryReport(m_materialsListProject)
    End Function


    ''' <summary>
    ''' Builds the room table for one construction. Data comes from the radiant room summary
    ''' filtered by name. Eleven columns are always added, plus five load columns when the project
    ''' is not drawing-only. Footnote (1) is always set, and (2) and (3) are added under the same
    ''' condition.
    ''' </summary>
    Private Function GetConstructionTable(ByVal constructionName As String) As TableReport

        Dim tbl As Reports.TableReport = ReportFunctions.FormatTableReport(New Reports.TableReport)

        With tbl

            ' Rows are limited to radiant rooms whose construction matches constructionName, which
            ' is the panel name from the detail section.
            .DataSource = GetMLRadiantRoomHeatingSummary(m_materialsListProject, constructionName)
            .AddColumn("Zone #", "ZoneNumberText", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Room Name", 1, "RoomNameText", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("Heating" & vbNewLine & "Type", "HeatingTypeText", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Floor" & vbNewLine & "Area", "AreaText", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Heated" & vbNewLine & "Area", "HeatedAreaText", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Manifold" & vbNewLine & "#", "ManifoldListText", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Tube" & vbNewLine & "Size", "TubeSizeText", DataDynamics.ActiveReports.TextAlignment.Center)
            ' The ¹ marker matches footnote (1) below.
            .AddColumn("RH" & vbNewLine & "Circuits" & "¹", "RHCircuitsText", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Tube" & vbNewLine & "Spacing", "SpacingList", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Tubing" & vbNewLine & "In Room", "TotalTubingInPanelText", DataDynamics.ActiveReports.TextAlignment.Center) ' Total Tubing In Site Build Radiant Room.
            .AddColumn("Floor" & vbNewLine & "Cover RV", "FloorCoverRvText", DataDynamics.ActiveReports.TextAlignment.Center)

            ' Column inclusion reads the materials-list settings, while the footnote check further
            ' down reads the CAD document's design settings.
            If m_materialsListProject.Settings.DrawingOnly = False Then
                .AddColumn("Required" & vbNewLine & "Temp.", "ReqHeatingTempText", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Unit RH" & vbNewLine & "Load", "UnitHeatingText", DataDynamics.ActiveReports.TextAlignment.Center)
                ' The ² and ³ markers match footnotes (2) and (3), which are only added when the
                ' load columns are.
                .AddColumn("RH Load" & "²", "HeatingLoadText", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Supplemental", "SupplementalHeatingText", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Total Load" & "³", "TotalHeatingLoadText", DataDynamics.ActiveReports.TextAlignment.Center)
            End If

            ' The low floor lets narrow columns shrink as far as needed when the table is
            ' auto-sized to the subreport width.
            .MinimumColumnWidth = 0.1!
            ' Caps the manifold list column so a long list of manifold numbers cannot take width
            ' from the other columns.
            .Columns.FindByDataFieldName("ManifoldListText").MaximumColumnWidth = 1
            ' Always present because the RH Circuits column with its ¹ marker is added in every
            ' case.
            .Footnote = "(1) Circuits assigned to this room.  Leaders from other rooms may not be counted."
            If Me.Project.DesignSettings.DrawingOnly = False Then
                .Footnote += " (2) Includes panel back loss. (3) Total load including panel back loss. Does not account for reclaimed loss within building envelope."
            End If
        End With
        Return tbl
    End Function

    ''' <summary>
    ''' Builds the table of non-radiant heated rooms. It uses the same columns and width rules as
    ''' the construction table but has no footnote markers and no footnotes. When the list is empty
    ''' it returns Nothing and hides the footer that would hold the table.
    ''' </summary>
    Private Function GetNonRadiantRoomTable() As TableReport
        Dim nonRadiantList = GetMLNonRadiantRoomHeatingSummary(m_materialsListProject)
        ' Count is read directly, so this expects the summary function to return a list rather
        ' than Nothing.
        If nonRadiantList.Count > 0 Then

            Dim tbl As Reports.TableReport = ReportFunctions.FormatTableReport(New Reports.TableReport)

            With tbl
                .DataSource = nonRadiantList

                .AddColumn("Zone #", "ZoneNumberText", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Room Name", 1, "RoomNameText", DataDynamics.ActiveReports.TextAlignment.Left)
                .AddColumn("Heating" & vbNewLine & "Type", "HeatingTypeText", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Floor" & vbNewLine & "Area", "AreaText", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Heated" & vbNewLine & "Area", "HeatedAreaText", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Manifold" & vbNewLine & "#", "ManifoldListText", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Tube" & vbNewLine & "Size", "TubeSizeText", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("RH" & vbNewLine & "Circuits", "RHCircuitsText", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Tube" & vbNewLine & "Spacing", "SpacingList", DataDynamics.ActiveReports.TextAlignment.Center)
                .AddColumn("Tubing" & vbNewLine & "In Room", "TotalTubingInPanelText", DataDynamics.ActiveReports.TextAlignment.Center) ' Total Tubing In Site Build Radiant Room.
                .AddColumn("Floor" & vbNewLine & "Cover RV", "FloorCoverRvText", DataDynamics.ActiveReports.TextAlignment.Center)

                If m_materialsListProject.Settings.DrawingOnly = False Then
                    .AddColumn("Required" & vbNewLine & "Temp.", "ReqHeatingTempText", DataDynamics.ActiveReports.TextAlignment.Center)
                    .AddColumn("Unit RH" & vbNewLine & "Load", "UnitHeatingText", DataDynamics.ActiveReports.TextAlignment.Center)
                    ' No ² or ³ markers here, because this table sets no footnotes for them to
                    ' refer to.
                    .AddColumn("RH Load", "HeatingLoadText", DataDynamics.ActiveReports.TextAlignment.Center)
                    .AddColumn("Supplemental", "SupplementalHeatingText", DataDynamics.ActiveReports.TextAlignment.Center)
                    .AddColumn("Total Load", "TotalHeatingLoadText", DataDynamics.ActiveReports.TextAlignment.Center)
                End If

                .MinimumColumnWidth = 0.1!
                ' Same one-unit cap as the construction table, so the manifold column has matching
                ' widths in both tables.
                .Columns.FindByDataFieldName("ManifoldListText").MaximumColumnWidth = 1
            End With
            ' Uses the construction subreport width so this table lines up with the construction
            ' tables above it.
            tbl.AutoSizeWidth = Me.ConstructionSubReport.Width
            Return tbl
        Else
            ' With no non-radiant rooms, the footer that holds this table is collapsed and hidden,
            ' and Nothing is returned so the caller leaves the subreport empty.
            Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.Height = 0.0
            Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.Visible = False
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Returns the distinct panels of heated rooms by exact name, in the order their rooms first
    ''' appear. For example, rooms A (Slab), B (unheated), C (Slab), D (Joist) give [Slab panel of
    ''' A, Joist panel of D]. Each candidate is checked against every kept entry, so the work grows
    ''' with rooms times distinct constructions.
    ''' </summary>
    Private Function GetPanels() As IList(Of Belderio.Radiant.RadiantPanelStructure)
        Dim l As New List(Of Belderio.Radiant.RadiantPanelStructure)

        For Each rmArea In m_materialsListProject.Floorplans.RoomAreas
            ' Unheated rooms have no construction table and are skipped.
            If rmArea.IsHeated Then
                Dim m_panel As Belderio.Radiant.RadiantPanelStructure = rmArea.PanelStructure
                Dim nameExists As Boolean = False
                For Each p In l
                    ' Names must match exactly. For heated rooms with the same construction, only
                    ' the first room's panel is kept, so each construction gets one table.
                    If p.Name = m_panel.Name Then nameExists = True
                Next
                ' The panel is added only after the whole kept list has been scanned, so a name
                ' already present is never added twice.
                If nameExists = False Then l.Add(m_panel)
            End If

        Next
        Return l
    End Function

    ''' <summary>
    ''' Runs before any section formats, so the counter is back at zero before the first detail
    ''' record.
    ''' </summary>
    Private Sub MLHeatingSummaryReport_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' Resets the detail position so a second run of the same report starts again at the first
        ' panel instead of running past the end of m_panels.
        m_rowCounter = 0
    End Sub
End Class
