Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.PropertiesBar
Imports LoopCAD.Tests.ReportValuesAndPrices
Imports LoopCAD.Tests.RadiantRun

Namespace ExcelLoadAndSpacing

    ''' <summary>The Excel export's zone and room RH loads beside the Heating System Summary's, and a room's spacing before its circuits.</summary>
    <Collection("Workspace")>
    Public Class ExcelLoadAndSpacingTests

        ''' <summary>
        ''' On a slab on grade, Update, then File > Export > Excel: the Heating Zones sheet's radiant
        ''' load and each room's RH Load on the Rooms sheet (both with the panel back loss, as their
        ''' notes say) are the zone's and the rooms' RH Load in the Heating System Summary.
        ''' </summary>
        <Fact>
        Public Sub The_excel_zone_and_room_RH_loads_are_the_heating_system_summarys()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    doc.CurrentFloorplan.StructureType = Belderio.HeatLoss.FloorplanStructureType.SlabOnGrade
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim rows = ReportValuesAndPricesTests.RowsOf("Heating System Summary", "Radiant")
                    Dim printed = {rows(0)(4)}.Concat(rows.Where(Function(r) r(2) = "Radiant").Select(Function(r) r(r.Count - 5))).Select(Function(t) Double.Parse(t)).ToList()
                    RadiantRunTests.WithExportedWorkbook(doc,
                        Sub(workbook)
                            Dim exported As New List(Of Double)
                            For Each sheet In {Tuple.Create("Heating Zones", "Radiant Heating Load"), Tuple.Create("Rooms", "RH Load")}
                                Dim column = workbook.Worksheet(sheet.Item1).Row(1).CellsUsed().First(Function(c) c.GetString().StartsWith(sheet.Item2)).Address.ColumnNumber
                                exported.AddRange(workbook.Worksheet(sheet.Item1).Column(column).CellsUsed().Skip(1).Select(Function(c) c.GetDouble()))
                            Next
                            Assert.Equal(printed, exported)
                        End Sub)
                End Sub)
        End Sub

        ''' <summary>
        ''' Two rooms drawn on the new project's thin slab floor, no circuits: Building Data's Avg.
        ''' Spacing is the default panel's Default Spacing (12 in), not its structure's (9 in).
        ''' </summary>
        <Fact>
        Public Sub A_room_without_circuits_shows_the_default_panels_spacing()
            PropertiesBarTests.WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim panel = doc.CurrentFloorplan.DefaultRadiantPanel
                    Assert.NotEqual(panel.GetResetSpacing().RawValue, panel.DefaultSpacing.RawValue)
                    Dim spacing = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(panel.DefaultSpacing)
                    Assert.All(doc.CurrentFloorplan.Rooms.Cast(Of Room)(), Sub(r) Assert.Equal(spacing, New BuildingDataRoomView(r).AvgSpacing))
                End Sub)
        End Sub

    End Class

End Namespace
