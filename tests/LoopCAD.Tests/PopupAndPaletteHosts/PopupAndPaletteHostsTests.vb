Imports System.Reflection
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.CircuitTools
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace PopupAndPaletteHosts

    ''' <summary>A spacing typed in the entry's popup, and the control hosts of System Design's palette at Exit.</summary>
    <Collection("Workspace")>
    Public Class PopupAndPaletteHostsTests

        ''' <summary>
        ''' The entry's popup popped up as a right-click shows it, 9 typed in its Circuit Spacing box
        ''' and Enter pressed where the keys go on a popup under Mono (the box's text part): the
        ''' room's circuits are laid 9 in apart (12 gave 13.3 in on average), one undo step, and the popup
        ''' closes, letting go of the keyboard.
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
                            Dim popup = combo.Parent
                            Do Until TypeOf popup Is ToolStripDropDown
                                popup = popup.Parent
                            Loop
                            combo.Text = "9"
                            Dim box = DirectCast(GetType(ComboBox).GetField("textbox_ctrl", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(combo), Control)
                            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {Message.Create(box.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)})
                            ' The popup is closed, and has let go of the keyboard (keys for it once it is disposed stopped the program).
                            Assert.False(popup.Visible, "the popup stayed open")
                            Assert.Null(GetType(System.Windows.Forms.Application).GetProperty("KeyboardCapture", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing))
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

        ''' <summary>
        ''' The room's circuit spacing set to 5 in, a value not in the template's list: the entry
        ''' popup's Circuit Spacing box shows it, and its drop-down lists it too.
        ''' </summary>
        <Fact>
        Public Sub The_entry_popup_lists_a_spacing_not_in_the_templates_list()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        CircuitToolsTests.ShowCircuitStep(form, host)
                        Dim entry = App.AW.CurrentDocument.CurrentFloorplan.Entities.OfType(Of CircuitEntry)().Single()
                        entry.Room.LayoutSettings.Spacing = 5 * UnitLength.Inches
                        Dim combo = DirectCast(New RoomEntryEditor(entry).PopupMenuItems().OfType(Of RoomSpacingMenu)().Single().Control, DevComponents.DotNetBar.ComboBoxItem)
                        Assert.Equal("5", combo.ComboBoxEx.Text)
                        Assert.Contains("5", combo.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' System Design shown three times (its Water Temperatures palette rebuilt each time, Update
        ''' run between) in the window shown, then the palette's control hosts finalized as Mono
        ''' finalizes every object at Exit: the node controls stay as they are (Mono's host disposed
        ''' them there, off the UI thread, and a fault in that ended the program).
        ''' </summary>
        <Fact>
        Public Sub System_Designs_palette_hosts_finalized_as_at_Exit_leave_their_controls_alone()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim designStep = form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    For i = 1 To 3
                        Assert.True(form.ShowView(designStep))
                        Call New UpdateRadiantCalculationsCommand().Execute()
                        Assert.True(form.ShowView(form.Views.OfType(Of CircuitStep)().First()))
                    Next
                    Assert.True(form.ShowView(designStep))
                    Dim hosts = AllControls(form).OfType(Of ToolStrip)().SelectMany(Function(s) s.Items.OfType(Of ToolStripControlHost)()).Where(Function(h) TypeOf h.Control Is WaterTempNodeControl).ToList()
                    Assert.NotEmpty(hosts)
                    For Each h In hosts
                        GetType(Object).GetMethod("Finalize", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(h, Nothing)
                    Next
                    Assert.False(hosts.Any(Function(h) h.Control.IsDisposed), "a host's finalizer disposed its node control")
                End Sub)
        End Sub

    End Class

End Namespace
