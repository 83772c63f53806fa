Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace BuildingDataPrint

    ''' <summary>Printouts right after an edit in Data Views > Building Data.</summary>
    <Collection("Workspace")>
    Public Class BuildingDataPrintTests

        ''' <summary>
        ''' Two rooms labelled in the Circuits step; in Building Data the first is given an
        ''' Additional Loss of 300, then renamed Kitchen, through the grid. File > Print > Drawing,
        ''' with no drawing step shown since, prints its label with the new name and unit load, and
        ''' the MJ8 Load Report lists Kitchen.
        ''' </summary>
        <Fact>
        Public Sub Drawing_and_MJ8_Load_Report_print_the_name_and_load_typed_in_Building_Data()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim room = doc.CurrentFloorplan.Rooms.Cast(Of Room)().First()
                    Assert.True(form.ShowViewByName(Desktop.BuildingDataViewID))
                    Dim grid = form.Views.OfType(Of BuildingDataStepDataBound)().Single().DataGridViewX
                    Dim row = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) TryCast(r.DataBoundItem, BuildingDataRoomView)?.Room Is room)
                    row.Cells("AdditionalLoss").Value = "300"
                    row.Cells("Name").Value = "Kitchen"
                    Assert.Equal(300.0, room.AdditionalLoss.ConvertTo(Belderio.Units.UnitPower.Btu_per_Hour), 3)
                    ReportOutput.Run(App.AW.PrintReports().EnabledReports().First(Function(r) r.Name = "Drawing"))
                    Assert.StartsWith("Kitchen" & vbCrLf & "Heating: " & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(room.HeatingUnitLoad), CType(room.Label, LeaderEntity).Text)
                    Assert.Contains("Kitchen", RadiantRunTests.SavedPdf("MJ8 Load Report"))
                End Sub, connect:=False)
        End Sub

        ''' <summary>
        ''' Two rooms of one size given cooling loads of 10 and 20 Btu/h per ft2: in Building Data
        ''' their floor plan's row shows the floor plan's cooling load per area, 15.
        ''' </summary>
        <Fact>
        Public Sub The_floor_plan_row_shows_its_cooling_load_per_area()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim rooms = doc.CurrentFloorplan.Rooms.Cast(Of Room)().ToList()
                    rooms(0).ManualUnitCoolingLoss = 10 * Belderio.Units.UnitPowerFlux.Btu_per_Hour_per_ft2
                    rooms(1).ManualUnitCoolingLoss = 20 * Belderio.Units.UnitPowerFlux.Btu_per_Hour_per_ft2
                    Assert.True(form.ShowViewByName(Desktop.BuildingDataViewID))
                    Dim grid = form.Views.OfType(Of BuildingDataStepDataBound)().Single().DataGridViewX
                    Dim row = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) TypeOf r.DataBoundItem Is BuildingDataFloorplanView)
                    Assert.Equal(App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(15 * Belderio.Units.UnitPowerFlux.Btu_per_Hour_per_ft2), CStr(row.Cells("ManualUnitCoolingLoss").Value))
                End Sub, connect:=False)
        End Sub

    End Class

End Namespace
