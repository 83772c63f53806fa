Imports System.Reflection
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.CircuitTools
Imports LoopCAD.Tests.LoopCAD

Namespace PopupFocus

    ''' <summary>The keys after a value entered in the entry's popup.</summary>
    <Collection("Workspace")>
    Public Class PopupFocusTests

        ''' <summary>
        ''' The shown Circuits palette's spacing box has the keyboard (in host, a shown window; the Draw
        ''' Floorplan palette left is disabled), the entry's popup pops up, its Circuit
        ''' Spacing box takes the keyboard (as a click into it does) and 9 and Enter are pressed there as
        ''' Mono sends them: the popup closes and the palette's box has the keyboard again, so that Ctrl+Z and
        ''' Escape reach the program (they went to the popup's box, disposed with it, and after the
        ''' relaying's progress window to no window).
        ''' </summary>
        <Fact>
        Public Sub The_keyboard_goes_back_where_it_was_when_a_value_entered_closes_the_entry_popup()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim circuitStep = CircuitToolsTests.ShowCircuitStep(form, host)
                        Dim tools As IToolPalette = circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single()
                        host.Controls.Add(tools.Control)
                        Dim palette = DirectCast(tools, CircuitDrawingTools).SpacingComboBox.ComboBoxEx
                        Assert.True(palette.Focus())
                        Dim entry = App.AW.CurrentDocument.CurrentFloorplan.Entities.OfType(Of CircuitEntry)().Single()
                        Dim items = New RoomEntryEditor(entry).PopupMenuItems()
                        Dim combo = DirectCast(items.OfType(Of RoomSpacingMenu)().Single().Control, DevComponents.DotNetBar.ComboBoxItem).ComboBoxEx
                        App.AW.ShowPopup(items, New Point(10, 10))
                        Try
                            Dim box = DirectCast(GetType(ComboBox).GetField("textbox_ctrl", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(combo), Control)
                            Assert.True(box.Focus())
                            combo.Text = "9"
                            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {Message.Create(box.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)})
                        Finally
                            App.AW.HidePopup()
                        End Try
                        Assert.Equal("Change Circuit Spacing", App.AW.CurrentDocument.UndoManager.UndoName)
                        Assert.True(palette.Focused, "the keyboard stayed with the closed popup's box")
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace

