' Builds a room detail report whose embedded subreport lists the room's heating type. The room
' given to the constructor is kept and summarized again each time the detail section formats.
Imports Belderio.Reports

Public Class RoomUnHeatedDetailsReport
    Private room As CAD.Document.DrawingEntities.Room
    Public Sub New(currentRoom As CAD.Document.DrawingEntities.Room)
        ' This call is required by the designer.
        InitializeComponent()
        Me.room = currentRoom

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub RoomBaseboardDetailsReport_Format(sender As Object, e As System.EventArgs) Handles RoomBaseboardDetailsReportDetails.Format
        Me.RoomHeatingSystemInfoLeft.Report = CreateRoomHeatingReport()
    End Sub
    Private Function CreateRoomHeatingReport() As DataDynamics.ActiveReports.ActiveReport
        ' Three column widths are given, and the shared formatter is applied before any rows are
        ' added.
        Dim rpt1 As ItemTableReport = ReportFunctions.FormatTableReport(New ItemTableReport(1.5F, 1.5F, 0.7F))

        Dim rm As New RoomSummary(room)
        With rpt1
            .ReportItems.AddNew("Heating Type:", rm.HeatingType, "")
        End With

        Return rpt1.GenerateReport()
    End Function

End Class
