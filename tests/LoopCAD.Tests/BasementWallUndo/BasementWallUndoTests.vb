Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace BasementWallUndo

    ''' <summary>A Basement Walls construction changed alone on Project Settings.</summary>
    <Collection("Workspace")>
    Public Class BasementWallUndoTests

        ''' <summary>
        ''' File > New, a room drawn, Project Settings > Construction: Basement Walls R-10 -> the
        ''' furring wall (R-15) picked alone and applied (as File > Print applies it): one Edit > Undo
        ''' takes the basement wall back.
        ''' </summary>
        <Fact>
        Public Sub A_basement_wall_construction_picked_alone_is_one_undo_step()
            WallHeights.WallHeightTests.WithRoomOnSettingsTab(Function(p) TypeOf p.Tag Is ConstructionSettingsControl,
                Sub(form, load, page)
                    Dim walls = AllControls(page).OfType(Of MJConstructionSettingsControl)().Single().BasementWallConstructionTextBox
                    Dim pick As New RoomHeatLoss.RoomHeatLossTests.PickedConstruction With {.Pick = New Belderio.HeatLoss.BuildingRv("8 in concrete + 2x4 R-13 furring wall", 15.0 * UnitRValue.R)}
                    Assert.True(walls.SelectConstruction(Nothing, App.AW.MeasureDisplayTemplates, pick, ""))
                    Assert.True(form.CurrentView.ValidateStep())
                    Assert.True(form.Undo())
                    Assert.Equal(11.4, App.AW.CurrentDocument.ConstructionDefaults.BasementWall.Rv.ConvertTo(UnitRValue.R), 6)
                End Sub)
        End Sub

    End Class

End Namespace
