' Checks that a room's circuit count entered in its Circuit Entry popup lays that many circuits,
' and that undo and redo bring the popup's value back. Each test starts the program with a
' NoSaveDesktop and shows the circuit step in a host form through the CircuitToolsTests helpers.
' It then fixes the room at four circuits, places a Circuit Entry and types a count into the
' popup's text box. The first test walks Undo, Redo and Undo, then refreshes the entry to show
' that four circuits come back and no more. The second test shows that "3.0" is taken as three.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.CircuitTools
Imports LoopCAD.Tests.LoopCAD

Namespace LayoutSettingsUndo

    ''' <summary>A room's layout setting changed in its entry's popup, undone and redone.</summary>
    <Collection("Workspace")>
    Public Class LayoutSettingsUndoTests

        ''' <summary>
        ''' A room of four circuits and its entry's popup: # Circuits 2 entered lays two circuits;
        ''' Undo: the popup shows 4 again; Redo: 2 again; Undo and Refresh lays four circuits, no more.
        ''' </summary>
        <Fact>
        Public Sub A_circuit_count_undone_in_the_popup_is_the_old_count_again()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim circuitStep = CircuitToolsTests.ShowCircuitStep(form, host, 0)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        Dim room = fp.Rooms.Cast(Of Room)().Single()
                        ' Auto calculation is turned off first so that the fixed count of 4 is
                        ' what the entry lays before the popup is edited.
                        room.LayoutSettings.AutoCalculateNumCircuits = False
                        room.LayoutSettings.NumCircuits = 4
                        CircuitToolsTests.PlaceWithPalette(circuitStep, "Circuit Entry", 180)
                        Dim entry = fp.Entities.OfType(Of CircuitEntry)().Single()
                        ' shown builds a new RoomEntryEditor on each call, so the text read after
                        ' Undo or Redo comes from the room's setting at that moment.
                        Dim shown = Function() Assert.IsType(Of DevComponents.DotNetBar.TextBoxItem)(New RoomEntryEditor(entry).PopupMenuItems().OfType(Of NumCircuitsMenu)().Single().Control).TextBox
                        Dim box = shown()
                        box.Text = "2"
                        ' OnKeyDown is protected on Control, so reflection delivers the Return key
                        ' that commits the typed count.
                        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.Return)})
                        Assert.Equal(2, fp.Circuits.Count)
                        Assert.True(form.Undo())
                        Assert.Equal("4", shown().Text)
                        Assert.True(form.Redo())
                        Assert.Equal("2", shown().Text)
                        Assert.True(form.Undo())
                        ' With the entry selected, the refresh lays its circuits anew from the
                        ' undone count. Four in both the floorplan and the entry's generated list
                        ' shows that circuits from the two-circuit layout do not linger.
                        App.AW.CurrentDocument.SelectedObjects.Add(entry)
                        Call New CircuitsRefreshCommand().Execute()
                        Assert.Equal(4, fp.Circuits.Count)
                        Assert.Equal(4, entry.GeneratedCircuits.Count)
                    End Using
                End Sub)
        End Sub

        ''' <summary>A room of four circuits: a count written with a decimal point, 3.0, entered in the popup lays three.</summary>
        <Fact>
        Public Sub A_whole_count_written_with_a_decimal_point_lays_that_many_circuits()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim circuitStep = CircuitToolsTests.ShowCircuitStep(form, host, 0)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        Dim room = fp.Rooms.Cast(Of Room)().Single()
                        room.LayoutSettings.AutoCalculateNumCircuits = False
                        room.LayoutSettings.NumCircuits = 4
                        CircuitToolsTests.PlaceWithPalette(circuitStep, "Circuit Entry", 180)
                        Dim entry = fp.Entities.OfType(Of CircuitEntry)().Single()
                        Dim box = Assert.IsType(Of DevComponents.DotNetBar.TextBoxItem)(New RoomEntryEditor(entry).PopupMenuItems().OfType(Of NumCircuitsMenu)().Single().Control).TextBox
                        box.Text = "3.0"
                        ' The same Return commit as in the first test, here with a count written
                        ' as "3.0".
                        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.Return)})
                        Assert.Equal(3, fp.Circuits.Count)
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
