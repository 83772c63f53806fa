' Fills the detail section of a CSA infiltration and ventilation report from one building. The
' constructor stores the building, and each time Detail1 is formatted its infiltration settings
' are turned into label/value rows of an item table. That table is rendered into
' InfiltrationSubReport, and a forced-air ventilation subreport built from the same building is
' attached beside it.
Imports Belderio.HeatLoss
Imports Belderio.Reports
Imports Belderio.HeatLoss.CSA2012
Public Class CSAInfiltrationVentilationReport
    ''' <summary>
    ''' Set once by the constructor; every row and both subreports read from this building.
    ''' </summary>
    Private _building As CSABuilding

    Public Sub New(building As CSABuilding)
        InitializeComponent()
        Me._building = building
    End Sub

    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        Try
            ' Rows appear in the order they are added below.
            Dim itemTable As New ItemTableReport(1.5, 2.4, 0.1)
            With itemTable
                .ReportItems.AddNew("Stories:", EnumHelper.EnumHelper.GetDescription(Me._building.InfiltrationSettings.NumStories), "<SPAN>")
                .ReportItems.AddNew("Air Tightness:", EnumHelper.EnumHelper.GetDescription(Me._building.InfiltrationSettings.BuildingAirTightness), "<SPAN>")

                .ReportItems.AddNew("Building Site:", EnumHelper.EnumHelper.GetDescription(Me._building.InfiltrationSettings.BuildingSite), "<SPAN>")
                .ReportItems.AddNew("Walls Shielding:", EnumHelper.EnumHelper.GetDescription(Me._building.InfiltrationSettings.WallsShielding), "<SPAN>")
                .ReportItems.AddNew("Flue Shielding:", EnumHelper.EnumHelper.GetDescription(Me._building.InfiltrationSettings.FlueShielding), "<SPAN>")

                .ReportItems.AddNew("Building Type/Foundation:", EnumHelper.EnumHelper.GetDescription(Me._building.InfiltrationSettings.ProjectBuildingType) & "/ " & EnumHelper.EnumHelper.GetDescription(Me._building.InfiltrationSettings.BuildingFoundation), "<SPAN>")

                ' Only the Custom air-tightness choice adds the ELA pressure, ELA and ACH at 50 Pa
                ' rows; other choices show just the tightness description.
                If Me._building.InfiltrationSettings.BuildingAirTightness = AIM2.AIM2Settings.AirTightness.Custom Then
                    .ReportItems.AddNew("ELA Pressure:", EnumHelper.EnumHelper.GetDescription(_building.InfiltrationSettings.ELAPressureOption), "<SPAN>")
                    .ReportItems.AddNew("ELA:", InfiltrationSettingsCSA2012.AreaTemplate.ValueUnitsText(Me._building.InfiltrationSettings.ELAUser), "<SPAN>")
                    .ReportItems.AddNew("ACH 50 Pa:", LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(Me._building.InfiltrationSettings.ACH_50Pa), "<SPAN>")

                End If

                ' Each flue whose diameter is above zero adds its text, and flues 2 to 4 add
                ' theirs after a ", " prefix. IIf evaluates both branches, so ValueUnitsText runs
                ' even for zero diameters. For example, if only flues 2 and 3 are set, the result
                ' starts as ", d2, d3".
                Dim sFlues As String = IIf(Me._building.InfiltrationSettings.Flue1Diameter > Units.UnitLength.Zero, LoopCADAddOnBase.MeasureInputTemplates.JoistSpacingInputTemplate.ValueUnitsText(Me._building.InfiltrationSettings.Flue1Diameter), "") & IIf(Me._building.InfiltrationSettings.Flue2Diameter > Units.UnitLength.Zero, ", " & LoopCADAddOnBase.MeasureInputTemplates.JoistSpacingInputTemplate.ValueUnitsText(Me._building.InfiltrationSettings.Flue2Diameter), "") & IIf(Me._building.InfiltrationSettings.Flue3Diameter > Units.UnitLength.Zero, ", " & LoopCADAddOnBase.MeasureInputTemplates.JoistSpacingInputTemplate.ValueUnitsText(Me._building.InfiltrationSettings.Flue3Diameter), "") & IIf(Me._building.InfiltrationSettings.Flue4Diameter > Units.UnitLength.Zero, ", " & LoopCADAddOnBase.MeasureInputTemplates.JoistSpacingInputTemplate.ValueUnitsText(Me._building.InfiltrationSettings.Flue4Diameter), "")
                ' Strips the prefix left when flue 1 is zero, so ", d2, d3" becomes "d2, d3".
                If sFlues.StartsWith(", ") Then sFlues = sFlues.Substring(2)
                ' All four diameters at zero or below leave an empty string, which is shown as "No
                ' flues".
                If String.IsNullOrEmpty(sFlues) Then sFlues = "No flues"
                .ReportItems.AddNew("Flue Diameters:", sFlues, "<SPAN>")

                ' Volume is the sum over the building's rooms, and height is the highest ceiling
                ' from the infiltration settings.
                .ReportItems.AddNew("Building Volume / Height:", LoopCADAddOnBase.MeasureInputTemplates.RoomVolumeInputTemplate.ValueUnitsText(Me._building.Rooms.TotalVolume) & " / " & Belderio.CAD.Application.App.AW.MeasureDisplayTemplates.LongLengthTemplate.ValueUnitsText(Me._building.InfiltrationSettings.HighestCeilingHeight), "<SPAN>")
                ' A total sensible heat gain of zero or below gives a heating row only; a positive
                ' gain adds a cooling air-changes row as well.
                If Me._building.HeatGain.TotalSensible <= Units.UnitPower.Zero Then
                    .ReportItems.AddNew("Heating Air Changes:", Belderio.CAD.Application.App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(Me._building.InfiltrationHeatLoss.AirChanges), "<SPAN>")
                Else
                    .ReportItems.AddNew("Heating Air Changes:", Belderio.CAD.Application.App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(Me._building.InfiltrationHeatLoss.AirChanges), "<SPAN>")
                    .ReportItems.AddNew("Cooling Air Changes:", Belderio.CAD.Application.App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(Me._building.InfiltrationHeatGain.AirChanges), "<SPAN>")
                End If
            End With

            ' The font is set on the table before GenerateReport, so the generated report is built
            ' with it.
            itemTable.DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)

            Me.InfiltrationSubReport.Report = itemTable.GenerateReport()

            ' The ventilation subreport takes the building directly rather than rows from the item
            ' table.
            Me.VentFocedAirSubReport.Report = New CSAVentilationForcedAirSubReport(Me._building)
        Catch
        End Try
    End Sub
End Class
