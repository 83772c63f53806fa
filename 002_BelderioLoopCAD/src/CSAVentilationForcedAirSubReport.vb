' Fills the two sub-reports of a CSA ventilation and forced-air section from the building passed
' to the constructor. Each time Detail1 is formatted, a ventilation table is built. It shows
' heating only when total sensible heat gain is zero or less, and heating plus cooling columns
' otherwise. A forced-air table is then shown only when airflow calculation is enabled and at
' least one room is air heated or air cooled. In every other case that section is collapsed.
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.CAD.Application.App
Imports System.Drawing

Public Class CSAVentilationForcedAirSubReport

   ''' <summary>
   ''' Building whose heat gain, ventilation, rooms and default air handler supply every value
   ''' shown. It is set only by the constructor, and Detail1_Format dereferences it without a check.
   ''' </summary>
   Private _csaBuilding As CSABuilding

   Public Sub New(ByVal building As CSABuilding)

      ' This call is required by the designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      _csaBuilding = building

   End Sub

   Private Sub Detail1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format
      ' Unit template used for every flow-rate cell in the ventilation table. The cooling-branch
      ' flowrate row fetches the same template again directly.
      Dim airCharacteristics = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate

      Dim thReportHeat As Reports.ItemTableReport

      ' Column widths depend on whether there is a cooling load. With none, the third column
      ' shrinks to 0.1 and the second widens to 2.4. Both layouts total 4.0 (1.5 + 2.4 + 0.1 = 1.5
      ' + 1.25 + 1.25), so the table width stays the same.
      If _csaBuilding.HeatGain.TotalSensible <= Units.UnitPower.Zero Then
         thReportHeat = New Reports.ItemTableReport(1.5, 2.4, 0.1)
      Else
         thReportHeat = New Reports.ItemTableReport(1.5, 1.25, 1.25)
      End If

      With thReportHeat
         ' The same test is repeated here to choose the rows. "<SPAN>" is passed for cells that
         ' have no value, which here is the whole unused cooling column.
         If _csaBuilding.HeatGain.TotalSensible <= Units.UnitPower.Zero Then
            .ReportItems.AddNew("Num Occupants:", _csaBuilding.NumOfPersons, "<SPAN>")
            .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<SPAN>")
            .ReportItems.AddNew("Air Changes:", AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(_csaBuilding.VentilationHeating.AirChanges), "<SPAN>")
            .ReportItems.AddNew("Flowrate:", _csaBuilding.VentilationHeating.HRVFlowRate.toStringWithUnits(airCharacteristics), "<SPAN>")
            .ReportItems.AddNew("Effectiveness:", _csaBuilding.VentilationHeating.HRVSensibleEffectiveness, "<SPAN>")
            ' Other supply and exhaust rows appear only when heating ventilation has any
            ' supply-only or exhaust-only flow.
            If _csaBuilding.VentilationHeating.HasAnySupplyOrExhaust Then
               .ReportItems.AddNew("Other Supply:", _csaBuilding.VentilationHeating.SupplyOnly.toStringWithUnits(airCharacteristics), "<SPAN>")
               .ReportItems.AddNew("Other Exhaust:", _csaBuilding.VentilationHeating.ExhaustOnly.toStringWithUnits(airCharacteristics), "<SPAN>")
            End If
         Else
            .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
            .ReportItems.AddNew("Air Changes:", AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(_csaBuilding.VentilationHeating.AirChanges), AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(_csaBuilding.VentilationCooling.AirChanges))
            .ReportItems.AddNew("Flowrate:", _csaBuilding.VentilationHeating.HRVFlowRate.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate), _csaBuilding.VentilationCooling.HRVFlowRate.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate))
            ' The heating column shows the HRV sensible effectiveness, while the cooling column
            ' shows ATRE_Efficiency. These are two different measures under one asterisked label.
            .ReportItems.AddNew("Effectiveness*:", _csaBuilding.VentilationHeating.HRVSensibleEffectiveness, _csaBuilding.VentilationCooling.ATRE_Efficiency)
            ' The rows are added when either season has supply-only or exhaust-only flow, so both
            ' columns are filled even if only one season has such flow.
            If _csaBuilding.VentilationHeating.HasAnySupplyOrExhaust Or _csaBuilding.VentilationCooling.HasAnySupplyOrExhaust Then
               .ReportItems.AddNew("Other Supply:", _csaBuilding.VentilationHeating.SupplyOnly.toStringWithUnits(airCharacteristics), _csaBuilding.VentilationCooling.SupplyOnly.toStringWithUnits(airCharacteristics))
               .ReportItems.AddNew("Other Exhaust:", _csaBuilding.VentilationHeating.ExhaustOnly.toStringWithUnits(airCharacteristics), _csaBuilding.VentilationCooling.ExhaustOnly.toStringWithUnits(airCharacteristics))
            End If
         End If
         .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center

      End With

      ' Set the font for the report
      thReportHeat.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)

      Me.VentHeatSubReport.Report = thReportHeat.GenerateReport

      ' When airflow calculation is disabled, the else branch gives the forced-air title and
      ' sub-report zero height and hides them so they take no space. Otherwise both are made
      ' visible here, and may be hidden again below.
      If _csaBuilding.CalculateAirFlowEnabled Then

         Me.ForcedAirSubReport.Visible = True
         Me.ForcedAirTitle.Visible = True

         Dim thReportFA As New Reports.ItemTableReport(1.5, 1.25, 1.25)

         With thReportFA
            ' The choice depends on which room sets are non-empty. Both non-empty gives two value
            ' columns. Only cooled rooms leaves the heating cell as "<SPAN>". Only heated rooms
            ' leaves the cooling cell as "<SPAN>". Neither collapses the section. For example, 0
            ' cooled and 3 heated rooms takes the heating-only branch.
            If _csaBuilding.Rooms.AirCooledRooms.Count > 0 And _csaBuilding.Rooms.AirHeatedRooms.Count > 0 Then
               ' With code changes to default AH deltaT's; make additional changes here if needed
               .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
               ' The sizing mode changes only the labels, not the values. SizeToBuilding marks the
               ' blower capacity as estimated, and SizeToHardware marks the supply ΔT as
               ' estimated. Both read the same air-handler properties. A sizing mode other than
               ' these two adds no rows.
               Select Case _csaBuilding.DefaultAirHandler.SizingMode
                  Case AirHandlerSizingMode.SizeToBuilding
                     .ReportItems.AddNew("Supply Air ΔT¹:", AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.HeatingDeltaT), AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.CoolingDeltaT))
                     .ReportItems.AddNew("Est. Blower Capacity²:", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.FlowRateHeating), LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.FlowRateCooling))

                  Case AirHandlerSizingMode.SizeToHardware
                     .ReportItems.AddNew("Est. Supply Air ΔT¹:", AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.HeatingDeltaT), AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.CoolingDeltaT))
                     .ReportItems.AddNew("Blower Capacity²:", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.FlowRateHeating), LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.FlowRateCooling))
               End Select
            ElseIf _csaBuilding.Rooms.AirCooledRooms.Count > 0 Then
               Select Case _csaBuilding.DefaultAirHandler.SizingMode
                  Case AirHandlerSizingMode.SizeToBuilding
                     .ReportItems.AddNew("Cooling Supply Air ΔT¹:", "<SPAN>", AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.CoolingDeltaT))
                     .ReportItems.AddNew("Est. Cooling Blower Capacity²:", "<SPAN>", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.FlowRateCooling))
                  Case AirHandlerSizingMode.SizeToHardware
                     .ReportItems.AddNew("Est. Cooling Supply Air ΔT¹:", "<SPAN>", AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.CoolingDeltaT))
                     .ReportItems.AddNew("Cooling Blower Capacity²:", "<SPAN>", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.FlowRateCooling))
               End Select
            ElseIf _csaBuilding.Rooms.AirHeatedRooms.Count > 0 Then
               Select Case _csaBuilding.DefaultAirHandler.SizingMode
                  Case AirHandlerSizingMode.SizeToBuilding
                     .ReportItems.AddNew("Heating Supply Air ΔT¹:", AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.HeatingDeltaT), "<SPAN>")
                     .ReportItems.AddNew("Est. Heating Blower Capacity²:", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.FlowRateHeating), "<SPAN>")

                  Case AirHandlerSizingMode.SizeToHardware
                     .ReportItems.AddNew("Est. Heating Supply Air ΔT¹:", AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.HeatingDeltaT), "<SPAN>")
                     .ReportItems.AddNew("Heating Blower Capacity²:", LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueUnitsText(_csaBuilding.DefaultAirHandler.FlowRateHeating), "<SPAN>")
               End Select
            Else
               ' With no air-heated or air-cooled rooms, the section is collapsed like the
               ' disabled case. The table is still generated and assigned below, with no rows
               ' added.
               ForcedAirTitle.Height = 0
               ForcedAirTitle.Visible = False
               ForcedAirSubReport.Height = 0
               ForcedAirSubReport.Visible = False
            End If

            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center
         End With

         ' Set the font for the report
         thReportFA.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)

         ' The generated report is assigned even when the section was just hidden in the no-rooms
         ' branch.
         Me.ForcedAirSubReport.Report = thReportFA.GenerateReport

      Else
         ForcedAirTitle.Height = 0
         ForcedAirTitle.Visible = False
         ForcedAirSubReport.Height = 0
         ForcedAirSubReport.Visible = False
      End If
   End Sub

End Class
