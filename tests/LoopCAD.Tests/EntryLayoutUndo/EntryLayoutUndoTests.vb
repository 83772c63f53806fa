Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace EntryLayoutUndo

    ''' <summary>Mirror and Rotate on a room's circuit entry, undone.</summary>
    <Collection("Workspace")>
    Public Class EntryLayoutUndoTests

        ''' <summary>
        ''' Mirror on an entry, then Edit > Undo: the room's layout settings are not mirrored again;
        ''' Rotate CW and Undo: the rotation is the one before, so the next relayout draws as before.
        ''' </summary>
        <Fact>
        Public Sub Undo_of_Mirror_and_Rotate_brings_back_the_entrys_settings()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim entry = doc.CurrentFloorplan.Entities.OfType(Of CircuitEntry)().First()
                    Dim settings = entry.Room.LayoutSettings
                    Dim rotation = settings.RotationCount
                    Call New CircuitsMirrorCommand(entry).Execute()
                    Assert.True(entry.LayoutSettings.IsMirrored)
                    Assert.True(form.Undo())
                    Assert.False(entry.LayoutSettings.IsMirrored)
                    Call New CircuitRotateCWCommand(entry).Execute()
                    Assert.True(form.Undo())
                    Assert.Equal(rotation, entry.LayoutSettings.RotationCount)
                End Sub, connect:=False)
        End Sub

    End Class

End Namespace
