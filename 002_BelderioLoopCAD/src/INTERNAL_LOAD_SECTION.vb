' Builds the internal-loads section of the heat loss report from the building passed to the
' constructor. Each time the detail band formats, it first decides whether to start a new page. It
' then fills a three-column table of sensible and latent loads, either as one block for the whole
' building or as one block per room, and attaches that table as a sub-report. Last, it attaches an
' OTHER_LOAD_SECTION built from the same building. Any exception during formatting is swallowed,
' so sub-reports assigned before the failure stay as they were.
Partial Public Class INTERNAL_LOAD_SECTION
	Inherits DataDynamics.ActiveReports.ActiveReport

	Private JBuilding As HeatLoss.ManualJ.JBuilding
	''' <summary>
	''' Space kept free below the band: a band starting closer than this to the page height is
	''' pushed to a new page.
	''' </summary>
	Private Const SUB_REPORT_HT As Double = 4

	Public Sub New(ByVal building As HeatLoss.ManualJ.JBuilding)
		InitializeComponent()
		JBuilding = building

	End Sub

	Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
		Try
			Try
				' Example: with a page height of 11, a band at Y 7.5 is above 11 - 4 = 7, so it
				' starts on a new page; at Y 6 it stays on the current page.
				If Me.Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - SUB_REPORT_HT Then
					Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.Before
				Else
					Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
				End If
			Catch
				Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None

			End Try

			' Building scope gives one combined list; any other mode walks the rooms and lists
			' each one's own loads.
			If JBuilding.InternalLoadsMode = HeatLoss.ManualJ.JLoadScope.Building Then
				' The arguments are the widths of the description, sensible and latent columns.
				Dim rmr = New Belderio.Reports.ItemTableReport(2.7, 1.0, 1.0)
				With rmr
					.ReportItems.AddNew("<b>Description</b>", "<b>Sensible</b>", "<b>Latent</b>")
					' The scenario row carries only sensible load, so its latent cell is the
					' literal "0".
					.ReportItems.AddNew(EnumHelper.EnumHelper.GetDescription(JBuilding.InternalLoadsBlock.Scenario), LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(JBuilding.InternalLoadsBlock.ScenarioLoad), "0")
					.ReportItems.AddNew(JBuilding.InternalLoadsBlock.NumOccupants.ToString & " Occupants:", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(JBuilding.InternalLoadsBlock.OccupantSensible), LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(JBuilding.InternalLoadsBlock.OccupantLatent))

					' The plants row appears only for a positive latent total, and its sensible
					' cell is fixed at "0".
					If JBuilding.InternalLoadsBlock.TotalPlantLatent > Units.UnitPower.Zero Then
						.ReportItems.AddNew("Plants", "0", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(JBuilding.InternalLoadsBlock.TotalPlantLatent))
					End If

					For Each lcd In JBuilding.InternalLoadsBlock.Loads
						.ReportItems.AddNew(lcd.Text, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(lcd.TotalSensible), LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(lcd.TotalLatent))
					Next
					' Totals come from the block's own totals, not from summing the rows above.
					.ReportItems.AddNew("<b>Total</b>", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(JBuilding.InternalLoadsBlock.TotalSensible), LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(JBuilding.InternalLoadsBlock.TotalLatent))
					.Columns("Value").Alignment = DataDynamics.ActiveReports.TextAlignment.Right
					.Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Right
					.DefaultCellFont = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
					Me.InternalLoad1SubReport.Report = rmr.GenerateReport
				End With
			Else
				Dim rmr = New Belderio.Reports.ItemTableReport(2.7, 1.0, 1.0)
				With rmr
					For Each rm In JBuilding.AllRooms
						' Rooms with no positive total load are left out, so if no room qualifies
						' the table has no rows.
						If rm.InternalLoads.TotalLoad > Units.UnitPower.Zero Then
							.ReportItems.AddNew("<b>" & rm.Name & "</b>", "<b>Sensible</b>", "<b>Latent</b>")

							If rm.InternalLoads.NumOccupants > 0 Then
								.ReportItems.AddNew(rm.InternalLoads.NumOccupants & " Occupants:", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(rm.InternalLoads.OccupantSensible), LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(rm.InternalLoads.OccupantLatent))
							End If

							If rm.InternalLoads.TotalPlantLatent > Units.UnitPower.Zero Then
								.ReportItems.AddNew("Plants", "0", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(rm.InternalLoads.TotalPlantLatent))
							End If

							For Each lcad In rm.InternalLoads.Loads
								.ReportItems.AddNew(lcad.Text, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(lcad.TotalSensible), LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(lcad.TotalLatent))
							Next

							.ReportItems.AddNew("<b>Room Total</b>", LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(rm.InternalLoads.TotalSensible), LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(rm.InternalLoads.TotalLatent))
							' The blank row separates one room's block from the next.
							.ReportItems.AddBlankRow()
						End If
					Next
					.Columns("Value").Alignment = DataDynamics.ActiveReports.TextAlignment.Right
					.Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Right
					.DefaultCellFont = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
					Me.InternalLoad1SubReport.Report = rmr.GenerateReport
				End With
			End If
			' The other-loads section is attached in both scopes and rebuilt on every format pass.
			OtherLoadSubReport.Report = New OTHER_LOAD_SECTION(JBuilding)
		Catch

		End Try

	End Sub

End Class
