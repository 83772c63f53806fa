Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Reports
Imports DataDynamics.ActiveReports

''' <summary>
''' The legacy heating system summary, laid out like the spreadsheet R&amp;D and engineering check
''' designs with: one table a manifold, in manifold name order, with a row for each of its
''' circuits (by number) and a total row.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SpreadsheetHeatingSystemSummaryReport
    Inherits Belderio.CAD.Application.MasterReportPortrait

#Region "Fields"
    ''' <summary>The manifolds of the project, one detail each; also the data source.</summary>
    Private m_Manifolds As List(Of Manifold)
    ''' <summary>The manifold of the next detail; reset when the report starts.</summary>
    Private m_ManifoldIndex As Integer
#End Region

#Region "Constructors"
    ''' <summary>The summary of project's manifolds and circuits.</summary>
    Public Sub New(ByVal project As CADDocument)
        MyBase.New(project)
        InitializeComponent()
        ReportTitle = "Heating System Summary"
        ReportSubTitle = "Circuits by Manifold"
        m_Manifolds = project.ManifoldsAll.OrderBy(Function(m) m.Name, New Library.AlphanumComparator).ToList()
        DataSource = m_Manifolds
        Legend = ReportFunctions.ReportLegendTextPortrait
    End Sub
#End Region

#Region "Event Methods"
    Private Sub SpreadsheetHeatingSystemSummaryReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        m_ManifoldIndex = 0
    End Sub

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        If m_ManifoldIndex >= m_Manifolds.Count Then Return
        Dim m As Manifold = m_Manifolds(m_ManifoldIndex)
        m_ManifoldIndex += 1
        ManifoldLabel.Text = "Manifold " & m.Name
        CircuitsSubReport.Report = CircuitsTable(m).GenerateReport()
    End Sub
#End Region

#Region "Methods"
    ''' <summary>The table of the circuits of manifold, with its total row last.</summary>
    Private Function CircuitsTable(ByVal manifold As Manifold) As TableReport
        Dim tr As TableReport = ReportFunctions.FormatTableReport(New TableReport)
        With tr
            .DataSource = ReportFunctions.GetCircuitSummaryList(manifold)
            .AddColumn("Circuit", "CircuitNumberText", TextAlignment.Left)
            .AddColumn("Rooms" & vbNewLine & "Served", 1, "ServedRoomsText", TextAlignment.Left)
            .AddColumn("Tubing", "TubingText", TextAlignment.Left)
            .AddColumn("Length", "TotalLengthText", TextAlignment.Right)
            .AddColumn("In" & vbNewLine & "Panel", "LengthInPanelText", TextAlignment.Right)
            .AddColumn("Spacing", "AverageSpacingText", TextAlignment.Right)
            .AddColumn("Area", "AreaCoveredText", TextAlignment.Right)
            .AddColumn("Flow", "FlowrateText", TextAlignment.Right)
            .AddColumn("Head" & vbNewLine & "Loss", "HeadLossText", TextAlignment.Right)
            .AddColumn("ΔT", "TemperatureDropText", TextAlignment.Right)
            .AddColumn("Output", "RadiantOutputText", TextAlignment.Right)
            .AddColumn("Load", "TotalLoadText", TextAlignment.Right)
            .AddColumn("Actuator", "HasActuatorText", TextAlignment.Center)
            .MinimumColumnWidth = 0.1
        End With
        Return tr
    End Function
#End Region


    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents ManifoldLabel As DataDynamics.ActiveReports.Label
    Private WithEvents CircuitsSubReport As DataDynamics.ActiveReports.SubReport

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.ManifoldLabel = New DataDynamics.ActiveReports.Label()
        Me.CircuitsSubReport = New DataDynamics.ActiveReports.SubReport()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ManifoldLabel, Me.CircuitsSubReport})
        Me.Detail1.Height = 0.6!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'ManifoldLabel
        '
        Me.ManifoldLabel.Height = 0.2!
        Me.ManifoldLabel.Left = 0!
        Me.ManifoldLabel.Name = "ManifoldLabel"
        Me.ManifoldLabel.Style = "font-family: Arial; font-size: 10pt; font-weight: bold"
        Me.ManifoldLabel.Top = 0.1!
        Me.ManifoldLabel.Width = 7.5!
        '
        'CircuitsSubReport
        '
        Me.CircuitsSubReport.CloseBorder = False
        Me.CircuitsSubReport.Height = 0.2!
        Me.CircuitsSubReport.Left = 0!
        Me.CircuitsSubReport.Name = "CircuitsSubReport"
        Me.CircuitsSubReport.Report = Nothing
        Me.CircuitsSubReport.ReportName = "Circuits"
        Me.CircuitsSubReport.Top = 0.35!
        Me.CircuitsSubReport.Width = 7.5!
        '
        'SpreadsheetHeatingSystemSummaryReport
        '
        Me.Sections.Add(Me.Detail1)
    End Sub

End Class
