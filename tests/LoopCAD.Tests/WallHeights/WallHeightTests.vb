Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace WallHeights

    ''' <summary>A Wall Height change on Project Settings' Floorplans tab.</summary>
    <Collection("Workspace")>
    Public Class WallHeightTests

        ''' <summary>
        ''' File > New, a room drawn, Project Settings > Floorplans: Wall Height 8 -> 9 ft typed and
        ''' applied (as File > Print applies it): the room's load follows at once, and Edit > Undo
        ''' takes the height and the load back in one step.
        ''' </summary>
        <Fact>
        Public Sub A_wall_height_change_reaches_the_loads_as_one_undo_step()
            WithRoomOnSettingsTab(Function(p) p.Text = "Floorplans",
                Sub(form, load, page)
                    Dim doc = App.AW.CurrentDocument
                    Dim room = doc.CurrentFloorplan.Rooms.Single()
                    Dim box = AllControls(page).OfType(Of FloorplanSettingsControl2)().Single().WallHeightInputBox
                    box.Text = "9"
                    Assert.True(box.CommitEntry())
                    Assert.True(form.CurrentView.ValidateStep())
                    Assert.Equal(9.0, doc.CurrentFloorplan.Settings.WallHeight.ConvertTo(UnitLength.Feet), 6)
                    Assert.NotEqual(load, room.HeatLoss.ToString())
                    Assert.True(form.Undo())
                    Assert.Equal(8.0, doc.CurrentFloorplan.Settings.WallHeight.ConvertTo(UnitLength.Feet), 6)
                    Assert.Equal(load, room.HeatLoss.ToString())
                End Sub)
        End Sub

        ''' <summary>
        ''' File > New, a room drawn, then Project Settings shown on the tab whose page isTab takes:
        ''' check gets the room's load before and the page.
        ''' </summary>
        Friend Shared Sub WithRoomOnSettingsTab(isTab As Func(Of TabPage, Boolean), check As Action(Of NoSaveDesktop, String, TabPage))
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        form.Show()
                        DrawRoomInFloorplanStep(form, host)
                        Dim load = App.AW.CurrentDocument.CurrentFloorplan.Rooms.Single().HeatLoss.ToString()
                        Assert.True(form.ShowView(form.Views.OfType(Of SettingsStep)().First()))
                        Dim tabs = AllControls(form.CurrentView.Control).OfType(Of TabControl)().First()
                        tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage)().Single(isTab)
                        check(form, load, tabs.SelectedTab)
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
