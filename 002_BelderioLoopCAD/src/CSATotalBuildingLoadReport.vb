' Builds the total building load section when the detail formats from the building stored by the
' constructor. The breakdown table is placed in its subreport. The heat loss chart is always drawn
' into the left chart control. The heat gain chart is drawn into the right-hand control only when
' total sensible gain is positive. Otherwise that control is hidden with zero height.
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Units

''' <summary>
''' The total building load section of the CSA load details: the loads part by part, a chart of
''' the heat loss by part and, when the building gains heat, one of the heat gain.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CSATotalBuildingLoadReport
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region "Designer"
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents lblTotalLoadTitle As DataDynamics.ActiveReports.Label
    Private WithEvents LoadBreakdownSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents HeatingLoadChartControl As DataDynamics.ActiveReports.ChartControl
    Private WithEvents SensibleLoadChartControl As DataDynamics.ActiveReports.ChartControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblTotalLoadTitle = New DataDynamics.ActiveReports.Label()
        Me.LoadBreakdownSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.HeatingLoadChartControl = New DataDynamics.ActiveReports.ChartControl()
        Me.SensibleLoadChartControl = New DataDynamics.ActiveReports.ChartControl()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblTotalLoadTitle, Me.LoadBreakdownSubReport, Me.HeatingLoadChartControl, Me.SensibleLoadChartControl})
        Me.Detail1.Height = 2.8!
        Me.Detail1.Name = "Detail1"
        '
        'lblTotalLoadTitle
        '
        Me.lblTotalLoadTitle.Height = 0.2!
        Me.lblTotalLoadTitle.Left = 0!
        Me.lblTotalLoadTitle.Name = "lblTotalLoadTitle"
        Me.lblTotalLoadTitle.Style = "font-family: Arial; font-size: 10pt; font-weight: bold"
        Me.lblTotalLoadTitle.Text = "Total Building Load"
        Me.lblTotalLoadTitle.Top = 0!
        Me.lblTotalLoadTitle.Width = 4!
        '
        'LoadBreakdownSubReport
        '
        Me.LoadBreakdownSubReport.CloseBorder = False
        Me.LoadBreakdownSubReport.Height = 0.2!
        Me.LoadBreakdownSubReport.Left = 0!
        Me.LoadBreakdownSubReport.Name = "LoadBreakdownSubReport"
        Me.LoadBreakdownSubReport.Report = Nothing
        Me.LoadBreakdownSubReport.ReportName = "Load Breakdown Table"
        Me.LoadBreakdownSubReport.Top = 0.2!
        Me.LoadBreakdownSubReport.Width = 3.5!
        '
        'HeatingLoadChartControl
        '
        Me.HeatingLoadChartControl.Height = 2.5!
        Me.HeatingLoadChartControl.Left = 3.6!
        Me.HeatingLoadChartControl.Name = "HeatingLoadChartControl"
        Me.HeatingLoadChartControl.Top = 0.2!
        Me.HeatingLoadChartControl.Width = 3!
        '
        'SensibleLoadChartControl
        '
        Me.SensibleLoadChartControl.Height = 2.5!
        Me.SensibleLoadChartControl.Left = 6.7!
        Me.SensibleLoadChartControl.Name = "SensibleLoadChartControl"
        Me.SensibleLoadChartControl.Top = 0.2!
        Me.SensibleLoadChartControl.Width = 3!
        '
        'CSATotalBuildingLoadReport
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

    ''' <summary>
    ''' The heating chart is drawn whatever its value, while the gain chart depends on the sensible
    ''' test.
    ''' </summary>
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        LoadBreakdownSubReport.Report = New CSALoadBreakdownTableReport(m_Building, {1.5F, 0.9F, 0.9F}, 8.0F)
        CSAReportsData.CreateCSALoadSeriesChart(m_Building.HeatLoss, HeatingLoadChartControl, 8)
        ' A total sensible gain of exactly zero counts as no cooling, the same test the rooms and
        ' zones section uses.
        If m_Building.HeatGain.TotalSensible > UnitPower.Zero Then
            CSAReportsData.CreateCSALoadSeriesChart(m_Building.HeatGain, SensibleLoadChartControl, 8)
        Else
            ' Zero height keeps the hidden chart from holding open space in the detail.
            SensibleLoadChartControl.Height = 0
            SensibleLoadChartControl.Visible = False
        End If
    End Sub

End Class
