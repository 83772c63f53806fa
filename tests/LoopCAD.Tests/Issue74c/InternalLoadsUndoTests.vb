Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace Issue74c

    ''' <summary>An Internal Loads change on Project Settings (issue 74, part c).</summary>
    <Collection("Workspace")>
    Public Class InternalLoadsUndoTests

        ''' <summary>
        ''' File > New, a cooled room drawn, Project Settings > Internal Loads: one occupant more and applied
        ''' (as leaving the step, and so Exit, applies it): the cooling load follows at once as one
        ''' undo step, and Edit > Undo takes the occupants and the load back.
        ''' </summary>
        <Fact>
        Public Sub An_occupants_change_reaches_the_cooling_load_as_one_undo_step()
            Issue71b.WallHeightTests.WithRoomOnSettingsTab(Function(p) TypeOf p.Tag Is MJInternalLoadsSettings,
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

    End Class

End Namespace
