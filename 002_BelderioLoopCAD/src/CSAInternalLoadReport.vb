' Builds the internal loads section at format time. A generic table report is built over per-room
' summary rows from all the building's rooms. That table is placed in the subreport under the
' title, and the building's total internal gain goes into the label below.
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Reports
Imports DataDynamics.ActiveReports

''' <summary>
''' The internal loads section of the CSA load details: the internal cooling load of each room
''' occupied at peak cooling, and the building's total internal gain.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CSAInternalLoadReport
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region "Designer"
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents lblInternalLoadTitle As DataDynamics.ActiveReports.Label
    Private WithEvents InternalLoadsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblTotalInternalLoad As DataDynamics.ActiveReports.Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblInternalLoadTitle = New DataDynamics.ActiveReports.Label()
        Me.InternalLoadsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblTotalInternalLoad = New DataDynamics.ActiveReports.Label()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblInternalLoadTitle, Me.InternalLoadsSubReport, Me.lblTotalInternalLoad})
        Me.Detail1.Height = 0.7!
        Me.Detail1.Name = "Detail1"
        '
        'lblInternalLoadTitle
        '
        Me.lblInternalLoadTitle.Height = 0.2!
        Me.lblInternalLoadTitle.Left = 0!
        Me.lblInternalLoadTitle.Name = "lblInternalLoadTitle"
        Me.lblInternalLoadTitle.Style = "font-family: Arial; font-size: 10pt; font-weight: bold"
        Me.lblInternalLoadTitle.Text = "Internal Loads"
        Me.lblInternalLoadTitle.Top = 0!
        Me.lblInternalLoadTitle.Width = 4!
        '
        'InternalLoadsSubReport
        '
        Me.InternalLoadsSubReport.CloseBorder = False
        Me.InternalLoadsSubReport.Height = 0.2!
        Me.InternalLoadsSubReport.Left = 0!
        Me.InternalLoadsSubReport.Name = "InternalLoadsSubReport"
        Me.InternalLoadsSubReport.Report = Nothing
        Me.InternalLoadsSubReport.ReportName = "Internal Loads"
        Me.InternalLoadsSubReport.Top = 0.2!
        Me.InternalLoadsSubReport.Width = 4!
        '
        'lblTotalInternalLoad
        '
        Me.lblTotalInternalLoad.Height = 0.2!
        Me.lblTotalInternalLoad.Left = 0!
        Me.lblTotalInternalLoad.Name = "lblTotalInternalLoad"
        Me.lblTotalInternalLoad.Style = "font-family: Arial; font-size: 8pt; font-weight: bold"
        Me.lblTotalInternalLoad.Text = ""
        Me.lblTotalInternalLoad.Top = 0.45!
        Me.lblTotalInternalLoad.Width = 4!
        '
        'CSAInternalLoadReport
        '
        Me.MasterReport = False
        Me.PrintWidth = 9.761!
        Me.Sections.Add(Me.Detail1)
    End Sub
#End Region

    Private m_Building As CSABuilding

    ''' <summary>The section of building.</summary>
    Public Sub New(ByVal building As CSABuilding)
        InitializeComponent()
        m_Building = building
    End Sub

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ' The shared table formatting is applied before any column is added.
        Dim table As TableReport = ReportFunctions.FormatTableReport(New TableReport)
        With table
            ' The second argument of each column names a property of the summary rows, so these
            ' names must match those rows.
            .DataSource = CSAReportsData.GetInternalRoomLoadSummary(m_Building.Rooms)
            .AddColumn("Room", 2.5F, "RoomName", TextAlignment.Left)
            .AddColumn("Internal Load", 1.5F, "InternalCoolingLoad", TextAlignment.Right)
            .ShowFooter = False
            ' The Room column is the one whose width varies.
            .VariableWidthColumn = .Columns(0)
        End With
        InternalLoadsSubReport.Report = table.GenerateReport()
        ' The total is read from the building's heat gain rather than added up from the table
        ' rows, and it is shown with its units.
        lblTotalInternalLoad.Text = "Total Internal Load: " & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueUnitsText(m_Building.HeatGain.InternalLoad)
    End Sub

End Class
