' Builds the Manual J8 AED load report for one JBuilding. When the detail section formats, it
' fills small item tables with outdoor design conditions, indoor conditions and floor areas, and
' hands each generated table to a subreport control. The chart, zones and rooms subreports are
' attached only when the building's loads and room or zone counts call for them; otherwise they
' are collapsed. When the group footer formats, it hides the group header and shows a warnings
' subreport only if the building has flags. Both handlers read _JBuilding directly, so a building
' must be supplied before the report runs.
Imports Belderio.CAD.Document
Imports Belderio.Reports
Imports System.Drawing
Imports Belderio.Units
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.CAD.Application

Public Class MJAEDReport
  Inherits MasterReportPortrait

  ''' <summary>
  ''' Leaves Project and the building unset, so JBuilding must be assigned before the report
  ''' formats.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
    ReportTitle = "AED Report"
    ReportSubTitle = "Manual J8 Load Calculation"
  End Sub

  ''' <summary>
  ''' Project may be Nothing; the floorplan table then holds only the blank row and the two totals.
  ''' </summary>
  Public Sub New(project As CADDocument, building As JBuilding)
    InitializeComponent()
    ReportTitle = "AED Report"
    ReportSubTitle = "Manual J8 Load Calculation"
    Me.Project = project
    _JBuilding = building
  End Sub

  Private _JBuilding As JBuilding
  Public Property JBuilding As JBuilding
    Get
      Return _JBuilding
    End Get
    Set(jobj As JBuilding)
      _JBuilding = jobj
    End Set
  End Property

  Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail1.Format
    Dim FontSize As Single = 8.0

    Dim outC As New ItemTableReport(0.7, 0.7, 0.7)
    Dim inC As New ItemTableReport(0.7, 0.7, 0.7)
    Dim timeT As MeasureInputTemplate(Of UnitLength) = LoopCADAddOnBase.MeasureInputTemplates.GenericLengthTemplate
    ' Elevation is formatted with "0", so it shows in whole units.
    timeT.MeasureTemplate.FormatString = "0"
    With outC
      ' Rows with a single value put "<SPAN>" in the middle cell and the value in the last cell,
      ' unlike the two-value Heating/Cooling rows.
      .ReportItems.AddNew("Location:", "<SPAN>", _JBuilding.LocationData.Name)
      .ReportItems.AddNew("Elevation:", "<SPAN>", timeT.ValueUnitsText(_JBuilding.LocationData.Elevation))
      .ReportItems.AddNew("Latitude:", "<SPAN>", _JBuilding.LocationData.Latitude)
      .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
      .ReportItems.AddNew("Dry Bulb:", App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_JBuilding.LocationData.HeatingDryBulb), App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_JBuilding.LocationData.CoolingDryBulb))
      .ReportItems.AddNew("Daily Range:", "<SPAN>", EnumHelper.EnumHelper.GetDescription(_JBuilding.LocationData.DailyRange))
      .ReportItems.AddNew("Wet Bulb:", "<SPAN>", App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_JBuilding.LocationData.WebBulb))
      .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Right
    End With

    With inC
      .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
      ' IIf evaluates both of its branches, so RangeText runs even when its result is empty. The
      ' unit text is appended only when the range text is non-empty, so an empty range gives a
      ' blank cell rather than a unit with no number.
      .ReportItems.AddNew("Room Temp:", _
                          IIf(
                              Not String.IsNullOrEmpty(_JBuilding.AllRooms.IndoorHeatingTempRange.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)),
                              _JBuilding.AllRooms.IndoorHeatingTempRange.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate) & " " & App.AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText,
                              ""
                              ),
                         IIf(
                             Not String.IsNullOrEmpty(_JBuilding.AllRooms.IndoorCoolingTempRange.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)),
                             _JBuilding.AllRooms.IndoorCoolingTempRange.RangeText(LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate) & " " & App.AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText,
                             ""
                             )
                         )
      .ReportItems.AddNew("Design Temp Diff:", _
                          App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_JBuilding.HTD), _
                          App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_JBuilding.CTD))
      .ReportItems.AddNew("Humidity:", _JBuilding.HeatingHumidity_Per, _JBuilding.CoolingHumidity_Per)
      ' The grains difference is rounded to one decimal, so 28.46 prints as "28.5".
      .ReportItems.AddNew("Moisture Diff (Grains):", "<SPAN>", _JBuilding.CoolingGrainsDifference_Summer.ToString("0.0"))
      .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Right
    End With

    ' Fonts are set before GenerateReport is called, so the generated subreports use them.
    outC.DefaultCellFont = New Font("Arial", FontSize, FontStyle.Regular)
    inC.DefaultCellFont = New Font("Arial", FontSize, FontStyle.Regular)

    OutdoorConSubReport.Report = outC.GenerateReport
    IndoorConSubReport.Report = inC.GenerateReport

    Dim floorPlanT As New ItemTableReport(1.0, 0.9, 0.21)
    Dim levels As New ItemTableReport(1.0, 0.9, 0.21)
    With floorPlanT
      If Me.Project IsNot Nothing Then
        ' Adds one row per floorplan, using the area from that drawing's heat-loss summary.
        For Each drwing As FloorplanDrawing In Me.Project.Floorplans
          .ReportItems.AddNew(drwing.Name, drwing.GetHeatlossSummary.Area, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
        Next
      End If
      ' The blank row separates the per-floorplan rows from the building totals.
      .ReportItems.AddBlankRow()
      .ReportItems.AddNew("Total Heated Area:", _JBuilding.AllRooms.HeatedRooms.TotalArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
      .ReportItems.AddNew("Total Cooled Area:", _JBuilding.AllRooms.CooledRooms.TotalArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
    End With
    floorPlanT.DefaultCellFont = New Font("Arial", FontSize, FontStyle.Regular)
    Me.Floorplan1SubReport.Report = floorPlanT.GenerateReport

    ' The chart needs some load and at least one cooled room. A building with only winter sensible
    ' load and no cooled rooms passes this test but fails the next one, so the chart is hidden.
    If _JBuilding.ZoneLoad.Winter.TotalSensibleLoad > UnitPower.Zero _
      Or _JBuilding.ZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad > UnitPower.Zero _
      Or _JBuilding.ZoneLoad.PeakCoolingSeasonLoad.TotalLatentLoad > UnitPower.Zero _
      Then
      If _JBuilding.AllRooms.CooledRooms.Count > 0 Then
        Dim ReportToRender = New MJAEDChartReport(_JBuilding.ZoneLoad)
        ReportToRender.Size = New System.Drawing.Size(7, 4)
        ReportToRender.LabelFontSize = 8
        ReportToRender.ShowLegend = True
        ReportToRender.ShowTitle = False
        ReportToRender.ChartTitle = "Fenestration Load vs Hour of Day"

        Me.AEDChartSubReport.Report = ReportToRender
      Else
        ' Setting the height to 0 as well as hiding the control keeps it from leaving empty space
        ' in the layout.
        Me.AEDChartSubReport.Height = 0
        Me.AEDChartSubReport.Visible = False
      End If
    Else
      Me.AEDChartSubReport.Height = 0
      Me.AEDChartSubReport.Visible = False
    End If

    ' The zones breakdown shows only with two or more cooling zones; a single zone would repeat
    ' the totals.
    If _JBuilding.CoolingZones.Count > 1 Then
      Me.AEDZonesSubReport.Report = New MJAEDZonesReport(_JBuilding)
    Else
      Me.AEDZonesSubReport.Height = 0
      Me.AEDZonesSubReport.Visible = False
    End If

    ' The per-room breakdown is skipped when no room is cooled.
    If _JBuilding.AllRooms.CooledRooms.Count > 0 Then
      Me.AEDRoomsSubReport.Report = New MJAEDRoomsReport(_JBuilding)
    Else
      Me.AEDRoomsSubReport.Height = 0
      Me.AEDRoomsSubReport.Visible = False
    End If

  End Sub


  Private Sub GroupFooter1_Format(sender As Object, e As EventArgs) Handles GroupFooter1.Format
    ' The group header is collapsed every time the footer formats, whether or not warnings follow.
    Me.GroupHeader1.Height = 0
    Me.GroupHeader1.Visible = False
    If _JBuilding.Flags.Count > 0 Then
      Me.GroupFooter1.Visible = True
      Me.WarningsSubReport.Report = New WarningsFooterPortrait(_JBuilding)
    Else
      Me.GroupFooter1.Height = 0
      Me.GroupFooter1.Visible = False
    End If

  End Sub

End Class
