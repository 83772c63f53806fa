' Prints a project's floorplans, each as a labelled row holding a floorplan heating summary
' subreport. A floorplan index reset at ReportStart and advanced on every detail Format picks the
' floorplan for each row.
Imports Belderio.CAD.Document
Imports DataDynamics.ActiveReports

Public Class RoomHeatingDesignReport
    Private ReadOnly _project As CADDocument
    Private _currentFloorplanIndex As Integer
    Private _detailHeight As Single
    Public Sub New(ByVal project As CADDocument)
        Me.InitializeComponent()
        ' The designer height is kept so a row collapsed for an empty floorplan can be restored
        ' for the next one.
        _detailHeight = FloorplanHeatingDetail.Height
        _project = project
        DataSource = project.Floorplans
    End Sub

    Private Sub RoomHeatingDesignReport_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart
        _currentFloorplanIndex = 0
    End Sub

    Private Sub FloorplanHeatingDetail_Format(sender As Object, e As EventArgs) Handles FloorplanHeatingDetail.Format
        Dim currentFloorplan As FloorplanDrawing = _project.Floorplans.Item(_currentFloorplanIndex)
        If currentFloorplan.Rooms.Count > 0 Then
            FloorplanHeatingDetail.Height = _detailHeight
            FloorplanHeatingDetail.Visible = True
            FloorplanLabel.Text = currentFloorplan.Name
            FloorplanSubReport.Report = New FloorplanHeatingSummaryReport(currentFloorplan)
        Else
            FloorplanHeatingDetail.Height = 0
            FloorplanHeatingDetail.Visible = False
        End If
        ' The index also advances for hidden rows, keeping it in step with DataSource.
        _currentFloorplanIndex += 1
    End Sub
End Class
