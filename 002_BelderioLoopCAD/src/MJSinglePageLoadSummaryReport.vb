' Builds a one-page Manual J load summary for one building. The detail section fills two column
' subreports. When any heating, sensible or latent total is above zero, it also adds a breakdown
' table, three total labels and load charts; otherwise it collapses and hides those controls. The
' cooling chart and AED subreport appear only when the building has cooled rooms. The group footer
' shows warnings only when the building has flags. Both Format handlers read the same building
' field.
Option Explicit On
Option Strict Off
Imports System.Drawing.Printing
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Chart

Partial Public Class MJSinglePageLoadSummaryReport
    Inherits Belderio.CAD.Application.MasterReportPortrait

    ''' <summary>
    ''' This leaves the building unset, so assign Building before the report runs, because both
    ''' Format handlers read it.
    ''' </summary>
    Sub New()
        MyBase.New()
        InitializeComponent()
        ReportTitle =  "Load Summary"
        ReportSubTitle = "Manual J8 Load Calculation"
    End Sub

	''' <summary>
	''' Sets the inherited Project, which the right column subreport is given, and the building that
	''' both Format handlers read.
	''' </summary>
	Sub New(ByVal cadProject As CADDocument, ByVal building As Belderio.HeatLoss.ManualJ.JBuilding)
        MyBase.New()
        InitializeComponent()
        ReportTitle =  "Load Summary"
        ReportSubTitle = "Manual J8 Load Calculation"
        Me.Project = cadProject
        m_JBuilding = building
    End Sub

    Private m_JBuilding As Belderio.HeatLoss.ManualJ.JBuilding
    Public Property Building() As Belderio.HeatLoss.ManualJ.JBuilding
        Get
            Return m_JBuilding
        End Get
        Set(ByVal value As Belderio.HeatLoss.ManualJ.JBuilding)
            m_JBuilding = value
        End Set
    End Property
    ''' <summary>
    ''' Margin taken off the current page height when deciding whether the detail section must start
    ''' on a fresh page.
    ''' </summary>
    Const offset As Double = 4

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Try
            Try
                ' If the section's Y is past page height minus 4 it breaks first; with a height of
                ' 11, Y 7.5 breaks and Y 6.5 stays. Any exception here falls back to no break.
                If Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - offset Then
                    Detail1.NewPage = NewPage.Before
                Else
                    Detail1.NewPage = NewPage.None
                End If
            Catch
                Detail1.NewPage = NewPage.None
            End Try

            LeftSubReport.Report = New ColumnBlockLeft(m_JBuilding)
            RightSubReport.Report = New ColumnBlockRight(Project, m_JBuilding)

            ' Or evaluates all three comparisons; one total above zero is enough to show the load
            ' content.
            If m_JBuilding.ZoneLoad.Winter.TotalSensibleLoad > Belderio.Units.UnitPower.Zero Or m_JBuilding.ZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad > Belderio.Units.UnitPower.Zero Or m_JBuilding.ZoneLoad.PeakCoolingSeasonLoad.TotalLatentLoad > Belderio.Units.UnitPower.Zero Then
               LoadBreakdownSubReport.Report = New MJLoadBreakdownTableReport(m_JBuilding, {1, 0.5, 0.5, 0.5}, 7)
               lbltotalheating.Text = "Total Heating: " + App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(m_JBuilding.ZoneLoad.Winter.TotalSensibleLoad)
               lbltotalsensible.Text = "Total Sensible: " + App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(m_JBuilding.ZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad)
               lbltotallatent.Text = "Total Latent: " + App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(m_JBuilding.ZoneLoad.PeakCoolingSeasonLoad.TotalLatentLoad)
               MJTotalBuildingLoadReport.CreateLoadSeriesChart(m_JBuilding.ZoneLoad.Winter, False, HeatingLoadChartControl, 5.5)
               ' Cooling content needs at least one cooled room; the Return skips both collapse
               ' blocks below, so every control stays visible.
               If (m_JBuilding.AllRooms.CooledRooms.Count > 0) Then
                    MJTotalBuildingLoadReport.CreateLoadSeriesChart(m_JBuilding.ZoneLoad.PeakCoolingSeasonLoad, True, SensibleLoadChartControl, 5.5)

				    ' Sized to 4.72 by 2.1 with its title hidden and 7-point labels, so it fits
				    ' the AED subreport area.
				    Dim apt As New MJAEDChartReport(m_JBuilding.ZoneLoad)
				    apt.PrintWidth = 4.72
				    apt.Size = New System.Drawing.SizeF(4.72, 2.1)
				    apt.ShowTitle = False
				    apt.LabelFontSize = 7
				    AEDSubReport.Report = apt
				    Return

               End If

               ' With no cooled rooms, the heating chart grows and moves up to the sensible
               ' label's Y to fill the space, while the cooling chart and AED area are zeroed and
               ' hidden.
               HeatingLoadChartControl.Size = New System.Drawing.SizeF(4.5, 3)
               HeatingLoadChartControl.Location = New System.Drawing.PointF(2.625, lbltotalsensible.Location.Y)
               SensibleLoadChartControl.Height = 0
               AEDSubReport.Height = 0
               AEDSubReport.Visible = False
               SensibleLoadChartControl.Visible = False
               Return
            End If
            ' No positive total: each load control gets zero height and is hidden, leaving just
            ' the two column subreports.
            LoadBreakdownSubReport.Height = 0
            HeatingLoadChartControl.Height = 0
            SensibleLoadChartControl.Height = 0
            lbltotalheating.Height = 0
            lbltotalsensible.Height = 0
            lbltotallatent.Height = 0
            AEDSubReport.Height = 0
            AEDSubReport.Visible = False
            LoadBreakdownSubReport.Visible = False
            HeatingLoadChartControl.Visible = False
            SensibleLoadChartControl.Visible = False
            lbltotalheating.Visible = False
            lbltotalsensible.Visible = False
            lbltotallatent.Visible = False
        Catch ex As Exception
            ' Rethrows unchanged, so failures here, including a building never assigned, reach the
            ' report engine.
            Throw
        End Try
    End Sub

    Private Sub GroupFooter1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupFooter1.Format
        ' The group header is collapsed each time the footer formats, whether or not warnings
        ' follow.
        GroupHeader1.Height = 0
        GroupHeader1.Visible = False
        ' The warnings subreport is built only when the building carries at least one flag;
        ' otherwise the footer takes no space.
        If m_JBuilding.Flags.Count > 0 Then
            GroupFooter1.Visible = True
            WarningsSubReport.Report = New WarningsFooterPortrait(m_JBuilding)
            Return
        End If
        GroupFooter1.Height = 0
        GroupFooter1.Visible = False
    End Sub
End Class
