Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace Issue71b

    ''' <summary>A Wall Height change on Project Settings' Floorplans tab (issue 71, part b).</summary>
    <Collection("Workspace")>
    Public Class WallHeightTests

        ''' <summary>
        ''' File > New, a room drawn, Project Settings > Floorplans: Wall Height 8 -> 9 ft typed and
        ''' applied (as File > Print applies it): the room's load follows at once, and Edit > Undo
        ''' takes the height and the load back in one step.
        ''' </summary>
        <Fact>
        Public Sub A_wall_height_change_reaches_the_loads_as_one_undo_step()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        form.Show()
                        DrawRoomInFloorplanStep(form, host)
                        Dim doc = App.AW.CurrentDocument
                        Dim room = doc.CurrentFloorplan.Rooms.Single()
                        Dim load = room.HeatLoss.ToString()
                        Assert.True(form.ShowView(form.Views.OfType(Of SettingsStep)().First()))
                        Dim tabs = AllControls(form.CurrentView.Control).OfType(Of TabControl)().First()
                        tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage)().Single(Function(p) p.Text = "Floorplans")
                        Dim box = AllControls(tabs.SelectedTab).OfType(Of FloorplanSettingsControl2)().Single().WallHeightInputBox
                        box.Text = "9"
                        Assert.True(box.CommitEntry())
                        Assert.True(form.CurrentView.ValidateStep())
                        Assert.Equal(9.0, doc.CurrentFloorplan.Settings.WallHeight.ConvertTo(UnitLength.Feet), 6)
                        Assert.NotEqual(load, room.HeatLoss.ToString())
                        Assert.True(form.Undo())
                        Assert.Equal(8.0, doc.CurrentFloorplan.Settings.WallHeight.ConvertTo(UnitLength.Feet), 6)
                        Assert.Equal(load, room.HeatLoss.ToString())
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
