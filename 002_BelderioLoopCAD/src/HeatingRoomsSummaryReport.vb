' Builds a table of per-room heating results and places it in HeatingRoomsSubReport each time the
' Detail1 section formats. The JBuilding passed to the constructor is kept in _building.
' MakeReport turns its heated rooms into rows through
' MJReportFunctions.GetJHeatingRoomsSummaryList and binds four columns to fields of those rows.
' GenerateReport then turns the configured table into the subreport's content.
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Reports

Public Class HeatingRoomsSummaryReport
    Private _building As JBuilding
    Public Sub New(building As JBuilding)
        InitializeComponent()
        _building = building
    End Sub

    Private Sub Detail1_Format(sender As Object, e As System.EventArgs) Handles Detail1.Format
        Try
            ' When MakeReport returns Nothing, calling GenerateReport on it throws. The empty
            ' Catch then skips the assignment, so the subreport keeps whatever Report it had
            ' before.
            HeatingRoomsSubReport.Report = MakeReport().GenerateReport()
        Catch ex As Exception

        End Try
    End Sub

    Private Function MakeReport() As TableReport
        Try
            Dim report As TableReport = ReportFunctions.FormatTableReport(New TableReport)
            With report
                .DataSource = MJReportFunctions.GetJHeatingRoomsSummaryList(_building.AllRooms.HeatedRooms)
                .AddColumn("Room", 3.0#, "Room", DataDynamics.ActiveReports.TextAlignment.Left)
                .AddColumn("Area", 2.0#, "Area", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Room Temp", 2.0#, "RoomTemperature", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Total Load*", 2.0#, "TotalLoad", DataDynamics.ActiveReports.TextAlignment.Right)
                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0.0#
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1
                .DefaultHeaderFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
                .DefaultCellFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
                .Footnote = "* The sum of room loads may not be equal to the project total due to additional system loads."
            End With
            Return report
        Catch
            ' Any failure while configuring gives Nothing instead of an exception, which leaves
            ' Detail1_Format's Catch to absorb the resulting error.
            Return Nothing
        End Try
    End Function

End Class
