' Builds one printable block per room: a bold room-name heading under a rule line, then three
' side-by-side tables for room details, radiant heating figures and the load/loss summary. The
' constructor stores the room and gives the report a one-element data source, so the detail
' section has a single record to format. Each Format event sets the heading and builds three new
' ItemTableReport tables from the room, its heat-loss summary and its floor radiant panel. All
' three tables share one cell font, which this report owns and disposes.
Imports Belderio.Reports
Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RoomSummaryReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Set by the constructor and read by the Format handler and all three table builders, so it
    ''' must be assigned before the report runs.
    ''' </summary>
    Private room As Belderio.CAD.Document.DrawingEntities.Room
    Private columnNumber As Integer

    ''' <summary>
    ''' A single font instance is assigned as the default cell font of every generated table, so it
    ''' is created once here and released once in Dispose.
    ''' </summary>
    Private cellFont As New Font("Arial", 8, FontStyle.Regular)

    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        If Not disposing Then
            ' Add code here to release the unmanaged resource.

            ' Note: do not reference any managed objects here, since they
            ' may have already been (or will be) disposed.
        End If
        ' The shared font is released only on the managed disposal path, before the base class
        ' tears down the report.
        If disposing Then
            cellFont.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents RoomHeatingDesignDetail As DataDynamics.ActiveReports.Detail

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RoomSummaryReport))
        Me.RoomHeatingDesignDetail = New DataDynamics.ActiveReports.Detail
        Me.DetailsAndBaseboardHeatingReport = New DataDynamics.ActiveReports.SubReport
        Me.RadiantHeatingDetailsReport = New DataDynamics.ActiveReports.SubReport
        Me.LoadLossSummaryReport = New DataDynamics.ActiveReports.SubReport
        Me.RoomLabel = New DataDynamics.ActiveReports.Label
        Me.Line1 = New DataDynamics.ActiveReports.Line
        CType(Me.RoomLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'RoomHeatingDesignDetail
        '
        Me.RoomHeatingDesignDetail.ColumnSpacing = 0
        Me.RoomHeatingDesignDetail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.DetailsAndBaseboardHeatingReport, Me.RadiantHeatingDetailsReport, Me.LoadLossSummaryReport, Me.RoomLabel, Me.Line1})
        Me.RoomHeatingDesignDetail.Height = 0.4687497!
        Me.RoomHeatingDesignDetail.KeepTogether = True
        Me.RoomHeatingDesignDetail.Name = "RoomHeatingDesignDetail"
        '
        'DetailsAndBaseboardHeatingReport
        '
        Me.DetailsAndBaseboardHeatingReport.CloseBorder = False
        Me.DetailsAndBaseboardHeatingReport.Height = 0.125!
        Me.DetailsAndBaseboardHeatingReport.Left = 0!
        Me.DetailsAndBaseboardHeatingReport.Name = "DetailsAndBaseboardHeatingReport"
        Me.DetailsAndBaseboardHeatingReport.Report = Nothing
        Me.DetailsAndBaseboardHeatingReport.ReportName = "SubReport1"
        Me.DetailsAndBaseboardHeatingReport.Top = 0.29!
        Me.DetailsAndBaseboardHeatingReport.Width = 2.8125!
        '
        'RadiantHeatingDetailsReport
        '
        Me.RadiantHeatingDetailsReport.CloseBorder = False
        Me.RadiantHeatingDetailsReport.Height = 0.125!
        Me.RadiantHeatingDetailsReport.Left = 3.125!
        Me.RadiantHeatingDetailsReport.Name = "RadiantHeatingDetailsReport"
        Me.RadiantHeatingDetailsReport.Report = Nothing
        Me.RadiantHeatingDetailsReport.ReportName = "SubReport1"
        Me.RadiantHeatingDetailsReport.Top = 0.29!
        Me.RadiantHeatingDetailsReport.Width = 2.8125!
        '
        'LoadLossSummaryReport
        '
        Me.LoadLossSummaryReport.CloseBorder = False
        Me.LoadLossSummaryReport.Height = 0.125!
        Me.LoadLossSummaryReport.Left = 6.25!
        Me.LoadLossSummaryReport.Name = "LoadLossSummaryReport"
        Me.LoadLossSummaryReport.Report = Nothing
        Me.LoadLossSummaryReport.ReportName = "SubReport1"
        Me.LoadLossSummaryReport.Top = 0.29!
        Me.LoadLossSummaryReport.Width = 2.8125!
        '
        'RoomLabel
        '
        Me.RoomLabel.Height = 0.1875!
        Me.RoomLabel.HyperLink = Nothing
        Me.RoomLabel.Left = 0!
        Me.RoomLabel.Name = "RoomLabel"
        Me.RoomLabel.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.RoomLabel.Text = "RoomLabel"
        Me.RoomLabel.Top = 0.1025!
        Me.RoomLabel.Width = 2.75!
        '
        'Line1
        '
        Me.Line1.Height = 0!
        Me.Line1.Left = 0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.06000003!
        Me.Line1.Width = 9.375!
        Me.Line1.X1 = 9.375!
        Me.Line1.X2 = 0!
        Me.Line1.Y1 = 0.06000003!
        Me.Line1.Y2 = 0.06000003!
        '
        'RoomSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 9.375!
        Me.Sections.Add(Me.RoomHeatingDesignDetail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight" & _
                    ": normal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.RoomLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' These sub-reports have no report in the designer, and the Format handler fills them. They
    ''' sit at left offsets of 0, 3.125 and 6.25 inches, each 2.8125 wide, so the three columns fit
    ''' the 9.375-inch print width.
    ''' </summary>
    Friend WithEvents DetailsAndBaseboardHeatingReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents RadiantHeatingDetailsReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents LoadLossSummaryReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents RoomLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line

    ''' <summary>
    ''' The room and data source are set before InitializeComponent. The one-element array supplies
    ''' exactly one record, and this class never reads the element's content.
    ''' </summary>
    Public Sub New(ByVal room As Belderio.CAD.Document.DrawingEntities.Room)
        Me.room = room
        Me.DataSource = New String() {""}
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each time the detail section formats, the handler builds new tables and generates them, so
    ''' the figures reflect the room's state at that moment.
    ''' </summary>
    Private Sub RoomHeatingDesignDetail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoomHeatingDesignDetail.Format
        Me.RoomLabel.Text = room.Name
        Me.DetailsAndBaseboardHeatingReport.Report = GetRoomLayoutReport.GenerateReport
        Me.RadiantHeatingDetailsReport.Report = GetRadiantReport.GenerateReport
        Me.LoadLossSummaryReport.Report = GetHeatReport.GenerateReport
    End Sub

    Private Function GetRoomLayoutReport() As ItemTableReport
        Dim report As New ItemTableReport(1.1, 1.1, 0.5)
        Dim summary As HeatlossSummary = room.GetHeatlossSummary
        Dim rSummary = New RoomSummary(room)

        With report
            .ReportItems.AddNew("Total Area:", summary.Area, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            .ReportItems.AddNew("Heated by:", summary.HeatingType, "")
            .ReportItems.AddNew("Room Temperature:", summary.RoomTemperature, LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)
            ' Only the caption depends on the unit system: US shows Rv and all others show RSI.
            ' The value is formatted with the same insulation template either way.
            If App.AW.UnitSettings.UnitSystem = UnitSystem.US Then
                .ReportItems.AddNew("Floor Covering (Rv):", room.FloorCovering.Text(App.AW.MeasureInputTemplates.InsulationInputTemplate), "")
            Else
                .ReportItems.AddNew("Floor Covering (RSI):", room.FloorCovering.Text(App.AW.MeasureInputTemplates.InsulationInputTemplate), "")
            End If
            .ReportItems.AddBlankRow()
        End With
        report.DefaultCellFont = cellFont
        Return report
    End Function

    Private Function GetRadiantReport() As ItemTableReport
        Dim report As New ItemTableReport(1.5, 0.5, 0.5)
        With report
            .ReportItems.AddNew("<U>Radiant Heating: ", "<SPAN>", "<SPAN>")
            Dim rSummary = New RoomSummary(room)
            .ReportItems.AddNew("Heated Area:", rSummary.NetHeatedArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            .ReportItems.AddNew("Tubing in Floor:", rSummary.TotalTubeLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            .ReportItems.AddNew("Circuits in Room:", rSummary.NumberOfCircuits.ToString, String.Empty)
            ' The spacing text is already formatted by the panel using the spacing template, so
            ' the row passes an empty template.
            .ReportItems.AddNew("Tube Spacing:", room.FloorRadiantPanel.TubeSpacingList(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate), String.Empty)
            .ReportItems.AddNew("Required Surface Temp:", room.FloorRadiantPanel.Heating_RequiredSurfaceTemp, LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate)
            .ReportItems.AddNew("Required Water Temp:", room.FloorRadiantPanel.Heating_RequiredSupplyWaterTemp, LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
            .ReportItems.AddNew("Est. Peak Output:", room.FloorRadiantPanel.Heating_ActualOutput, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)

            ' The supplemental rows appear only when the room's supplemental heat is above zero.
            ' For a zero value the table ends at Est. Peak Output with no trailing blank row.
            If room.SupplementalHeat > UnitPower.Zero Then
                .ReportItems.AddBlankRow()
                .ReportItems.AddNew("<B>Supplemental Req'd:", room.SupplementalHeat, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            End If

        End With
        report.DefaultCellFont = cellFont
        Return report
    End Function

    Private Function GetHeatReport() As ItemTableReport
        Dim report As New ItemTableReport(1.5, 0.5, 0.5)
        With report
            ' This table fetches its own heat-loss summary rather than sharing the one from the
            ' layout table, so each call to GetHeatlossSummary serves a single table.
            Dim summary As HeatlossSummary = room.GetHeatlossSummary
            .ReportItems.AddNew("<U>Load/Loss Summary:", "<SPAN>", "<SPAN>")
            ' The bold room design load row is separated by a blank row from its breakdown into
            ' radiant, baseboard, forced air and other loads.
            .ReportItems.AddNew("<B>Room Design Load:", summary.RadiantHeatingLoadIntoRoom, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddBlankRow()
            .ReportItems.AddNew("Radiant Load:", summary.RadiantHeatingLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddNew("Baseboard Load:", summary.BaseBoardLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddNew("Forced Air Load", summary.ForcedAirLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddNew("Other Load:", summary.OtherLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddBlankRow()
            .ReportItems.AddNew("Radiant Back Loss:", summary.FloorPanelLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddNew("Recovered Back Loss:", summary.RecoveredPanelLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
            .ReportItems.AddNew("Total Heat Loss:", summary.TotalLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
        End With
        report.DefaultCellFont = cellFont
        Return report
    End Function

    Private Sub RoomSummaryReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

    End Sub

End Class
