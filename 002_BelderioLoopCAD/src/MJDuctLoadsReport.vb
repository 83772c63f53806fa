' Builds a report that prints one detail band per duct system of a building, with three
' side-by-side tables of duct settings, surface areas and load factors. The constructor binds the
' report to the building's duct system collection and records the peak cooling season. ReportStart
' resets headerIndex to zero, and each Detail1.Format reads the system at headerIndex and then
' advances it, so the counter follows the record being formatted. Init_Infiltration fills three
' ItemTableReport objects, taking Summer results when the peak season is Summer and Fall results
' otherwise, and assigns their generated reports to the three subreport controls.
Imports Belderio.Reports.ReportFunctions
Imports Belderio.Units
Imports Belderio.EnumHelper
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.ManualJ.ReportFunctions
Imports Belderio.HeatLoss.ManualJ.Worksheets
Imports Belderio.HeatLoss.ManualJ.Fenestration
Imports DataDynamics.ActiveReports

Public Class MJDuctLoadsReport
    Private _jbuilding As JBuilding
    ''' <summary>
    ''' Index into _jductSystemCollection of the row now being formatted; it is set to zero in the
    ''' constructor and in ReportStart, and raised by one in the Finally block of Detail1_Format.
    ''' </summary>
    Private headerIndex As Integer
    Private _jductSystemCollection As JDuctSystemCollection
    Private _coolingSeason As CoolingSeason
    ''' <summary>
    ''' Shared templates are built once in the shared constructor and reused by every instance; each
    ''' fixes the unit and number format used when a measure is printed.
    ''' </summary>
    Private Shared tempetureTemplate As MeasureTemplate(Of UnitTemperature)
    Private Shared volumeTemplate As MeasureTemplate(Of UnitVolume)
    Private Shared flowRateTemplate As MeasureTemplate(Of UnitVolumetricFlowRate)
    Private Shared uValueTemplate As MeasureTemplate(Of UnitUValue)
    Private Const linePixelHeight As Double = 4

    Shared Sub New()
        tempetureTemplate = New MeasureTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "#0.0")
        volumeTemplate = New MeasureTemplate(Of UnitVolume)(UnitVolume.Feet3, "#,##0")
        ' "#,##0" rounds to whole units with thousands separators, so a flow of 1234.6 CFM prints
        ' as "1,235".
        flowRateTemplate = New MeasureTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.CFM, "#,##0")
        uValueTemplate = New MeasureTemplate(Of UnitUValue)(UnitUValue.U, "0.000")
    End Sub


    Sub New(building As JBuilding)

        ' This call is required by the designer.
        InitializeComponent()

        _jbuilding = building
        ' The season is read once here; every season-dependent row below uses SummerResults when
        ' this is Summer and FallResults for any other value.
        _coolingSeason = _jbuilding.ZoneLoad.PeakCoolingSeason

        Me.headerIndex = 0

        Me._jductSystemCollection = _jbuilding.DuctSystems
        ' Binding the collection makes the report emit one detail band per duct system, in
        ' collection order, which is the order headerIndex walks.
        Me.DataSource = Me._jductSystemCollection

    End Sub

    ''' <summary>
    ''' Runs once per duct system. headerIndex must match the record being printed, so it advances
    ''' once this row is formatted, whether or not its tables were built. Any exception is swallowed,
    ''' and a failing row shows no tables.
    ''' </summary>
    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        Try
            ' An index past the end of the collection throws here, which the Catch turns into a
            ' row with no tables.
            Me.GroupLabel.Text = _jductSystemCollection(headerIndex).Name

            Init_Infiltration()

        Catch ex As Exception
            ' The subreports are cleared because they would otherwise still hold the tables built
            ' for the previous duct system.
            Me.LeftDuctLoadsSubReport.Report = Nothing
            Me.MiddleDuctLoadsSubReport.Report = Nothing
            Me.RightDuctLoadsSubReport.Report = Nothing
        Finally
            ' Advancing in Finally keeps headerIndex in step with the records even when building
            ' this row fails.
            headerIndex += 1
        End Try
    End Sub

    Private Sub Init_Infiltration()
        Const inchThirds As Single = 1.9
        Dim tableReportInfoLeft = New Belderio.Reports.ItemTableReport(1.2, inchThirds, 0.1)
        Dim tableReportInfoMid = New Belderio.Reports.ItemTableReport(1.4, inchThirds, 0.1)
        Dim tableReportLoads = New Belderio.Reports.ItemTableReport(1.0, 0.5, 0.1)

        Dim ductSystem = _jductSystemCollection(headerIndex)


        With tableReportInfoLeft
            ' Floorplan rows appear only when a floorplan is assigned, so the left table has six
            ' to eight rows.
            If Not ductSystem.PrimaryFloorplan Is Nothing Then
                .ReportItems.AddNew("Primary Floorplan: ", $"{ductSystem.PrimaryFloorplan.Name} ({SafeFormatArea(ductSystem.PrimaryFloorplan.TotalArea, True)})", "<SPAN>")
            End If


            If Not ductSystem.SecondaryFloorplan Is Nothing Then
                .ReportItems.AddNew("Secondary Floorplan: ", $"{ductSystem.SecondaryFloorplan.Name} ({SafeFormatArea(ductSystem.SecondaryFloorplan.TotalArea, True)})", "<SPAN>")
            End If


            .ReportItems.AddNew("Lookup Area: ", SafeFormatArea(ductSystem.FloorplanAreaLoopUp, False), "<SPAN>")

            .ReportItems.AddNew("Scenario: ", GetDescription(ductSystem.Scenario), "<SPAN>")

            .ReportItems.AddNew("Duct Sealing: ", ductSystem.DuctSettings.DuctLeakage.ToString, "<SPAN>")

            .ReportItems.AddNew("Duct Insulation: ", ductSystem.DuctSettings.DuctInsulation.ToString(UnitRValue.R, "0"), "<SPAN>")

            .ReportItems.AddNew("Configuration: ", ductSystem.DuctSettings.VentConfig.ToString, "<SPAN>")


            .ReportItems.AddNew("Target Return CFM: ", ductSystem.DuctSettings.TargetReturnCFM.ToString(flowRateTemplate), "<SPAN>")
        End With

        With tableReportInfoMid

            .ReportItems.AddNew("Supply Location: ", GetDescription(ductSystem.DuctSettings.SupplyLocation), "<SPAN>")

            .ReportItems.AddNew("Return Location: ", GetDescription(ductSystem.DuctSettings.ReturnLocation), "<SPAN>")


            ' If either area is overridden, both area rows get the "(Manual)" label; the values
            ' still come from the seasonal results either way.
            If ductSystem.DuctSettings.IsReturnAreaOverridden Or ductSystem.DuctSettings.IsSupplyAreaOverridden Then
                If _coolingSeason = CoolingSeason.Summer Then
                    .ReportItems.AddNew("Supply Area (Manual): ", SafeFormatArea(ductSystem.SummerResults.SupplySurfaceArea, False), "<SPAN>")

                    .ReportItems.AddNew("Return Area (Manual): ", SafeFormatArea(ductSystem.SummerResults.ReturnSurfaceArea, False), "<SPAN>")

                Else
                    .ReportItems.AddNew("Supply Area (Manual): ", SafeFormatArea(ductSystem.FallResults.SupplySurfaceArea, False), "<SPAN>")

                    .ReportItems.AddNew("Return Area (Manual): ", SafeFormatArea(ductSystem.FallResults.ReturnSurfaceArea, False), "<SPAN>")

                End If
            Else
                If _coolingSeason = CoolingSeason.Summer Then

                    .ReportItems.AddNew("Supply Area: ", SafeFormatArea(ductSystem.SummerResults.SupplySurfaceArea, False), "<SPAN>")

                    .ReportItems.AddNew("Return Area: ", SafeFormatArea(ductSystem.SummerResults.ReturnSurfaceArea, False), "<SPAN>")

                Else

                    .ReportItems.AddNew("Supply Area: ", SafeFormatArea(ductSystem.FallResults.SupplySurfaceArea, False), "<SPAN>")

                    .ReportItems.AddNew("Return Area: ", SafeFormatArea(ductSystem.FallResults.ReturnSurfaceArea, False), "<SPAN>")

                End If
            End If

            ' Each percent sign gets an HTML line break after it, so a percentage list prints one
            ' entry per line in the table cell.
            Dim supplyPercents = ductSystem.DuctSettings.SupplyDuctPercents.ToString.Replace("%", "%<br />")
            Dim returnPercents = ductSystem.DuctSettings.ReturnDuctPercents.ToString.Replace("%", "%<br />")

            .ReportItems.AddNew("Supply Risers/Drops*: ", ductSystem.DuctSettings.SupplyRisersDrops.ToString, "<SPAN>")

            .ReportItems.AddNew("Return Risers/Drops*: ", ductSystem.DuctSettings.ReturnRisersDrops.ToString, "<SPAN>")

            .ReportItems.AddNew("Supply: ", supplyPercents, "<SPAN>")

            .ReportItems.AddNew("Return: ", returnPercents, "<SPAN>")
        End With

        With tableReportLoads


            If Me._coolingSeason = CoolingSeason.Summer Then
                ' Missing results are expected as NaN and print as "-" through
                ' FormatEmptyReportValue instead of "NaN".
                .ReportItems.AddNew("Kr: ", FormatEmptyReportValue(ductSystem.SummerResults.Kr, "0.000"), "<SPAN>")

                .ReportItems.AddNew("Ks: ", FormatEmptyReportValue(ductSystem.SummerResults.Ks, "0.000"), "<SPAN>")

                .ReportItems.AddNew("SAA: ", FormatEmptyReportValue(ductSystem.SummerResults.SAA, "0.000"), "<SPAN>")

                .ReportItems.AddNew("LGA: ", FormatEmptyReportValue(ductSystem.SummerResults.LGA, "0.000"), "<SPAN>")
            Else

                .ReportItems.AddNew("Kr: ", FormatEmptyReportValue(ductSystem.FallResults.Kr, "0.000"), "<SPAN>")

                .ReportItems.AddNew("Ks: ", FormatEmptyReportValue(ductSystem.FallResults.Ks, "0.000"), "<SPAN>")

                .ReportItems.AddNew("SAA: ", FormatEmptyReportValue(ductSystem.FallResults.SAA, "0.000"), "<SPAN>")

                .ReportItems.AddNew("LGA: ", FormatEmptyReportValue(ductSystem.FallResults.LGA, "0.000"), "<SPAN>")
            End If


            ' The header text carries the template's unit, and "#0.0" prints a discharge
            ' temperature of 120 as "120.0".
            .ReportItems.AddNew($"Heating Temp ({tempetureTemplate.UnitsText}): ", ductSystem.DuctSettings.HeatingDischargeTemp.ToString(tempetureTemplate), "<SPAN>")

            ' The heating factor always comes from WinterResults, whatever the peak cooling season
            ' is.
            .ReportItems.AddNew("Heating Factor: ", ductSystem.WinterResults.HeatLossFactor.ToString("0.000"), "<SPAN>")
            If Me._coolingSeason = CoolingSeason.Summer Then


                .ReportItems.AddNew("Cooling Factor: ", ductSystem.SummerResults.SensibleFactor.ToString("0.000"), "<SPAN>")

                .ReportItems.AddNew("Latent Gain: ", SafeFormatPower(ductSystem.SummerResults.LatentGain, False), "<SPAN>")
            Else

                .ReportItems.AddNew("Cooling Factor: ", ductSystem.FallResults.SensibleFactor.ToString("0.000"), "<SPAN>")

                .ReportItems.AddNew("Latent Gain: ", SafeFormatPower(ductSystem.FallResults.LatentGain, False), "<SPAN>")
            End If

        End With

        ' Fonts must be set before GenerateReport runs below, since the generated reports are
        ' built from these settings.
        tableReportInfoLeft.DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)

        tableReportLoads.DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)

        tableReportInfoMid.DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)

        ' Each table is turned into a report only after all of its items are added.
        Me.LeftDuctLoadsSubReport.Report = tableReportInfoLeft.GenerateReport
        Me.MiddleDuctLoadsSubReport.Report = tableReportInfoMid.GenerateReport
        Me.RightDuctLoadsSubReport.Report = tableReportLoads.GenerateReport
    End Sub

    ''' <summary>
    ''' Returns "-" for NaN and otherwise formats the value, so 0.12345 with the default format
    ''' prints as "0.123".
    ''' </summary>
    Private Function FormatEmptyReportValue(value As Double, Optional stringFormat As String = "0.000") As String
        Return If(Double.IsNaN(value), "-", value.ToString(stringFormat))
    End Function

    Private Sub MJDuctLoadsReport_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' Resetting here lets a rerun of the report start again at the first duct system instead
        ' of reading past the end.
        Me.headerIndex = 0
    End Sub

    Private Sub ReportHeader1_Format(sender As Object, e As EventArgs) Handles ReportHeader1.Format
        Try

            ' If the header would start within 4 of the current page height, it is moved to a new
            ' page; any error while measuring falls back to no page break.
            If Me.ReportHeader1.CurrentLocation.Y > GetCurrentPageHeight(Me) - 4 Then
                Me.ReportHeader1.NewPage = NewPage.Before
            Else
                Me.ReportHeader1.NewPage = NewPage.None
            End If
        Catch ex As Exception
            Me.ReportHeader1.NewPage = NewPage.None
        End Try
    End Sub


End Class
