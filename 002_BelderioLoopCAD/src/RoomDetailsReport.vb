' Builds the heat-loss detail section for one room or quick design area. Each constructor takes a
' RoomSummary of the source and records whether the heat loss was entered manually and whether the
' space is radiant. When the detail section formats, the handler fills in the room name and two
' side-by-side subreports, each generated from a formatted item table. The left table lists
' geometry and temperature values. The rows in the right table depend on the two flags, switching
' between a manual-loss breakdown and a component-loss breakdown.
Imports Belderio.CAD.Document
Imports Belderio.Reports
Imports Belderio.Units
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class RoomDetailsReport
#Region " Fields "
    Private currentRoomSummary As RoomSummary
    ''' <summary>
    ''' Picks between the manual-loss and component-loss layouts in CreateRightReport.
    ''' </summary>
    Private isManualHeatloss As Boolean = False
#End Region
#Region " Constructors "
    Public Sub New(currentRoom As Belderio.CAD.Document.DrawingEntities.Room)
        InitializeComponent()
        Me.currentRoomSummary = New RoomSummary(currentRoom)
        Me.isManualHeatloss = currentRoom.IsManualHeatloss
        Me.isRadiant = currentRoom.IsRadiantHeating
    End Sub
    ''' <summary>
    ''' Quick design areas are always treated as radiant, so in the manual layout they always get
    ''' the Panel Losses row.
    ''' </summary>
    Public Sub New(currentRoom As Belderio.CAD.Document.QuickDesignArea)
        InitializeComponent()
        Me.currentRoomSummary = New RoomSummary(currentRoom)
        Me.isManualHeatloss = currentRoom.IsManualHeatloss
        Me.isRadiant = True
    End Sub
#End Region
    ''' <summary>
    ''' Starts as True and is set by both constructors; only the Room constructor can make it False.
    ''' </summary>
    Private isRadiant As Boolean = True
    ''' <summary>
    ''' Runs each time the detail section is formatted and builds new subreports from the stored
    ''' summary on every pass.
    ''' </summary>
    Private Sub RoomDetailsReportDetails_Format(sender As Object, e As System.EventArgs) Handles RoomDetailsReportDetails.Format
        Me.RoomLabel.Text = Me.currentRoomSummary.RoomName
        Me.RoomHeatLossInfoLeft.Report = CreateLeftReport()
        Me.RoomHeatLossInfoRight.Report = CreateRightReport()
    End Sub
    Private Function CreateLeftReport() As ActiveReport
        Dim report As ItemTableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.ItemTableReport(1.0, 2.5, 0.7))
        Dim summary = Me.currentRoomSummary
        With report
            ' Each row pairs a label with a value and an input template for that measure; the text
            ' rows pass an empty template.
            .ReportItems.AddNew("Total Area:", summary.TotalArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            .ReportItems.AddNew("Ceiling Height:", summary.CeilingHeight, LoopCADAddOnBase.MeasureInputTemplates.CeilingHeightInputTemplate)
            .ReportItems.AddNew("Volume:", summary.Volume, LoopCADAddOnBase.MeasureInputTemplates.RoomVolumeInputTemplate)
            .ReportItems.AddNew("Exposed Perimeter:", summary.ExposedPerimeter, LoopCADAddOnBase.MeasureInputTemplates.ExposedLengthInputTemplate)
            .ReportItems.AddNew("Room Temperature:", summary.RoomTemperature, LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)
            .ReportItems.AddNew("Space Above:", summary.SpaceAbove, "")
            ' Space Above is always listed, but the Space Below row is left out when the summary's
            ' value is empty.
            If summary.SpaceBelow <> String.Empty Then .ReportItems.AddNew("Space Below:", summary.SpaceBelow, "")
        End With
        Return report.GenerateReport
    End Function
    Private Function CreateRightReport() As ActiveReport
        ' Create sub-report
        Dim report As ItemTableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.ItemTableReport(1.5, 1.0, 0.7))
        Dim summary = Me.currentRoomSummary
        With report
            If Me.isManualHeatloss Then
                ' The manual figure is not read directly. It is worked out as net upward load
                ' minus additional losses, so a net upward load of 5000 with 800 of additional
                ' loss shows 4200.
                Dim manualHeatLoss As Measure(Of UnitPower) = summary.NetUpwardLoad - summary.AdditionalLoss
                .ReportItems.AddNew("Manual Loss:", manualHeatLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                .ReportItems.AddNew("Additional Losses:", summary.AdditionalLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                ' The panel loss row, taken from the total floor back loss, is shown only for
                ' radiant spaces.
                If Me.isRadiant Then
                    .ReportItems.AddNew("Panel Losses:", summary.TotalFloorBackLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                End If
                .ReportItems.AddNew("Total Room Loss:", summary.TotalRoomLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                .ReportItems.AddNew("Recovered Floor Loss:", summary.RecoveredFloorLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                .ReportItems.AddNew("Net Room Load:", summary.NetRoomLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            Else
                ' When the loss was not entered manually, the total is split into
                ' infiltration/ventilation, component and additional losses instead of a single
                ' manual figure.
                .ReportItems.AddNew("Infiltration/Ventilation Load:", summary.InfiltrationLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                .ReportItems.AddNew("Component Losses:", summary.ComponentLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                .ReportItems.AddNew("Additional Losses:", summary.AdditionalLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                .ReportItems.AddNew("Total Room Loss:", summary.TotalRoomLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                .ReportItems.AddNew("Recovered Floor Loss:", summary.RecoveredFloorLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                .ReportItems.AddNew("Net Room Load:", summary.NetRoomLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            End If
        End With
        Return report.GenerateReport()
    End Function
End Class
