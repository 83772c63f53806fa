Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace ConstructionUndo

    ''' <summary>A Construction value changed alone on Project Settings.</summary>
    <Collection("Workspace")>
    Public Class ConstructionUndoTests

        ''' <summary>
        ''' File > New, a room drawn, Project Settings > Construction: Walls "..." -> 2x6 R-19 picked
        ''' alone and applied (as File > Print applies it): it is kept as a wall, the room's load
        ''' follows at once, and one Edit > Undo takes the wall and the load back; Redo brings them
        ''' again.
        ''' </summary>
        <Fact>
        Public Sub A_wall_construction_picked_alone_is_one_undo_step()
            WallHeights.WallHeightTests.WithRoomOnSettingsTab(Function(p) TypeOf p.Tag Is ConstructionSettingsControl,
                Sub(form, load, page)
                    Dim doc = App.AW.CurrentDocument
                    Dim room = doc.CurrentFloorplan.Rooms.Single()
                    Dim walls = AllControls(page).OfType(Of MJConstructionSettingsControl)().Single().WallConstructionInput
                    Dim pick As New RoomHeatLoss.RoomHeatLossTests.PickedConstruction With {.Pick = New Belderio.HeatLoss.BuildingRv("2x6 wood frame, R-19 batt", 19.5 * UnitRValue.R)}
                    Assert.True(walls.SelectConstruction(Nothing, App.AW.MeasureDisplayTemplates, pick, ""))
                    Assert.True(form.CurrentView.ValidateStep())
                    Assert.Equal(Belderio.HeatLoss.StructureConstructionTypes.Wall, doc.ConstructionDefaults.Wall.StructureType)
                    Dim changed = room.HeatLoss.ToString()
                    Assert.NotEqual(load, changed)
                    Assert.True(form.Undo())
                    Assert.Equal(14.0, doc.ConstructionDefaults.Wall.Rv.ConvertTo(UnitRValue.R), 6)
                    Assert.Equal(load, room.HeatLoss.ToString())
                    Assert.True(form.Redo())
                    Assert.Equal(changed, room.HeatLoss.ToString())
                End Sub)
        End Sub

    End Class

End Namespace
