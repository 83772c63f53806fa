Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace InternalLoadsUndo

    ''' <summary>An Internal Loads change on Project Settings.</summary>
    <Collection("Workspace")>
    Public Class InternalLoadsUndoTests

        ''' <summary>
        ''' File > New, a cooled room drawn, Project Settings > Internal Loads: one occupant more and applied
        ''' (as leaving the step, and so Exit, applies it): the cooling load follows at once as one
        ''' undo step, and Edit > Undo takes the occupants and the load back.
        ''' </summary>
        <Fact>
        Public Sub An_occupants_change_reaches_the_cooling_load_as_one_undo_step()
            WallHeights.WallHeightTests.WithRoomOnSettingsTab(Function(p) TypeOf p.Tag Is MJInternalLoadsSettings,
                Sub(form, load, page)
                    Dim doc = App.AW.CurrentDocument
                    App.AW.BeginTransaction("Edit Room")
                    doc.CurrentFloorplan.Rooms.Single().OpenForWrite()
                    doc.CurrentFloorplan.Rooms.Single().IsCooled = True
                    App.AW.CommitTransaction()
                    Dim cooling = Function() doc.JBuilding.ZoneLoad().Summer.TotalSensibleLoad.ToString()
                    Dim before = cooling()
                    Dim lastStep = doc.UndoManager.UndoName
                    Dim occupants = doc.DesignSettings.ManualJ.InternalLoadsBlock.NumOccupants
                    AllControls(DirectCast(page.Tag, Control)).OfType(Of MJInternalLoadsControl)().Single().NumOccupantsInput.Value = occupants + 1
                    Assert.True(form.CurrentView.ValidateStep())
                    Assert.Equal(occupants + 1, doc.DesignSettings.ManualJ.InternalLoadsBlock.NumOccupants)
                    Assert.NotEqual(before, cooling())
                    Assert.True(form.Undo())
                    Assert.Equal(occupants, doc.DesignSettings.ManualJ.InternalLoadsBlock.NumOccupants)
                    Assert.Equal(before, cooling())
                    Assert.Equal(lastStep, doc.UndoManager.UndoName)
                End Sub)
        End Sub

        ''' <summary>
        ''' File > New, a cooled room drawn, the project switched to CSA F280-12 with cooling,
        ''' Project Settings > Internal Loads: the room ticked as occupied at peak cooling and applied
        ''' marks the room so.
        ''' </summary>
        <Fact>
        Public Sub A_room_ticked_on_the_CSA_internal_loads_is_occupied_at_peak_cooling()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        form.Show()
                        DrawRoomInFloorplanStep(form, host)
                        Dim doc = App.AW.CurrentDocument
                        Dim room = doc.CurrentFloorplan.Rooms.Single()
                        room.IsCooled = True
                        doc.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID
                        doc.DesignSettings.IncludeCoolingLoad = True
                        Dim occupied = room.IsOccupiedAtPeakCooling
                        Assert.True(form.ShowView(form.Views.OfType(Of SettingsStep)().First()))
                        Dim tabs = AllControls(form.CurrentView.Control).OfType(Of TabControl)().First()
                        tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage)().Single(Function(p) TypeOf p.Tag Is CSAInternalLoadsControl)
                        Dim tree = AllControls(DirectCast(tabs.SelectedTab.Tag, Control)).OfType(Of TreeView)().Single()
                        tree.Nodes(0).Nodes(0).Checked = Not occupied
                        Assert.True(form.CurrentView.ValidateStep())
                        Assert.Equal(Not occupied, room.IsOccupiedAtPeakCooling)
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
