' Prints a floorplan's rooms, sorted by Name, as detail rows that embed a room summary subreport
' for each heated room. A counter reset at ReportStart and advanced by each Format event pairs
' each row with its data-source entry.
Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports DataDynamics.ActiveReports

Public Class FloorplanHeatingSummaryReport
    Private ReadOnly _floorplanDrawing As FloorplanDrawing
    Private _roomCounter As Integer
    Public Sub New(ByVal floorplanForReport As FloorplanDrawing)
        _floorplanDrawing = floorplanForReport
        Me.InitializeComponent()
        DataSource = _floorplanDrawing.Rooms

        Library.SortAlphaNum.SortByAlphaNum(DataSource, "Name")
    End Sub

    Private Sub FloorplanHeatingSummaryReport_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ReportStart
        _roomCounter = 0
    End Sub

    Private Sub FloorplanHeatingSummaryReport_Format(sender As Object, e As EventArgs) Handles FloorplanHeatingSummaryDetail.Format
        Dim currentRooms As Collection(Of Room) = _floorplanDrawing.Rooms
        If currentRooms.Count > 0 Then
            ' Indexes the sorted DataSource, not the Rooms collection checked above. Unheated
            ' rooms are hidden but still advance the counter.
            Dim currentRoom As Room = DataSource(_roomCounter)
            If currentRoom.IsHeated Then
                Me.RoomSubReport.Report = New RoomSummaryReport(currentRoom)
                FloorplanHeatingSummaryDetail.Visible = True
            Else
                FloorplanHeatingSummaryDetail.Visible = False
            End If
            _roomCounter += 1
        Else
            ' With no rooms, the row is collapsed to zero height.
            FloorplanHeatingSummaryDetail.Height = 0
            FloorplanHeatingSummaryDetail.Visible = False
        End If
    End Sub
End Class
