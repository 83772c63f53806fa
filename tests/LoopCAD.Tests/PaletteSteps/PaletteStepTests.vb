Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace PaletteSteps

    ''' <summary>The steps' palettes as the main window shows them.</summary>
    <Collection("Workspace")>
    Public Class PaletteStepTests

        ''' <summary>
        ''' Two rooms on a manifold, System Design shown in the window shown: its palette lists the
        ''' analysis views, Manifolds/Circuit Tree View and Update Calculations (which works the design
        ''' out); a view clicked becomes the one active view. Draw Floorplan's palette is disabled once left.
        ''' </summary>
        <Fact>
        Public Sub System_Designs_palette_is_enabled_with_its_views_and_update()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    Dim designStep = form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))
                    Assert.True(form.ShowView(designStep))
                    Dim palette As IToolPalette = designStep.ToolPalettes.OfType(Of RadiantDesignToolPalette)().Single()
                    Dim items = palette.Control.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().Single().Items.OfType(Of DevComponents.DotNetBar.ButtonItem)().ToList()
                    Dim view = items.First(Function(b) b.Text.Trim() = "Supplemental Heating")
                    view.RaiseClick()
                    Assert.Same(view.Tag, designStep.ActiveRenderingViews.Cast(Of Object)().Single())
                    doc.RadiantHeatingSystem.IsRadiantDesignValid = False
                    items.Single(Function(b) b.Text.Trim() = "Update Calculations").RaiseClick()
                    Assert.True(doc.RadiantHeatingSystem.IsRadiantDesignValid)
                    Assert.Contains(items, Function(b) b.Text.Trim() = "Manifolds/Circuit Tree View")
                    ' Draw Floorplan's palette, left for Circuits, was disabled.
                    Assert.False(form.Views.OfType(Of FloorplanStep)().First().ToolPalettes.OfType(Of FloorplanTools)().Single().Control.Enabled)
                End Sub)
        End Sub

        ''' <summary>
        ''' The Circuits step left for Draw Floorplan and shown again, in the window shown: the
        ''' Freehand spacing box shows, with the drawing's spacing, and takes one picked.
        ''' </summary>
        <Fact>
        Public Sub The_freehand_spacing_box_shows_after_leaving_circuits_and_coming_back()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
                    Dim combo = circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single().SpacingComboBox.ComboBoxEx
                    Assert.True(form.ShowView(circuitStep))
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    ' Left with the keyboard in the box, as a click into it leaves it.
                    System.Windows.Forms.Application.DoEvents()
                    Assert.True(combo.Focus())
                    Assert.True(form.ShowView(form.Views.OfType(Of FloorplanStep)().First()))
                    System.Windows.Forms.Application.DoEvents()
                    Assert.True(form.ShowView(circuitStep))
                    System.Windows.Forms.Application.DoEvents()
                    ' Its window is mapped on the screen (a visible control may be left unmapped under Mono).
                    Dim hwndType = GetType(Control).Assembly.GetType("System.Windows.Forms.Hwnd")
                    Dim hwnd = hwndType.GetMethod("ObjectFromHandle").Invoke(Nothing, {combo.Handle})
                    Assert.True(CBool(hwndType.GetProperty("Mapped").GetValue(hwnd)), "the spacing box is not shown")
                    Assert.Equal("12", combo.Text)
                    ' Picked from its list, as a click does.
                    combo.SelectedIndex = combo.FindStringExact("9")
                    GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
                    Assert.Equal(9, App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing.ConvertTo(UnitLength.Inches), 3)
                End Sub)
        End Sub

    End Class

End Namespace
