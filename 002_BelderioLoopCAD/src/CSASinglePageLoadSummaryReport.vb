' Builds the one-page load summary when the detail formats. The conditions subreport is filled
' from Building in every case. Heating loss, total sensible gain and latent gain are then read. If
' either heating or sensible is above zero, the breakdown table and the three total labels are
' filled, and the sensible and latent labels are shown only when sensible is positive. Otherwise
' the table and all three labels are hidden with zero height. The constructor sets only the
' titles, and Building is read nowhere but Detail1_Format.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Units

''' <summary>
''' The CSA F280 load summary on one page: the outdoor and indoor design conditions, the building's
''' loads part by part, and the heating, sensible and latent totals. Set Building before the report
''' runs; the loads are left out when the building has none.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CSASinglePageLoadSummaryReport
    Inherits MasterReportPortrait

#Region "Designer"
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents ConditionsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents LoadBreakdownSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lbltotalheating As DataDynamics.ActiveReports.Label
    Private WithEvents lbltotalsensible As DataDynamics.ActiveReports.Label
    Private WithEvents lbltotallatent As DataDynamics.ActiveReports.Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.ConditionsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.LoadBreakdownSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lbltotalheating = New DataDynamics.ActiveReports.Label()
        Me.lbltotalsensible = New DataDynamics.ActiveReports.Label()
        Me.lbltotallatent = New DataDynamics.ActiveReports.Label()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ConditionsSubReport, Me.lbltotalheating, Me.lbltotalsensible, Me.lbltotallatent, Me.LoadBreakdownSubReport})
        Me.Detail1.Height = 2.0!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'ConditionsSubReport
        '
        Me.ConditionsSubReport.CloseBorder = False
        Me.ConditionsSubReport.Height = 0.4!
        Me.ConditionsSubReport.Left = 0!
        Me.ConditionsSubReport.Name = "ConditionsSubReport"
        Me.ConditionsSubReport.ReportName = "Conditions"
        Me.ConditionsSubReport.Top = 0.1!
        Me.ConditionsSubReport.Width = 7.5!
        '
        'lbltotalheating
        '
        Me.lbltotalheating.Height = 0.2!
        Me.lbltotalheating.Left = 0!
        Me.lbltotalheating.Name = "lbltotalheating"
        Me.lbltotalheating.Style = "font-family: Arial; font-size: 8pt; font-weight: bold"
        Me.lbltotalheating.Top = 0.6!
        Me.lbltotalheating.Width = 2.5!
        '
        'lbltotalsensible
        '
        Me.lbltotalsensible.Height = 0.2!
        Me.lbltotalsensible.Left = 2.5!
        Me.lbltotalsensible.Name = "lbltotalsensible"
        Me.lbltotalsensible.Style = "font-family: Arial; font-size: 8pt; font-weight: bold"
        Me.lbltotalsensible.Top = 0.6!
        Me.lbltotalsensible.Width = 2.5!
        '
        'lbltotallatent
        '
        Me.lbltotallatent.Height = 0.2!
        Me.lbltotallatent.Left = 5.0!
        Me.lbltotallatent.Name = "lbltotallatent"
        Me.lbltotallatent.Style = "font-family: Arial; font-size: 8pt; font-weight: bold"
        Me.lbltotallatent.Top = 0.6!
        Me.lbltotallatent.Width = 2.5!
        '
        'LoadBreakdownSubReport
        '
        Me.LoadBreakdownSubReport.CloseBorder = False
        Me.LoadBreakdownSubReport.Height = 0.4!
        Me.LoadBreakdownSubReport.Left = 0!
        Me.LoadBreakdownSubReport.Name = "LoadBreakdownSubReport"
        Me.LoadBreakdownSubReport.ReportName = "Load Breakdown Table"
        Me.LoadBreakdownSubReport.Top = 0.9!
        Me.LoadBreakdownSubReport.Width = 4.0!
        '
        'CSASinglePageLoadSummaryReport
        '
        Me.Sections.Add(Me.Detail1)
    End Sub
#End Region

#Region "Constructors"
    ''' <summary>A summary with no building yet; set Building before the report runs.</summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ReportTitle = "Load Summary"
        ReportSubTitle = "CSA F280 Load Calculation"
    End Sub
#End Region

#Region "Properties"
    ''' <summary>The calculated building the summary shows.</summary>
    Public Property Building As CSABuilding
#End Region

#Region "Event Methods"
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ' The conditions are filled before the load test, so they appear even for a building with
        ' no load.
        ConditionsSubReport.Report = New CSASingleSummaryPage(Building)
        Dim heating = Building.HeatLoss.TotalLoad
        Dim sensible = Building.HeatGain.TotalSensible
        Dim latent = Building.HeatGain.LatentGain
        ' For example, positive heating with zero sensible takes this branch, showing the table
        ' and the heating total but hiding the sensible and latent labels. Zero for both goes to
        ' Else.
        If heating > UnitPower.Zero OrElse sensible > UnitPower.Zero Then
            ' The gain column of the table is there only when the building gains heat.
            LoadBreakdownSubReport.Report = New CSALoadBreakdownTableReport(Building, {1.5!, 1.0!, 1.0!}, 7)
            lbltotalheating.Text = "Total Heating: " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(heating)
            lbltotalsensible.Text = "Total Sensible: " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(sensible)
            ' A latent gain of Nothing is shown as zero.
            lbltotallatent.Text = "Total Latent: " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(If(latent, UnitPower.Zero))
            Dim cooled = sensible > UnitPower.Zero
            ' These two labels keep their height when hidden. They sit on the heating label's row,
            ' which stays, so nothing below moves.
            lbltotalsensible.Visible = cooled
            lbltotallatent.Visible = cooled
        Else
            ' With no load at all the load controls take no room.
            For Each c As DataDynamics.ActiveReports.ARControl In {LoadBreakdownSubReport, lbltotalheating, lbltotalsensible, lbltotallatent}
                c.Height = 0
                c.Visible = False
            Next
        End If
    End Sub
#End Region

End Class
