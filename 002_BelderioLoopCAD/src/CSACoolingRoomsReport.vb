' Prints the building's cooled rooms as a single table in a subreport, built when the detail band
' formats. The column set depends on whether air flow is calculated and whether any rooms are air
' heated or air cooled.
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Reports
Imports Belderio.Units
Imports DataDynamics.ActiveReports

Public Class CSACoolingRoomsReport

    Private CSABuilding As CSABuilding


    Public Sub New(ByVal building As CSABuilding)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.CSABuilding = building

    End Sub

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ' If building the table fails, the error is raised so the report does not print without
        ' the cooled rooms table.
        Try
            Me.CoolingRoomsSubReport.Report = BuildCoolingRoomsTable.GenerateReport
        Catch
            Throw
        End Try

    End Sub

    Private Function BuildCoolingRoomsTable() As Belderio.Reports.TableReport

        Try
            Dim report As Belderio.Reports.TableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.TableReport)
            With report
                .DataSource = GetCSACoolingRoomsSummaryList(Me.CSABuilding.Rooms.CooledRooms)
                .AddColumn("Room", 3.0F, "Room", TextAlignment.Left)
                ' With air flow shown, four columns of 1.5 follow the 3.0 room column; otherwise
                ' three columns of 2.0 follow, so both layouts total 9.0 in fixed width. The
                ' superscript in the air flow header matches note (2), which the load details
                ' report item adds to the legend under the same room condition.
                If Me.CSABuilding.CalculateAirFlowEnabled = True And (Me.CSABuilding.Rooms.AirCooledRooms.Count > 0 Or Me.CSABuilding.Rooms.AirHeatedRooms.Count > 0) Then
                    .AddColumn("Area", 1.5F, "Area", TextAlignment.Right)
                    .AddColumn("Room Temp", 1.5F, "RoomTemperature", TextAlignment.Right)
                    .AddColumn("Air Flow²", 1.5F, "CoolingAirFlow", TextAlignment.Right)
                    .AddColumn("Total Load", 1.5F, "TotalLoad", TextAlignment.Right)
                Else
                    .AddColumn("Area", 2.0F, "Area", TextAlignment.Right)
                    .AddColumn("Room Temp", 2.0F, "RoomTemperature", TextAlignment.Right)
                    .AddColumn("Total Load", 2.0F, "TotalLoad", TextAlignment.Right)
                End If
                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0
                .VariableWidthColumn = .Columns(0) ' The first column be variable width
                .MinimumColumnWidth = 0.1F
                .DefaultHeaderFont = New Font("Arial", 8, FontStyle.Bold)
                .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
            End With
            Return report
        Catch ex As Exception
            ' Errors are rethrown rather than swallowed, so Detail1_Format can pass them on.
            Throw
        End Try


    End Function


End Class
