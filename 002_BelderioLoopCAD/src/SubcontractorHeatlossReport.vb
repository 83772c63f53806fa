' Builds a heat-loss summary report for one building. The constructor stores the project document
' and the building, and the Detail1 format handler fills two item tables and renders them into
' subreports. The first table lists each floorplan's area, then the total heated and cooled areas.
' The second table appears only when airflow calculation is enabled; it shows supply-air ΔT and
' blower capacity for heating, cooling or both, depending on which air-conditioned rooms exist.
' Otherwise the forced-air title and subreport are collapsed to zero height and hidden.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Reports
Partial Public Class SubcontractorHeatlossReport
    ''' <summary>
    ''' Read in Detail1_Format with no Nothing check, so it must be set before the report formats.
    ''' </summary>
    Private _building As CSABuilding
    ''' <summary>
    ''' May be Nothing; the floorplan rows are then skipped and only the totals are listed.
    ''' </summary>
    Private _project As CADDocument
    Public Sub New(project As CADDocument, building As CSABuilding)
        MyBase.New()

        'This call is required by the designer
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me._building = building
        Me._project = project
    End Sub
    ''' <summary>
    ''' Rebuilds both tables from scratch on every format pass, so the output follows the current
    ''' building data.
    ''' </summary>
    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        ' One point size is used as the default cell font for both tables.
        Dim baseFontSize As Single = 7
        ' Every row below passes three cells, with the "<SPAN>" marker in any cell that has no
        ' value of its own.
        Dim itemTable As ItemTableReport = New ItemTableReport(1.5, 0.1, 0.7)
        With itemTable


            If Me._project IsNot Nothing Then
                For Each pd In Me._project.Floorplans
                    ' Each floorplan's area comes from its own heat-loss summary and is formatted
                    ' with the room-area template, units included.
                    .ReportItems.AddNew(pd.Name, "<SPAN>", LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueUnitsText(pd.GetHeatlossSummary.Area))
                Next
            End If
            ' Separates the per-floorplan rows from the building totals that follow.
            .ReportItems.AddBlankRow()
            .ReportItems.AddNew("Total Heated Area:", "<SPAN>", LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueUnitsText(Me._building.Rooms.HeatedRooms.Area))
            .ReportItems.AddNew("Total Cooled Area:", "<SPAN>", LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueUnitsText(Me._building.Rooms.CooledRooms.Area))


            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center

        End With

        ' Set after the rows are added but before GenerateReport, so it applies to the generated
        ' table.
        itemTable.DefaultCellFont = New Drawing.Font("Arial", baseFontSize, FontStyle.Regular)

        Floorplan1SubReport.Report = itemTable.GenerateReport()

        If Me._building.CalculateAirFlowEnabled Then
            Me.ForcedAirSubReport.Visible = True
            Me.ForcedAirTitle.Visible = True


            Dim ventTable As ItemTableReport = New ItemTableReport(1.1, 0.6, 0.6)
            With ventTable

                ' Picks the layout from the room counts. For example, 3 air-cooled and 0
                ' air-heated rooms fail this test and take the cooling-only branch.
                If (Me._building.Rooms.AirCooledRooms.Count > 0) And (Me._building.Rooms.AirHeatedRooms.Count > 0) Then
                    .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
                    ' Both modes read the same air-handler properties, and only the "Est." label
                    ' changes: in DeltaT mode the blower capacity is marked estimated, and in
                    ' FlowRate mode the ΔT is. Any other mode adds no rows.
                    Select Case Me._building.DefaultAirHandler.SizingMode
                        Case AirHandlerSizingMode.DeltaT
                            .ReportItems.AddNew("Supply Air ΔT¹:", App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(Me._building.DefaultAirHandler.HeatingDeltaT), App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(Me._building.DefaultAirHandler.CoolingDeltaT))
                            .ReportItems.AddNew("Est. Blower Capacity²:", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(Me._building.DefaultAirHandler.FlowRateHeating), LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(Me._building.DefaultAirHandler.FlowRateCooling))
                        Case AirHandlerSizingMode.FlowRate
                            .ReportItems.AddNew("Est. Supply Air ΔT¹:", App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(Me._building.DefaultAirHandler.HeatingDeltaT), App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(Me._building.DefaultAirHandler.CoolingDeltaT))
                            .ReportItems.AddNew("Blower Capacity²:", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(Me._building.DefaultAirHandler.FlowRateHeating), LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(Me._building.DefaultAirHandler.FlowRateCooling))
                    End Select
                ElseIf Me._building.Rooms.AirCooledRooms.Count > 0 Then
                    Select Case Me._building.DefaultAirHandler.SizingMode
                        Case AirHandlerSizingMode.DeltaT
                            ' The cooling value goes in the third cell and heating in the second,
                            ' matching the Heating/Cooling column order of the combined layout.
                            .ReportItems.AddNew("Cooling Supply Air ΔT¹:", "<SPAN>", App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(Me._building.DefaultAirHandler.CoolingDeltaT))
                            .ReportItems.AddNew("Est. Cooling Blower Capacity²:", "<SPAN>", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(Me._building.DefaultAirHandler.FlowRateCooling))
                        Case AirHandlerSizingMode.FlowRate
                            .ReportItems.AddNew("Est. Cooling Supply Air ΔT¹:", "<SPAN>", App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(Me._building.DefaultAirHandler.CoolingDeltaT))
                            .ReportItems.AddNew("Cooling Blower Capacity²:", "<SPAN>", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(Me._building.DefaultAirHandler.FlowRateCooling))
                    End Select
                ElseIf Me._building.Rooms.AirHeatedRooms.Count > 0 Then
                    Select Case Me._building.DefaultAirHandler.SizingMode
                        Case AirHandlerSizingMode.DeltaT
                            .ReportItems.AddNew("Heating Supply Air ΔT¹:", App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(Me._building.DefaultAirHandler.HeatingDeltaT), "<SPAN>")
                            .ReportItems.AddNew("Est. Heating Blower Capacity²:", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(Me._building.DefaultAirHandler.FlowRateHeating), "<SPAN>")
                        Case AirHandlerSizingMode.FlowRate
                            .ReportItems.AddNew("Est. Heating Supply Air ΔT¹:", App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(Me._building.DefaultAirHandler.HeatingDeltaT), "<SPAN>")
                            .ReportItems.AddNew("Heating Blower Capacity²:", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(Me._building.DefaultAirHandler.FlowRateHeating), "<SPAN>")
                    End Select
                Else
                    ' With no air-heated or air-cooled rooms the section is collapsed, though the
                    ' empty table is still generated and assigned below.
                    Me.ForcedAirTitle.Height = 0
                    Me.ForcedAirTitle.Visible = False
                    Me.ForcedAirSubReport.Height = 0
                    Me.ForcedAirSubReport.Visible = False
                End If

                .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center
            End With
            ventTable.DefaultCellFont = New Drawing.Font("Arial", baseFontSize, FontStyle.Regular)

            Me.ForcedAirSubReport.Report = ventTable.GenerateReport()
        Else
            ' Airflow calculation is off, so the forced-air section is hidden and given zero
            ' height, and no vent table is built.
            Me.ForcedAirTitle.Height = 0
            Me.ForcedAirTitle.Visible = False
            Me.ForcedAirSubReport.Height = 0
            Me.ForcedAirSubReport.Visible = False
        End If

    End Sub

End Class
