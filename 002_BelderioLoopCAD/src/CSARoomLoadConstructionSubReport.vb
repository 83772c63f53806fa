' Reports each room of one floorplan in name order and attaches per-room child reports for load
' breakdown, construction, glazing and foundation. The sorted collection is both the data source
' and the list Detail_Format indexes with roomCount, so each detail format takes the next room in
' the same order as the bound rows. The counter is zeroed on each report start.
Imports Belderio.HeatLoss.CSA2012
Imports DataDynamics.ActiveReports

Public Class CSARoomLoadConstructionSubReport

    Dim coll As RoomCollection
    Dim building As CSABuilding

    Dim fp As Floorplan

    Dim roomCount As Integer

    Public Sub New(ByVal floorplan As Floorplan, ByVal build As CSABuilding)
        InitializeReport()

        ' Sorting once here fixes the single order shared by the bound rows and the roomCount
        ' lookups.
        coll = floorplan.Rooms.SortedByName
        building = build
        fp = floorplan

        Me.DataSource = coll
        roomCount = 0

    End Sub


    Private Sub CSARoomLoadConstructionSubReport_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart

        roomCount = 0

    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format

        Dim currentRoom As Room
        Dim mysubreport As SubReport  ' reuse the subreport for each room
        Try


            ' check for empty floorplan
            If coll.Count > 0 Then
                Detail.Visible = True

                ' get the room and its floorplan name
                currentRoom = coll.Item(roomCount)
                ' For a room named Kitchen on floorplan Main, the heading reads "Kitchen (Main)".
                lblFloorplanRoom.Text = currentRoom.Name & " (" & fp.Name & ")"

                mysubreport = RoomLoadSubReport
                mysubreport.Report = New CSARoomLoadBreakdownSubReport(building, currentRoom, New Single() {2.5, 1.0, 1.0}, 8.0)


                ' bind the room to the construction report
                mysubreport = RoomConstructionSubReport
                ' The same construction report class is built twice, with the report-type argument
                ' selecting construction rows here and glazing rows below.
                mysubreport.Report = New CSARoomConstructionSubReport(building, currentRoom, CSARoomConstructionSubReport.RoomConstructionReportType.Construction)

                mysubreport = RoomGlazingSubReport
                mysubreport.Report = New CSARoomConstructionSubReport(building, currentRoom, CSARoomConstructionSubReport.RoomConstructionReportType.Glazings)


                ' bind the room to the foundation report
                mysubreport = RoomFoundationSubReport

                mysubreport.Report = New CSARoomFoundationSubReport(currentRoom, building)

                roomCount += 1

            Else
                Detail.Visible = False
                Detail.Height = 0.0
            End If

        Catch ex As Exception


        End Try

    End Sub
End Class
