Imports System.Reflection
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.Issue36b
Imports LoopCAD.Tests.LoopCAD

Namespace Issue51c

    ''' <summary>A spacing typed in the entry's popup (issue 51).</summary>
    <Collection("Workspace")>
    Public Class PopupAndPaletteHostsTests

        ''' <summary>
        ''' The entry's popup popped up as a right-click shows it, 9 typed in its Circuit Spacing box
        ''' and Enter pressed where the keys go on a popup under Mono (the box's text part): the
        ''' room's circuits are laid 9 in apart (12 gave 13.3 in on average), one undo step.
        ''' </summary>
        <Fact>
        Public Sub A_circuit_spacing_typed_and_entered_in_the_entry_popup_lays_the_circuits_at_it()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        CircuitToolsTests.ShowCircuitStep(form, host)
                        Dim entry = App.AW.CurrentDocument.CurrentFloorplan.Entities.OfType(Of CircuitEntry)().Single()
                        Dim items = New RoomEntryEditor(entry).PopupMenuItems()
                        Dim combo = DirectCast(items.OfType(Of RoomSpacingMenu)().Single().Control, DevComponents.DotNetBar.ComboBoxItem).ComboBoxEx
                        Dim undoBefore = App.AW.CurrentDocument.UndoManager.UndoName
                        App.AW.ShowPopup(items, New Point(10, 10))
                        Try
                            combo.Text = "9"
                            Dim box = DirectCast(GetType(ComboBox).GetField("textbox_ctrl", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(combo), Control)
                            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {Message.Create(box.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)})
                        Finally
                            App.AW.HidePopup()
                        End Try
                        Assert.Equal("Change Circuit Spacing", App.AW.CurrentDocument.UndoManager.UndoName)
                        Assert.All(entry.GeneratedCircuits.Cast(Of Circuit)(), Sub(c) Assert.InRange(c.AverageSpacing.ConvertTo(UnitLength.Inches), 8.5, 10.5))
                        App.AW.CurrentDocument.UndoManager.Undo()
                        Assert.Equal(undoBefore, App.AW.CurrentDocument.UndoManager.UndoName)
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
