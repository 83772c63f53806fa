' Builds the radiant heating detail section for a single room. When the section formats, it builds
' two item tables. One holds heating type, areas, floor covering, panel type and supplemental
' heating data. The other holds surface temperature and the loads from net room load through total
' radiant load. Each table builder makes its own RoomSummary from the stored room and returns the
' table without rendering it. The format handler hides and collapses the section when both
' builders return Nothing; otherwise it generates both tables into the side-by-side subreports.
Imports Belderio.CAD.Document
Imports Belderio.Reports
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class RoomRHDetailsReport
#Region " Fields "
    ''' <summary>
    ''' Only the room is stored; each summary is computed when the section formats.
    ''' </summary>
    Private currentRoom As DrawingEntities.Room
#End Region
#Region " Constructors "
    Public Sub New(currentRoom As Belderio.CAD.Document.DrawingEntities.Room)
        InitializeComponent()
        Me.currentRoom = currentRoom
    End Sub
#End Region
    Private Sub RoomRHDetailsReportDetails_Format(sender As Object, e As System.EventArgs) Handles RoomRHDetailsReportDetails.Format
        Dim leftReport = Me.CreateLeftReport()
        Dim rightReport = Me.CreateRightReport()
        ' The height is set to zero as well as hiding the section, so it both shows nothing and
        ' takes no vertical space.
        If leftReport Is Nothing And rightReport Is Nothing Then
            Me.RoomRHDetailsReportDetails.Height = 0
            Me.RoomRHDetailsReportDetails.Visible = False
        Else
            ' The subreports take generated ActiveReport objects, so GenerateReport is called here
            ' rather than inside the builders.
            Me.RoomHeatingSystemInfoLeft.Report = leftReport.GenerateReport
            Me.RoomHeatingSystemInfoRight.Report = rightReport.GenerateReport
        End If

    End Sub
    Private Function CreateLeftReport() As Belderio.Reports.ItemTableReport
        ' Create sub-report
        Dim report As ItemTableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.ItemTableReport(1.5, 1.5, 0.7))
        ' A new RoomSummary is also built in CreateRightReport, so each column computes its values
        ' separately from the same room.
        Dim summary = New RoomSummary(Me.currentRoom)
        With report
            .ReportItems.AddNew("Heating Type:", summary.HeatingType, "")
            .ReportItems.AddNew("Floor Area:", summary.FloorArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            .ReportItems.AddNew("Unheated Area:", summary.UnheatedArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            .ReportItems.AddNew("Net Heated Area:", summary.NetHeatedArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            .ReportItems.AddNew("Floor Cover Rv:", summary.FloorCoverRv, LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate)
            ' CStr turns the floor construction value into text because this row has no measure
            ' template.
            .ReportItems.AddNew("Panel Type:", CStr(summary.FloorConstruction), "")
            ' This blank row separates the floor and panel rows from the supplemental heating
            ' rows.
            .ReportItems.AddBlankRow()
            .ReportItems.AddNew("Supplemental Heating Type:", summary.SupplementalHeatingType, "")
            .ReportItems.AddNew("Required Supply Temp:", summary.RequiredSupplyTemp, LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
        End With
        Return report
    End Function
    Private Function CreateRightReport() As Belderio.Reports.ItemTableReport
        ' Create sub-report
        Dim report As ItemTableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.ItemTableReport(1.5, 1.0, 0.7))
        Dim summary = New RoomSummary(Me.currentRoom)
        With report
            .ReportItems.AddNew("Surface Temp:", summary.SurfaceTemp, LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate)
            .ReportItems.AddNew("Net Room Load:", summary.NetRoomLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddNew("Floor Back Loss:", summary.TotalFloorBackLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddNew("Recovered Floor Loss:", summary.RecoveredFloorLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            ' The Gross Upward Load row shows the summary's RequiredDesignLoad value.
            .ReportItems.AddNew("Gross Upward Load:", summary.RequiredDesignLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddBlankRow()
            .ReportItems.AddNew("Supplemental Heat Supply:", summary.SupplementalHeatingLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddNew("Net Upward Load:", summary.NetUpwardLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddNew("Total Radiant Load:", summary.TotalRadiantLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            ' The right table ends with a blank row after the radiant load totals.
            .ReportItems.AddBlankRow()
        End With
        Return report
    End Function
End Class
