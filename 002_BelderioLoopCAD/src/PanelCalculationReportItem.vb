' Builds a portrait ActiveReports document that summarises one radiant panel calculation from the
' calculator's input view and its results. GenerateReport fills a ReportBuilderList from top to
' bottom: a settings table beside a rendered picture of the panel construction, then the cooling
' and heating input tables, the matching result tables and a general flow table. It then wraps the
' list in a ReportBuilderPortrait that carries the title, disclaimer and footer.
' RenderConstruction turns the selected panel structure into the picture for the settings section.
' The cooling and heating blocks appear only when the input marks them as included.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities3D
Imports Belderio.Library
Imports Belderio.LoopCAD.Dialogs.RadiantPanelCalculator
Imports Belderio.LoopCAD.LoopCADAddOnBase
Imports Belderio.Radiant
Imports Belderio.Reports

Public Class PanelCalculationReportItem

    '=====================================================================================
    '       Public functions/properties
    '=====================================================================================


    ' Function to generate the report
    Public Shared Function GenerateReport(input As RadiantPanelCalculatorInputView,
                                          output As RadiantPanelCalculatorResults) As DataDynamics.ActiveReports.ActiveReport
        ' One style object is shared by every section title in the report, so a change here
        ' restyles all of them.
        Dim SectionTitleSettings As New ReportTextStyle With {
            .SpacingAfter = 0.05,
            .SpacingBefore = 0,
            .BackgroundColor = Color.Transparent,
            .Size = 11,
            .Style = FontStyle.Bold
          }
        ' Border is a nested object on the style, so it is switched off after construction rather
        ' than in the initializer.
        SectionTitleSettings.Border.All = False

        Dim Report As New ReportBuilderList

        ' Panel Configuration
        Dim ConfigSectionTitle As New ReportSectionTitle("Radiant Panel Settings", SectionTitleSettings)
        Dim ConfigMulti As New ReportMultiColumn(2)
        ' This report object is built with Nothing arguments only to reuse its method that writes
        ' the construction layers into a table.
        Dim DummyReport As New RadiantPanelReport(Nothing, Nothing)

        ' The left column is widened to hold the settings table; the right column holds the
        ' construction image.
        ConfigMulti.COLS(0).Width = 5

        Dim ConfigTable As New ItemTableReport
        ConfigTable.Columns(0).MaximumColumnWidth = 2.0
        ConfigTable.ReportItems.AddNew("<b>Panel Type:</b>", input.SelectedPanelStructureName, String.Empty)

        ' The construction layers are inserted between the panel type row and the covering row, so
        ' this call must stay in this position.
        DummyReport.LoadConstructionStackIntoTable(ConfigTable.ReportItems, input.SelectedPanelStructure)
        ConfigTable.ReportItems.AddNew("Covering Rv:", input.CoveringRV.Rv, MeasureInputTemplates.InsulationInputTemplate)
        ' The tube type is looked up again by ID through the provider rather than read from the
        ' selected object's own text.
        ConfigTable.ReportItems.AddNew("Tubing Type:", RadiantProvider.SafeGetTubeType(input.SelectedTubeType.ID).Text, String.Empty)
        ConfigTable.ReportItems.AddBlankRow()
        ConfigTable.ReportItems.AddNew("Spacing:", input.Spacing, input.SpacingTemplate)
        ConfigTable.ReportItems.AddNew("Panel Area:", input.Area, MeasureInputTemplates.RoomAreaInputTemplate)
        ' A plain count has no measurement template, so it is converted to text with an empty
        ' unit.
        ConfigTable.ReportItems.AddNew("Num Circuits", CStr(input.NumberCircuits), String.Empty)
        ConfigTable.ReportItems.AddNew("Circuit Length:", input.CircuitLength, MeasureInputTemplates.CircuitLengthTemplate)


        ' Only the quantity the user fixed is listed: flow, cooling ΔT or heating ΔT. Any other
        ' mode adds no row here.
        Select Case input.SelectedCalculationMode
            Case RadiantPanelCalculationMode.SpecifyFlow
                ConfigTable.ReportItems.AddNew("Total Flowrate:", input.TotalFlow, MeasureInputTemplates.CircuitFlowTemplate)
            Case RadiantPanelCalculationMode.SpecifyCoolingDeltaT
                ConfigTable.ReportItems.AddNew($"Cooling {Unicode.Delta}T:", input.CoolingDeltaT, MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate)
            Case RadiantPanelCalculationMode.SpecifyHeatingDeltaT
                ConfigTable.ReportItems.AddNew($"Heating {Unicode.Delta}T:", input.HeatingDeltaT, MeasureInputTemplates.DesignDeltaTUnitTemplate)
        End Select

        ConfigMulti.COLS(0).Add(ConfigTable)
        ' At a width of 300 the image is 300 by 200. If rendering fails, Nothing is passed on.
        ConfigMulti.COLS(1).Add(New ReportImage(RenderConstruction(input.SelectedPanelStructure, 300)))

        Report.Add(ConfigSectionTitle)
        Report.Add(ConfigMulti)

        'COOLING/HEATING INPUTS AND RESULTS
        Dim CoolingHeatingMulti As New ReportMultiColumn(2)

        ' Cooling Heading
        Dim CoolingInputTable As New ItemTableReport
        CoolingInputTable.ReportItems.AddNew("Room Temp:", input.CoolingRoomTemp, MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)
        CoolingInputTable.ReportItems.AddNew("Supply Temp:", input.CoolingSupplyTemp, MeasureInputTemplates.WaterTemperatureTemplate)
        ' Percentages are passed as text with a literal "%" unit instead of a measurement
        ' template.
        CoolingInputTable.ReportItems.AddNew("Back loss:", CStr(input.CoolingBackLossPercent), "%")
        CoolingInputTable.ReportItems.AddNew("Humidity:", CStr(input.Humidity), "%")
        CoolingInputTable.ReportItems.AddNew("Dew Point:", input.DewPoint, MeasureInputTemplates.WaterTemperatureTemplateSmall)

        ' Heating Settings
        Dim HeatingInputTable As New ItemTableReport
        HeatingInputTable.ReportItems.AddNew("Room Temp:", input.HeatingRoomTemp, MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)
        HeatingInputTable.ReportItems.AddNew("Supply Temp:", input.HeatingSupplyTemp, MeasureInputTemplates.WaterTemperatureTemplate)
        HeatingInputTable.ReportItems.AddNew("Back loss:", CStr(input.HeatingBackLossPercent), "%")

        Report.Add(New ReportSpacer(0.05))
        ' Index starts at 0. Cooling, when included, takes column 0 and moves Index on, so heating
        ' lands in column 1 when both are shown and in column 0 when heating is shown alone.
        Dim Index As Integer
        If input.IncludeCooling Then
            CoolingHeatingMulti.COLS(Index).Add(New ReportSectionTitle("Cooling", SectionTitleSettings))
            CoolingHeatingMulti.COLS(Index).Add(CoolingInputTable)
            Index += 1
        End If

        If input.IncludeHeating Then
            CoolingHeatingMulti.COLS(Index).Add(New ReportSectionTitle("Heating", SectionTitleSettings))
            CoolingHeatingMulti.COLS(Index).Add(HeatingInputTable)
        End If

        ' The two-column block is added even when neither mode is included, in which case both
        ' columns are empty.
        Report.Add(CoolingHeatingMulti)

        ' Results
        Report.Add(New ReportHorizontalRule(0.05))
        Report.Add(New ReportSectionTitle("Results", SectionTitleSettings))

        Dim HeatingResultsTable As New ItemTableReport
        ' Both result tables are always filled; only the Include flags below decide whether they
        ' are placed in the report.
        Dim CoolingResultsTable As New ItemTableReport

        With HeatingResultsTable.ReportItems
            .AddNew("Load:", output.HeatingLoad, MeasureInputTemplates.HeatLossTemplate)
            .AddNew("Unit Load:", output.HeatingUnitLoad, MeasureInputTemplates.UnitLoadTemplate)
            .AddNew("Back Loss:", output.HeatingBackLoss, MeasureInputTemplates.HeatLossTemplate)
            .AddNew("Total Load:", output.HeatingTotalLoad, MeasureInputTemplates.HeatLossTemplate)
            .AddNew("Temp Out:", output.HeatingTout, MeasureInputTemplates.WaterTemperatureTemplate)
            .AddNew("Surface Temp:", output.HeatingSurfaceTemp, MeasureInputTemplates.WaterTemperatureTemplate)
            .AddNew(Unicode.Delta & "T:", output.HeatingTempDrop, MeasureInputTemplates.DesignDeltaTUnitTemplate)
        End With

        With CoolingResultsTable.ReportItems
            .AddNew("Load:", output.CoolingLoad, MeasureInputTemplates.HeatLossTemplate)
            .AddNew("Unit Load:", output.CoolingUnitLoad, MeasureInputTemplates.UnitLoadTemplate)
            .AddNew("Back Loss:", output.CoolingBackLoss, MeasureInputTemplates.HeatLossTemplate)
            .AddNew("Total Load:", output.CoolingTotalLoad, MeasureInputTemplates.HeatLossTemplate)
            .AddNew("Temp Out:", output.CoolingTout, MeasureInputTemplates.WaterTemperatureTemplate)
            .AddNew("Surface Temp:", output.CoolingSurfaceTemp, MeasureInputTemplates.WaterTemperatureTemplate)
            .AddNew(Unicode.Delta & "T:", output.CoolingTempDrop, MeasureInputTemplates.DesignDeltaTUnitTemplate)
        End With

        Dim CoolingHeatingResultsMulti As New ReportMultiColumn(2)
        ' Index is reset so the results follow the same column layout as the input tables above.
        Index = 0
        If input.IncludeCooling Then
            CoolingHeatingResultsMulti.COLS(Index).Add(New ReportSectionTitle("Cooling", SectionTitleSettings))
            CoolingHeatingResultsMulti.COLS(Index).Add(CoolingResultsTable)
            Index += 1
        End If

        If input.IncludeHeating Then
            CoolingHeatingResultsMulti.COLS(Index).Add(New ReportSectionTitle("Heating", SectionTitleSettings))
            CoolingHeatingResultsMulti.COLS(Index).Add(HeatingResultsTable)
        End If

        Report.Add(CoolingHeatingResultsMulti)

        Report.Add(New ReportSpacer(0.05))
        ' This table is given a fixed width of its own instead of sharing the two-column layout.
        Dim GeneralOutputTable As New ItemTableReport With {.AutoSizeWidth = 3.0}
        GeneralOutputTable.ReportItems.AddNew("Circuit Flow (each):", output.CircuitFlow, MeasureInputTemplates.CircuitFlowTemplate)
        GeneralOutputTable.ReportItems.AddNew("Total Flow:", output.TotalFlow, MeasureInputTemplates.CircuitFlowTemplate)
        GeneralOutputTable.ReportItems.AddNew("Headloss", output.Headloss, MeasureInputTemplates.PressureTemplate)
        Report.Add(GeneralOutputTable)

        Dim MasterReport As New ReportBuilderPortrait(Nothing, Report)
        MasterReport.ReportTitle = "Panel Calculator Report"
        ' A threshold of 0 is set here for the portrait builder's new page rule.
        MasterReport.NewPageThreshold = 0
        MasterReport.ReportSubTitle = ""
        ' Two line breaks leave a blank line between the add-on's disclaimer and the Belderio
        ' disclaimer resource.
        MasterReport.Disclaimer = LoopCADAddOnBase.Instance.ReportDisclaimer & vbCrLf & vbCrLf &
                                  My.Resources.BelderioDisclaimer
        MasterReport.AdditionalFooter = App.AW.MainAddOn.Info.CreatedUsingText
        ' The subtitle is appended with a " - " separator only when it is not empty, which avoids
        ' a trailing dash.
        If App.AW.MainAddOn.Info.SubTitle <> String.Empty Then MasterReport.AdditionalFooter &= $" - {App.AW.MainAddOn.Info.SubTitle}"
        ' The date is the generation time, formatted as full month name, two-digit day and
        ' four-digit year in the current culture.
        MasterReport.ReportDateText = Date.Now.ToString("MMMM dd, yyyy")
        MasterReport.Legend = ""
        MasterReport.DisclaimerFontSize = 6
        Return MasterReport
    End Function

    ' Function used to render the construction
    Private Shared Function RenderConstruction(radiantPanelStructure As Radiant.RadiantPanelStructure,
                                               width As Integer) As Image

        ' Any failure in building or rendering the construction is caught, so the report is still
        ' produced without its picture.
        Try
            Dim Renderer As New ConstructionRenderer
            Dim constructedObject As EntityList3D = Renderer.Render(radiantPanelStructure.PanelAssembly)
            ' The assembly is rotated by π radians (180°) about the Z axis before it is drawn.
            constructedObject.ApplyTransform(MatrixTransform.RotationZMatrix(Math.PI))
            'get maximum width
            Dim imageWidth As Integer = width
            'make height 2/3 of width
            Dim imageHeight As Integer = CInt(width * 2 / 3)
            Return EyeshotBitmapRenderer3D.RenderToImage(constructedObject, imageWidth, imageHeight, String.Empty)
        Catch
            ' Returning Nothing instead of rethrowing keeps GenerateReport running when the render
            ' fails.
            Return Nothing
        End Try

    End Function

End Class
