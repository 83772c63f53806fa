' Builds the "other loads" table for winter humidification and blower load. When at least one of
' them applies, it shows the title and the sub-report; otherwise it hides both.
Partial Public Class OTHER_LOAD_SECTION
	Inherits DataDynamics.ActiveReports.ActiveReport
	Dim JBuilding As HeatLoss.ManualJ.JBuilding

	Public Sub New(ByVal building As HeatLoss.ManualJ.JBuilding)
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		JBuilding = building
		' Add any initialization after the InitializeComponent() call.

	End Sub

	Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
		Try
			' Set when any row is added; decides whether the title and sub-report are shown.
			Dim otherLoadBool As Boolean = False
			Dim otherLoadSubRmr = New Belderio.Reports.ItemTableReport(1.3, 1.0, 0.5)

			With otherLoadSubRmr
				If JBuilding.HeatingSystem.IncludeHumidification Then
					otherLoadBool = True
					' These rows pass the raw value together with a formatting template, not
					' pre-formatted text.
					.ReportItems.AddNew("<b>Winter Humidification</b>", JBuilding.HeatingSystem.HumidityLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
					.ReportItems.AddNew("Flow Rate", JBuilding.HeatingSystem.HumidityWaterFlow, LoopCADAddOnBase.MeasureInputTemplates.DailyFluidFlowTemplate)
					.ReportItems.AddBlankRow()
				End If
				' Blower load is listed only when the cooling option is on and at least one room
				' is cooled.
				If JBuilding.AllRooms.CooledRooms.Count > 0 AndAlso JBuilding.CoolingSystem.IncludeBlowerPower Then
					otherLoadBool = True
					.ReportItems.AddNew("<b>Blower Load</b>", JBuilding.CoolingSystem.BlowerPower, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
					.ReportItems.AddBlankRow()
				End If

				If otherLoadBool = True Then
					Me.lblOtherLoadTitle.Visible = True
					Me.OtherLoadsSubReport.Height = 0
					Me.OtherLoadsSubReport.Visible = True
					.DefaultCellFont = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
					Me.OtherLoadsSubReport.Report = .GenerateReport
				Else
					' Hiding both the title and the sub-report avoids an empty heading when
					' nothing applies.
					Me.lblOtherLoadTitle.Visible = False
					Me.OtherLoadsSubReport.Height = 0
					Me.OtherLoadsSubReport.Visible = False
				End If
			End With
		Catch

		End Try

	End Sub
End Class
