' Builds a small two-row summary table for the room passed to the constructor and places it in the
' RoomHeatingSystemInfoLeft subreport each time the detail section formats. The Format handler
' calls GetReportFromTable, which reads a RoomSummary of the stored room.
Imports Belderio.CAD.Document.DrawingEntities
Public Class RoomBaseboardDetailsReport
    ''' <summary>
    ''' Report on the given room's baseboard
    ''' </summary>
    ''' <param name="currentRoom"></param>
    ''' <remarks>Currently there is no data on the baseboards so summary.</remarks>
    Public Sub New(ByVal currentRoom As Room)
        Me.InitializeComponent()

        Me.room_ = currentRoom
    End Sub

    Private Sub RoomBaseboardDetailsReportDetails_Format(sender As Object, e As EventArgs) Handles RoomBaseboardDetailsReportDetails.Format
        Me.RoomHeatingSystemInfoLeft.Report = Me.GetReportFromTable()
    End Sub
    Private Function GetReportFromTable() As DataDynamics.ActiveReports.ActiveReport
    ' FormatTableReport wraps a fresh three-width ItemTableReport before rows are added.
    Dim report As Reports.ItemTableReport = ReportFunctions.FormatTableReport(New Reports.ItemTableReport(1.5F, 1.5F, 0.7F))

    Dim summary As New RoomSummary(Me.room_)

        With report
            .ReportItems.AddNew("Heating Type:", summary.HeatingType, "")
            ' Only the load row gets a measure template (heat loss); the heating type row passes
            ' an empty template.
            .ReportItems.AddNew("Total Load:", summary.TotalRoomLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
        End With

        Return report.GenerateReport()
    End Function

    ''' <summary>
    ''' Set only in the constructor and read on every Format.
    ''' </summary>
    Private room_ As Belderio.CAD.Document.DrawingEntities.Room
End Class
