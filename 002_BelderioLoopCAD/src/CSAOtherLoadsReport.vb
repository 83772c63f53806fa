' Adds an "other loads" block to the heat loss report. On each detail format, it checks the
' building's other heating and cooling loads. If either is above zero, it fills a small item-table
' subreport with both values and shows the title. Otherwise it hides the title and the subreport.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Reports
Imports Belderio.Units

Partial Public Class CSAOtherLoadsReport
Inherits DataDynamics.ActiveReports.ActiveReport

	Private _building As CSABuilding


	Public Sub New(ByVal building As CSABuilding)
    Me.InitializeComponent()
		Me._building = building

	End Sub

  Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
    Try
      Dim hasOtherLoads As Boolean = False

      ' Column widths for the label, heating and cooling columns, in that order.
      Dim itemTable1 As ItemTableReport = New ItemTableReport(1.3F, 1.0F, 0.5F)
      With itemTable1

        ' Either load above zero is enough, and the row then prints both values, so a zero side
        ' still appears. Because Or does not short-circuit, both comparisons are evaluated.
        If Me._building.HeatGain.OtherLoad > UnitPower.Zero Or Me._building.HeatLoss.OtherLoad > UnitPower.Zero Then
          hasOtherLoads = True
          .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
          .ReportItems.AddNew("Other Loads:", App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(Me._building.HeatLoss.OtherLoad), App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(Me._building.HeatGain.OtherLoad))
          .ReportItems.AddBlankRow()

        End If

      End With

      If hasOtherLoads Then
        Me.lblOtherLoadTitle.Visible = True
        ' The height is set to zero in both branches.
        Me.OtherLoadsSubReport.Height = 0.0!
        Me.OtherLoadsSubReport.Visible = True
        itemTable1.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)
        Me.OtherLoadsSubReport.Report = itemTable1.GenerateReport
      Else
        Me.lblOtherLoadTitle.Visible = False
        Me.OtherLoadsSubReport.Height = 0.0!
        Me.OtherLoadsSubReport.Visible = False
      End If

    Catch

    End Try
  End Sub
End Class
