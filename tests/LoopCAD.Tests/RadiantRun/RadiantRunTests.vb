Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace RadiantRun

    ''' <summary>The radiant design of a drawn project, run as the program runs it.</summary>
    <Collection("Workspace")>
    Public Class RadiantRunTests

        ''' <summary>
        ''' File > New, Room 1 drawn in Draw Floorplan (0..240 by 0..120) and Room 2 beside it
        ''' (240..480); in Circuits the palette's Manifold placed on their shared wall and a Circuit
        ''' Entry in each room beside it (each lays out its room's circuit), and, unless connect is
        ''' False, the manifold editor's Auto Connect joining them to the manifold.
        ''' </summary>
        Friend Shared Sub WithTwoRoomDesign(check As Action(Of LoopCADDesktop, CADDocument), Optional connect As Boolean = True)
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        Dim input As IViewInputHandler = floorplanStep.CADTool.InputHandler
                        host.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).Single(Function(b) b.Text = "Draw Room").PerformClick()
                        For Each corner In {New PointF(240, 0), New PointF(480, 0), New PointF(480, 120), New PointF(240, 120), New PointF(240, 0)}
                            input.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
                        Next
                        Dim doc = App.AW.CurrentDocument
                        Dim fp = doc.CurrentFloorplan
                        Assert.Equal(2, fp.Rooms.Count)
                        Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                        Assert.True(form.ShowView(circuitStep))
                        Dim palette As IToolPalette = circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single()
                        input = circuitStep.CADTool.InputHandler
                        For Each tool In {New With {.Name = "Manifold", .X = 240}, New With {.Name = "Circuit Entry", .X = 200}, New With {.Name = "Circuit Entry", .X = 280}}
                            palette.Control.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().SelectMany(Function(p) p.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)()).Single(Function(b) b.Text = tool.Name).RaiseClick()
                            input.MouseMove(MouseButtons.None, 0, 0, tool.X - 1, 1)
                            input.MouseMove(MouseButtons.None, 0, 0, tool.X, 0)
                            input.MouseDown(MouseButtons.Left, 0, 0, tool.X, 0)
                            input.MouseUp(MouseButtons.Left, 0, 0, tool.X, 0)
                        Next
                        Dim manifold = fp.Manifolds.Single()
                        Assert.Equal(2, fp.Circuits.Count)
                        If connect Then
                            App.AW.MainForm.StartDrawingOperation(New ManifoldAutoConnectOperation(manifold))
                            input.MouseMove(MouseButtons.None, 0, 0, 240, 60)
                            input.MouseUp(MouseButtons.Left, 0, 0, 240, 60)
                            Assert.Equal(2, manifold.Circuits.Count)
                        End If
                        check(form, doc)
                    End Using
                End Sub)
        End Sub

        ''' <summary>Runs Update Calculations' full calculation as its command does, letting a failure through (the command's Catch hides it).</summary>
        Private Shared Sub UpdateCalculations()
            LoopCADAddOnBase.RadiantCalculations.FullCalculation()
        End Sub

        ''' <summary>
        ''' Update on a heating-only design (no cooling supply) works out each circuit's flow and
        ''' head loss and its supply's water temperature (the manifold's load is its circuits'), and
        ''' each radiant report saves a PDF that lists the circuits (the design rules' list is checked
        ''' where they find a fault).
        ''' </summary>
        <Fact>
        Public Sub Update_works_out_a_drawn_design_and_its_reports_save_as_PDF()
            WithTwoRoomDesign(Sub(form, doc)
                                  UpdateCalculations()
                                  Assert.All(doc.CurrentFloorplan.Circuits, Sub(c)
                                                                                Assert.True(c.FlowRate.RawValue > 0 AndAlso c.Headloss.RawValue > 0)
                                                                                Assert.True(c.Heating_SupplyTemperature > 80 * UnitTemperature.Fahernheit)
                                                                            End Sub)
                                  Assert.True(doc.CurrentFloorplan.Manifolds.Single().Heating_TotalLoad.RawValue > 0)
                                  For Each name In {"Heating System Summary", "Heating System Detail", "Water Supply Summary", "Current View Only"}
                                      Dim pdf = SavedPdf(name)
                                      Assert.True(If(name = "Current View Only", pdf.Contains("/Subtype /Image"), pdf.Contains(doc.CurrentFloorplan.Rooms(1).Name) AndAlso (name = "Heating System Summary" OrElse pdf.Contains("Manifold 1-2"))), name)
                                  Next
                              End Sub)
        End Sub

        ''' <summary>
        ''' The project calculation (run after each change) of a drawn room cooled by radiant floor at
        ''' 40 W/m², whose minimum supply of 72 °F plus the design ΔT of 5 °F passes the room's 75 °F:
        ''' the supply is held at 72 °F, where water warming by that ΔT takes no heat from the room,
        ''' so the floor's required output is zero, not NaN.
        ''' </summary>
        <Fact>
        Public Sub A_cooled_room_whose_minimum_supply_plus_delta_T_passes_the_room_needs_no_floor_output()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        DrawRoomInFloorplanStep(form, host)
                        Dim doc = App.AW.CurrentDocument
                        doc.RadiantDesignDefaults.IsCoolingEnabled = True
                        doc.RadiantDesignDefaults.MinCoolingSupplyWaterTemp = 72 * UnitTemperature.Fahernheit
                        Dim room = doc.CurrentFloorplan.Rooms.Single()
                        room.IsCooled = True
                        room.ManualUnitCoolingLoss = 40 * UnitPowerFlux.Watts_Per_m2
                        LoopCADAddOnBase.RadiantCalculations.CalculateProject()
                        Assert.Equal(72.0, room.FloorRadiantPanel.Cooling_RequiredWaterTemperature.ConvertTo(UnitTemperature.Fahernheit), 6)
                        Assert.Equal(0.0, room.FloorRadiantPanel.Cooling_RequiredUnitOutput.RawValue)
                    End Using
                End Sub)
        End Sub

        ''' <summary>The text of the PDF that the Print dialog's Save as PDF writes for the report of that name (laid out as its Preview lays it out).</summary>
        Friend Shared Function SavedPdf(name As String) As String
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".pdf")
            Try
                ReportOutput.ExportPdf(ReportOutput.Run(App.AW.PrintReports().EnabledReports().First(Function(r) r.Name = name)), file)
                Return IO.File.ReadAllText(file)
            Finally
                IO.File.Delete(file)
            End Try
        End Function

        ''' <summary>Update with a circuit entry's circuits joined to no manifold leaves them the tube of the level's default panel, which needs no replacing.</summary>
        <Fact>
        Public Sub Update_with_circuits_on_no_manifold_keeps_their_default_panels_tube()
            WithTwoRoomDesign(Sub(form, doc)
                                  UpdateCalculations()
                                  Assert.All(doc.CurrentFloorplan.Circuits, Sub(c) Assert.Equal(doc.CurrentFloorplan.DefaultRadiantPanel.TubeTypeID, c.TubeTypeID))
                                  Assert.DoesNotContain(App.AW.DesignErrors, Function(e) e.Description.Contains("tubing that is not supported"))
                              End Sub, connect:=False)
        End Sub

        ''' <summary>After Update with the circuits on no manifold, a room's Radiant Zones bar paints its chunk in the light blue of a room short of heat, and its text over it.</summary>
        <Fact>
        Public Sub Radiant_zones_bars_paint_their_colour_and_text()
            WithTwoRoomDesign(Sub(form, doc)
                                  UpdateCalculations()
                                  Dim zones = form.Views.OfType(Of ZoneGridView)().First()
                                  Assert.True(form.ShowView(zones))
                                  Dim bar As DevComponents.DotNetBar.Controls.ProgressBarX = zones.ZoneTree.Nodes(0).Nodes(0).Cells(3).HostedControl
                                  Using image As New Bitmap(bar.Width, bar.Height)
                                      bar.DrawToBitmap(image, New Rectangle(Point.Empty, bar.Size))
                                      Assert.Equal(Color.LightBlue.ToArgb(), image.GetPixel(3, 3).ToArgb())
                                      Assert.Contains(Enumerable.Range(2, bar.Width - 4), Function(x) image.GetPixel(x, bar.Height \ 2).GetBrightness() < 0.3)
                                  End Using
                              End Sub, connect:=False)
        End Sub

        ''' <summary>A design saved and opened again is not worked out until Update: Radiant Zones shows "?" and an empty bar for each room, not the bars' red placeholder.</summary>
        <Fact>
        Public Sub Radiant_zones_of_an_opened_design_show_question_marks_until_update()
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".htg")
            Try
                WithTwoRoomDesign(Sub(form, doc)
                                      UpdateCalculations()
                                      doc.Save(file)
                                      Assert.True(form.CloseDocument())
                                      Assert.True(form.OpenDocument(file))
                                      Dim zones = form.Views.OfType(Of ZoneGridView)().First()
                                      Assert.True(form.ShowView(zones))
                                      Dim rows = zones.ZoneTree.Nodes(0).Nodes.Cast(Of DevComponents.AdvTree.Node)()
                                      Assert.All(rows, Sub(n) Assert.Equal({"?", "?", "0"}, {n.Cells(1).Text, n.Cells(2).Text, CType(n.Cells(3).HostedControl, DevComponents.DotNetBar.Controls.ProgressBarX).Value.ToString()}))
                                  End Sub)
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

        ''' <summary>File > Export > Excel on the drawn design writes a workbook whose Rooms sheet lists both rooms.</summary>
        <Fact>
        Public Sub Export_to_Excel_writes_a_workbook_with_the_rooms()
            WithTwoRoomDesign(Sub(form, doc)
                                  WithExportedWorkbook(doc, Sub(workbook) Assert.Equal(2, workbook.Worksheet("Rooms").CellsUsed().Count(Function(c) c.GetString() = doc.CurrentFloorplan.Rooms.First().Name)))
                              End Sub)
        End Sub

        ''' <summary>File > Export > Excel of doc to a file, then check on the workbook read back.</summary>
        Friend Shared Sub WithExportedWorkbook(doc As CADDocument, check As Action(Of ClosedXML.Excel.XLWorkbook))
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".xlsx")
            Try
                Dim exporter As Exporters.IFileExporter = New ExcelExporterItem()
                exporter.Export(doc, file)
                Using workbook As New ClosedXML.Excel.XLWorkbook(file)
                    check(workbook)
                End Using
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

        ''' <summary>A snow melt area placed as Custom Size places it takes the project's snow melt panel, and Update works it out.</summary>
        <Fact>
        Public Sub A_custom_size_snow_melt_area_gets_its_panel_and_Update_works_it_out()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim input As IViewInputHandler = DrawRoomInFloorplanStep(form, host).CADTool.InputHandler
                        App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Polygon({New PointG(0, 0), New PointG(120, 0), New PointG(120, 120), New PointG(0, 120)}), PointG.Origin))
                        input.MouseMove(MouseButtons.None, 0, 0, 400, 0)
                        input.MouseDown(MouseButtons.Left, 0, 0, 400, 0)
                        input.MouseUp(MouseButtons.Left, 0, 0, 400, 0)
                        Dim area = App.AW.CurrentDocument.AllSnowMeltAreas.Single()
                        Assert.Equal(App.AW.CurrentDocument.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure.ID, area.SnowMeltPanel.PanelStructure.ID)
                        UpdateCalculations()
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' File > New made a snow melt project as the wizard makes one (its snow melt floorplan, no
        ''' snow melt location, so no outdoor design temperature), and the Snow Melt Areas step's
        ''' Rectangle clicked at the origin (a 120 by 120 area).
        ''' </summary>
        Friend Shared Sub WithSnowMeltArea(check As Action(Of LoopCADDesktop, CADDocument))
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim doc = App.AW.CurrentDocument
                    doc.RadiantDesignDefaults.IsSnowMeltProject = True
                    Call New NewProject.SnowMeltProjectInitializer().InitializeProject(doc)
                    Dim snowMeltStep = form.Views.OfType(Of SnowMeltStep)().Single()
                    Assert.True(form.ShowView(snowMeltStep))
                    DirectCast(snowMeltStep.ToolPalettes.OfType(Of SnowMeltTools)().Single(), IToolPalette).Control.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().SelectMany(Function(p) p.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)()).Single(Function(b) b.Text = "Rectangle").RaiseClick()
                    Dim input = snowMeltStep.CADTool.InputHandler
                    input.MouseMove(MouseButtons.None, 0, 0, 1, 1)
                    input.MouseMove(MouseButtons.None, 0, 0, 0, 0)
                    input.MouseDown(MouseButtons.Left, 0, 0, 0, 0)
                    input.MouseUp(MouseButtons.Left, 0, 0, 0, 0)
                    check(form, doc)
                End Sub)
        End Sub

        ''' <summary>
        ''' A snow melt project as the wizard makes one (its snow melt floorplan, no snow melt location,
        ''' so no outdoor design temperature): the Snow Melt Areas step's Rectangle places an area,
        ''' which the design follows, Update works it out, and the Snow Melt Design(Legacy) report
        ''' of the area without circuits saves a PDF naming it.
        ''' </summary>
        <Fact>
        Public Sub A_snow_melt_area_placed_in_a_snow_melt_project_is_worked_out()
            WithSnowMeltArea(
                Sub(form, doc)
                    Assert.Single(doc.AllSnowMeltAreas)
                    UpdateCalculations()
                    Assert.Contains(doc.AllSnowMeltAreas.Single().Name, SavedPdf("Snow Melt Design(Legacy)"))
                End Sub)
        End Sub

        ''' <summary>A click inside a placed snow melt area selects the area (its outline is drawn, as a room's).</summary>
        <Fact>
        Public Sub A_click_inside_a_snow_melt_area_selects_it()
            WithSnowMeltArea(
                Sub(form, doc)
                    Dim input = form.Views.OfType(Of SnowMeltStep)().Single().CADTool.InputHandler
                    input.MouseDown(MouseButtons.Left, 0, 0, 60, 60)
                    input.MouseUp(MouseButtons.Left, 0, 0, 60, 60)
                    Assert.Same(doc.AllSnowMeltAreas.Single(), Assert.Single(App.AW.SelectedEntities))
                End Sub)
        End Sub

        ''' <summary>
        ''' In a wizard-made snow melt project the Snow Melt Areas step's Rectangle places a 120 by
        ''' 120 area at the origin, the circuits step's Manifold and Circuit Entry on its lower edge
        ''' lay out the area's circuits, and once Auto Connect joins them to the manifold and Update
        ''' works the design out, the Snow Melt Design(Legacy) PDF names the area and a circuit.
        ''' </summary>
        <Fact>
        Public Sub A_circuit_entry_in_a_snow_melt_area_lays_out_circuits_that_the_legacy_report_lists()
            WithSnowMeltArea(
                Sub(form, doc)
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                    Assert.True(form.ShowView(circuitStep))
                    Dim input = circuitStep.CADTool.InputHandler
                    For Each tool In {New With {.Name = "Manifold", .X = 20}, New With {.Name = "Circuit Entry", .X = 60}}
                        DirectCast(circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single(), IToolPalette).Control.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().SelectMany(Function(p) p.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)()).Single(Function(b) b.Text = tool.Name).RaiseClick()
                        input.MouseMove(MouseButtons.None, 0, 0, tool.X - 1, 1)
                        input.MouseMove(MouseButtons.None, 0, 0, tool.X, 0)
                        input.MouseDown(MouseButtons.Left, 0, 0, tool.X, 0)
                        input.MouseUp(MouseButtons.Left, 0, 0, tool.X, 0)
                    Next
                    Dim circuits = doc.CurrentFloorplan.Circuits
                    Assert.NotEmpty(circuits)
                    Dim manifold = doc.CurrentFloorplan.Manifolds.Single()
                    App.AW.MainForm.StartDrawingOperation(New ManifoldAutoConnectOperation(manifold))
                    input.MouseMove(MouseButtons.None, 0, 0, 60, 60)
                    input.MouseUp(MouseButtons.Left, 0, 0, 60, 60)
                    Assert.Equal(circuits.Count, manifold.Circuits.Count)
                    UpdateCalculations()
                    Dim pdf = SavedPdf("Snow Melt Design(Legacy)")
                    Assert.Contains(doc.AllSnowMeltAreas.Single().Name, pdf)
                    Assert.Contains(circuits.First().Name, pdf)
                End Sub)
        End Sub

        ''' <summary>
        ''' Circuit Settings from the editor of a segment of a snow melt area's circuit shows the
        ''' area's settings, and OK lays the area's circuits out again as one undo step.
        ''' </summary>
        <Fact>
        Public Sub Circuit_settings_from_a_snow_melt_circuits_segment_lay_out_the_area_again()
            WithSnowMeltArea(
                Sub(form, doc)
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                    Assert.True(form.ShowView(circuitStep))
                    Dim input = circuitStep.CADTool.InputHandler
                    DirectCast(circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single(), IToolPalette).Control.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().SelectMany(Function(p) p.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)()).Single(Function(b) b.Text = "Circuit Entry").RaiseClick()
                    input.MouseMove(MouseButtons.None, 0, 0, 59, 1)
                    input.MouseMove(MouseButtons.None, 0, 0, 60, 0)
                    input.MouseDown(MouseButtons.Left, 0, 0, 60, 0)
                    input.MouseUp(MouseButtons.Left, 0, 0, 60, 0)
                    Dim circuit = doc.CurrentFloorplan.Circuits.Cast(Of Circuit)().First()
                    Dim editor As New CircuitVectorEditor(New CircuitVector(circuit.Polyline.SequentialVectorization.Item(0), circuit), doc.AllSnowMeltAreas.Single())
                    WhenShown(Of CircuitLayoutSettingsDialog)(AddressOf editor.ShowCircuitSettings, Sub(dialog) dialog.DialogResult = DialogResult.OK)
                    Assert.Equal("Edit Circuits", doc.UndoManager.UndoName)
                End Sub)
        End Sub

        ''' <summary>A new project's default supply/return tube family and its default manifolds are ones the generic data has, so validation keeps them.</summary>
        <Fact>
        Public Sub A_new_projects_supply_return_and_manifold_defaults_pass_validation()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    App.AW.DetailedValidateDocument()
                    Assert.DoesNotContain(App.AW.DesignErrors, Function(e) e.Description.Contains("supply/return settings are no longer supported"))
                    Assert.DoesNotContain(App.AW.DesignErrors, Function(e) e.Description.Contains("manifold settings are no longer supported"))
                End Sub)
        End Sub

        ''' <summary>A room drawn gets its load at once (no Building Data edit needed).</summary>
        <Fact>
        Public Sub A_drawn_room_gets_its_load_at_once()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        DrawRoomInFloorplanStep(form, host)
                        Assert.True(App.AW.CurrentDocument.CurrentFloorplan.Rooms.Single().HeatLoss.RawValue > 0)
                    End Using
                End Sub)
        End Sub

        ''' <summary>A design setting changed in Project Settings (the heating room temperature) gives the drawn room its new load once the step is left.</summary>
        <Fact>
        Public Sub A_changed_setting_recalculates_the_loads()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        Dim room = App.AW.CurrentDocument.CurrentFloorplan.Rooms.Single()
                        Dim before = room.HeatLoss.RawValue
                        Dim settingsStep = form.Views.OfType(Of SettingsStep)().Single()
                        Assert.True(form.ShowView(settingsStep))
                        Dim all = AllControls(settingsStep.Control).ToList()
                        Dim box = all.OfType(Of Belderio.UI.MeasureInputTextBox)().First(Function(b) b.Name = "TextBoxRoomTempAboveGradeHeating")
                        box.Controls.OfType(Of TextBox)().First().Text = "75"
                        Assert.True(box.CommitEntry())
                        Assert.True(form.ShowView(floorplanStep))
                        Assert.True(room.HeatLoss.RawValue > before, before & " -> " & room.HeatLoss.RawValue)
                    End Using
                End Sub)
        End Sub

        ''' <summary>While the project's DisableAutoCalcs is set (once the settings step is left), a room drawn is not calculated by itself.</summary>
        <Fact>
        Public Sub A_drawn_room_waits_for_Update_while_auto_calculations_are_off()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Assert.True(form.ShowView(form.Views.OfType(Of FloorplanStep)().Single()))
                        App.AW.CurrentDocument.DesignSettings.DisableAutoCalcs = True
                        DrawRoomInFloorplanStep(form, host)
                        Assert.Equal(0, App.AW.CurrentDocument.CurrentFloorplan.Rooms.Single().HeatLoss.RawValue)
                    End Using
                End Sub)
        End Sub

        ''' <summary>The supply the design makes is named, and its popup's temperature slider opens on it.</summary>
        <Fact>
        Public Sub The_designs_water_temperature_is_named_and_its_slider_opens()
            WithTwoRoomDesign(Sub(form, doc)
                                  UpdateCalculations()
                                  Dim supply = doc.RadiantHeatingSystem.WaterTempSupplies.Single()
                                  Assert.Equal("Water Temp 1", supply.Name)
                                  Dim item = DirectCast(New WaterTempSliderControl(supply).Control, DevComponents.DotNetBar.ControlContainerItem)
                                  Assert.Contains(item.Control.Controls.OfType(Of Label)(), Function(l) l.Text.EndsWith(LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Unit.Symbol))
                              End Sub)
        End Sub

        ''' <summary>The Multiple Tube Spacings dialog's lengths follow its areas and spacings.</summary>
        <Fact>
        Public Sub The_multiple_spacing_dialog_shows_lengths_for_its_areas_and_spacings()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using dialog As New MultiTubeSpacingDialog(100 * UnitArea.Feet2, 12 * UnitLength.Inches, Nothing, Nothing)
                        dialog.Show()
                        dialog.MultiSpacing.Area1 = 60 * UnitArea.Feet2
                        dialog.MultiSpacing.Spacing2 = 6 * UnitLength.Inches
                        Dim all = AllControls(dialog).ToList()
                        Dim texts = all.OfType(Of Belderio.UI.MeasureLabel)().Select(Function(l) l.Text).ToList()
                        Assert.True(texts.Contains("60 ft") AndAlso texts.Contains("80 ft"), String.Join(" | ", texts))
                    End Using
                End Sub)
        End Sub

        ''' <summary>After Update, the Supplemental Heating view writes its supplemental heat at the label of each radiant-heated room.</summary>
        <Fact>
        Public Sub The_supplemental_heating_view_labels_each_radiant_heated_room()
            WithTwoRoomDesign(Sub(form, doc)
                                  UpdateCalculations()
                                  Dim list As New Belderio.CAD.Rendering.EntityList2D
                                  Call New SupplementalHeatView().AfterRenderDrawing(doc.CurrentFloorplan, list)
                                  Assert.Equal(2, list.OfType(Of Belderio.CAD.Rendering.Entities2D.CADText)().Count())
                              End Sub)
        End Sub

        ''' <summary>With radiant cooling on and a cooled room's minimum surface temperature set, the Cooling Surface Temperature view labels the room with its name, cooling unit load and supplemental cooling.</summary>
        <Fact>
        Public Sub The_cooling_surface_temperature_view_labels_a_radiant_cooled_room_with_its_load()
            WithTwoRoomDesign(Sub(form, doc)
                                  doc.RadiantDesignDefaults.IsCoolingEnabled = True
                                  Dim room = doc.CurrentFloorplan.Rooms(0)
                                  room.IsCooled = True
                                  room.FloorRadiantPanel.Cooling_MinSurfaceTemp = 66 * UnitTemperature.Fahernheit
                                  room.Cooling_Supplemental = 500 * UnitPower.Btu_per_Hour
                                  Call New CoolingSurfaceTemperatureView().BeforeRenderEntity(room, New Belderio.CAD.Rendering.EntityList2D)
                                  Assert.StartsWith(room.Name & vbCrLf & "Unit Load: ", room.Label.Text)
                                  Assert.Contains(vbCrLf & "Supplemental: ", room.Label.Text)
                              End Sub)
        End Sub

        ''' <summary>With the circuits on no manifold, the drawing title block's circuit summary warns of them rather than saying there are none.</summary>
        <Fact>
        Public Sub The_title_block_warns_of_circuits_on_no_manifold()
            WithTwoRoomDesign(Sub(form, doc)
                                  Dim report As New rptFloorplanLoopSummary(doc.CurrentFloorplan)
                                  report.Run()
                                  Assert.Equal("Warning: Some circuits not connected to a manifold!", report.fldTotal.Text)
                              End Sub, connect:=False)
        End Sub

    End Class

End Namespace
