' Builds a table of per-zone heating results and attaches it to HeatingZonesSubReport whenever the
' Detail1 section formats. The constructor stores the JBuilding. MakeReport turns its HeatingZones
' into rows via MJReportFunctions.GetJHeatingZoneSummaryList and binds the Zone, Area,
' RoomTemperature and TotalLoad fields to four columns. Unlike the rooms table, failures leave
' MakeReport as exceptions and are written to the trace output.
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Reports

Public Class HeatingZonesSummaryReport
    Private _building As JBuilding
    Public Sub New(building As JBuilding)
        InitializeComponent()
        _building = building
    End Sub

    Private Sub Detail1_Format(sender As Object, e As System.EventArgs) Handles Detail1.Format
        Try
            ' An error from MakeReport or GenerateReport is logged by the Catch and leaves Report
            ' as Nothing, so no table is attached.
            HeatingZonesSubReport.Report = MakeReport().GenerateReport()
        Catch ex As Exception
            System.Diagnostics.Trace.TraceError("Heating zones summary table could not be built: " & ex.ToString())
        End Try
    End Sub

    Private Function MakeReport() As TableReport
        Try
            Dim report As TableReport = ReportFunctions.FormatTableReport(New TableReport())
            With report
                .DataSource = MJReportFunctions.GetJHeatingZoneSummaryList(_building.HeatingZones)
                .AddColumn("Zone", 3.0#, "Zone", DataDynamics.ActiveReports.TextAlignment.Left)
                .AddColumn("Area", 2.0#, "Area", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Room Temp", 2.0#, "RoomTemperature", DataDynamics.ActiveReports.TextAlignment.Right)
                ' This header has no asterisk, and no Footnote is set, unlike the rooms table,
                ' whose total-load column points to a note about extra system loads.
                .AddColumn("Total Load", 2.0#, "TotalLoad", DataDynamics.ActiveReports.TextAlignment.Right)
                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0.0#
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1
                .DefaultHeaderFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
                .DefaultCellFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
            End With
            Return report
        Catch
            ' Rethrowing keeps the original exception and its stack trace, so the message traced
            ' in Detail1_Format shows where building the table failed.
            Throw
        End Try
    End Function

End Class
