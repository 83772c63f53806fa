' Starts the program with a NoSaveDesktop through WithStartedProgram and checks where its commands
' appear. It covers the Testing, Tools, Advanced and File menus, the circuit step's S/R Tools
' palette and a circuit segment's popup. Several tests also run a command and check its effect on
' the document or on the current view, and one drives the radiant heating calculator. Texts turns
' a menu site into its item texts for Contains checks. The workspace's PrototypeMode is shared
' state, so it is set before each start and always reset afterwards.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace CommandSites

    ''' <summary>The program's commands where the started program puts them.</summary>
    <Collection("Workspace")>
    Public Class CommandSiteTests

        ''' <summary>
        ''' Only the site's direct items are read; sub-items of those items are not included.
        ''' </summary>
        Private Shared Function Texts(site As MenuSite) As List(Of String)
            Return site.Items.Cast(Of DevComponents.DotNetBar.BaseItem)().Select(Function(i) i.Text).ToList()
        End Function

        <Fact>
        Public Sub The_Testing_menu_lists_the_test_commands_only_in_prototype_mode()
            ' PrototypeMode is set before each start because the test expects the Testing menu to
            ' reflect the mode in force when the program starts.
            Dim aw = ApplicationWorkspaceClass.Instance()
            Try
                aw.PrototypeMode = True
                WithStartedProgram(Of NoSaveDesktop)(
                    Sub(form, addOn)
                        Dim testing = Texts(form.MenuSites.TestingMenu)
                        Assert.Contains("Test Panel Temperatures", testing)
                        Assert.Contains("SR Fittings Output-Full", testing)
                        Assert.Contains("Float Diagnostics", testing)
                        Assert.Contains("Test Mat List Selections", testing)
                        ' Test commands only: no item text may contain "Edition".
                        Assert.DoesNotContain(testing, Function(t) t.Contains("Edition"))
                    End Sub)
                aw.PrototypeMode = False
                ' With prototype mode off, the Testing menu must hold no items at all.
                WithStartedProgram(Of NoSaveDesktop)(Sub(form, addOn) Assert.Empty(Texts(form.MenuSites.TestingMenu)))
            Finally
                ' Reset in Finally so that a failed assertion cannot leave prototype mode on for
                ' later tests in the Workspace collection.
                aw.PrototypeMode = False
            End Try
        End Sub

        <Fact>
        Public Sub The_circuit_steps_Advanced_menu_holds_the_circuit_and_manifold_tools_and_the_step_the_SR_palette()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    ' A new document is needed before any step can be shown.
                    Assert.True(form.NewDocument())
                    For Each stepType In {GetType(CircuitStep), GetType(EditCircuitAreasStep)}
                        ' The exact type is matched, so a step derived from the one sought is not
                        ' picked in its place.
                        Assert.True(form.ShowView(form.Views.First(Function(v) v.GetType() Is stepType)))
                        Dim advanced = Texts(form.MenuSites.AdvancedMenu)
                        Assert.Contains("Split Manifold", advanced)
                        Assert.Contains("Coil Schedule", advanced)
                        ' This entry is matched case-insensitively, so its capitalisation is not
                        ' fixed by the test.
                        Assert.Contains("Renumber Circuits", advanced, StringComparer.OrdinalIgnoreCase)
                        ' Edit Circuit Areas adds its base step's commands again; each shows once.
                        Assert.Equal(advanced.Distinct().Count(), advanced.Count)
                    Next
                    ' The circuit step shows the S/R Tools palette; its Add Valve starts the valve drop in the drawing.
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
                    ' The loop ended on Edit Circuit Areas, so the circuit step is shown again
                    ' before its palette is read.
                    Assert.True(form.ShowView(circuitStep))
                    Dim palette = circuitStep.ToolPalettes.OfType(Of SupplyReturnToolsPalette)().Single()
                    Dim container = palette.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().Single()
                    ' Flattens one level: each ItemContainer is replaced by its sub-items, and any
                    ' other item stays as itself. Items nested more deeply are not searched.
                    Dim items = container.Items.Cast(Of DevComponents.DotNetBar.BaseItem)().SelectMany(Function(i) If(TypeOf i Is DevComponents.DotNetBar.ItemContainer, CType(i, DevComponents.DotNetBar.ItemContainer).SubItems.Cast(Of DevComponents.DotNetBar.BaseItem)(), {i}))
                    ' RaiseClick runs the button's click handling just as a user's click would.
                    CType(items.Single(Function(i) i.Text = "Add Valve"), DevComponents.DotNetBar.ButtonItem).RaiseClick()
                    ' The operation is read from the DrawingForm that serves as the step's
                    ' control.
                    Assert.IsType(Of DropInlineValveOperation)(CType(circuitStep.Control, DrawingForm).CurrentOperation)
                End Sub)
        End Sub

        <Fact>
        Public Sub A_manifold_circuits_popup_reverses_its_flow()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Using host As New Form
                        DrawRoomInFloorplanStep(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        ' The manifold sits at (10, 10), the circuit's first point.
                        Dim m As New Manifold("M1", New PointG(10, 10))
                        fp.Entities.Add(m)
                        ' Three points make two segments, (10,10)–(100,10) and (100,10)–(100,50),
                        ' with the circuit attached to the manifold.
                        Dim c As New Circuit({New PointG(10, 10), New PointG(100, 10), New PointG(100, 50)}) With {.Manifold = m}
                        fp.Entities.Add(c)
                        ' The start point is captured before the reversal so the change can be
                        ' checked afterwards.
                        Dim first = c.Polyline.StartPoint
                        ' The popup is built for the circuit's first segment, as if that segment
                        ' had been clicked.
                        Dim popup = New CircuitVectorEditor(New Belderio.CAD.Document.CircuitVector(c.Polyline.SequentialVectorization.Item(0), c), Nothing).GetPopUpItems
                        ' Single requires exactly one Reverse Flow item in the popup.
                        Dim reverse = popup.OfType(Of CommandMenuItem)().Single(Function(i) i.Command.Text = "Reverse Flow")
                        Assert.IsType(Of CircuitReverseFlowCommand)(reverse.Command)
                        reverse.Command.Execute()
                        Assert.NotEqual(first, c.Polyline.StartPoint)
                    End Using
                End Sub)
        End Sub

        <Fact>
        Public Sub Convert_Radiant_To_Snow_Melt_updates_a_design_with_a_circuit_on_no_manifold()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Using host As New Form
                        DrawRoomInFloorplanStep(form, host)
                        ' This circuit is given no manifold, which is the case the conversion's
                        ' update must handle.
                        App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(New Circuit({New PointG(10, 10), New PointG(100, 10), New PointG(100, 50)}))
                        ' The committed conversion's update gives the loose circuit its supply temperature, Nothing (it threw).
                        Dim convert = New ConvertRadiantToSnowMeltCommand
                        ' The command is executed directly rather than through the menu.
                        convert.Execute()
                        Assert.True(App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject)
                        ' After conversion, the floorplan lists no rooms.
                        Assert.Empty(App.AW.CurrentDocument.CurrentFloorplan.Rooms)
                    End Using
                End Sub)
        End Sub

        <Fact>
        Public Sub Tools_Convert_Radiant_To_Snow_Melt_leaves_the_drawing_step_it_drops_for_the_projects_first_step()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Using host As New Form
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        Dim convert = form.MenuSites.ToolsMenu.Items.Cast(Of DevComponents.DotNetBar.BaseItem)().Single(Function(i) i.Text = "Convert Radiant To Snow Melt")
                        ' Clicks the Tools item exactly as a user would, so the step change after
                        ' conversion is exercised.
                        convert.RaiseClick()
                        ' A snow melt project lists no Draw Floorplan step: Project Settings shows (it stayed shown).
                        Assert.False(floorplanStep.IsVisible)
                        ' The drawing step is hidden and Project Settings becomes the current
                        ' view.
                        Assert.IsType(Of SettingsStep)(form.CurrentView)
                    End Using
                End Sub)
        End Sub

        <Fact>
        Public Sub The_radiant_heating_calculator_computes_from_values_typed_in_the_programs_units()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using calculator As New RadiantHeatingCalculationDialog
                        calculator.Init()
                        ' Property descriptors set values as text through the type converters,
                        ' just as typing into a property grid would.
                        Dim inputs = ComponentModel.TypeDescriptor.GetProperties(calculator.Inputs)
                        calculator.Calculate()
                        ' The load computed from the dialog's initial inputs serves as the
                        ' baseline.
                        Dim before = calculator.Outputs.HeatingLoad
                        ' "120" is typed without a unit; it reads back as "120 °F", so the value
                        ' is taken in the program's units.
                        inputs("HeatingSupplyTemp").SetValue(calculator.Inputs, "120")
                        inputs("Area").SetValue(calculator.Inputs, "500")
                        Assert.Equal("120 °F", inputs("HeatingSupplyTemp").GetValue(calculator.Inputs))
                        ' Likewise "500" is stored as 500 ft², checked to six digits.
                        Assert.Equal(500, calculator.Inputs.Area.ConvertTo(Belderio.Units.UnitArea.Feet2), 6)
                        calculator.Calculate()
                        Assert.NotEqual(before.Value, calculator.Outputs.HeatingLoad.Value)
                        ' The output load is formatted through its descriptor as text ending in
                        ' Btu/h.
                        Assert.EndsWith("Btu/h", CStr(ComponentModel.TypeDescriptor.GetProperties(calculator.Outputs)("HeatingLoad").GetValue(calculator.Outputs)))
                    End Using
                End Sub)
        End Sub

        <Fact>
        Public Sub The_Tools_File_and_Advanced_menus_hold_the_project_tools()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim tools = Texts(form.MenuSites.ToolsMenu)
                    ' Only presence is checked; the order of the Tools items is not.
                    For Each expected In {"Convert Project...", "Convert Radiant To Snow Melt", "Radiant Heating Calculator", "Document Defaults Report", "ASHRAE...", "CSA F280-12..."}
                        Assert.Contains(expected, tools)
                    Next
                    Dim advanced = Texts(form.MenuSites.AdvancedMenu)
                    For Each expected In {"Export Price List File", "Retrieve Newer Price List", "Export Components To Clipboard", "Import Panel Structures", "Export Panel Structures"}
                        Assert.Contains(expected, advanced)
                    Next
                    ' Save as Template stands in the File menu after Save As, before Export.
                    Dim file = form.MainMenuBar.Items.Cast(Of DevComponents.DotNetBar.ButtonItem)().First(Function(i) i.Name = "FileMenu").SubItems
                    ' This confirms the template item is in the File menu site; the position check
                    ' below uses the bar's list.
                    Dim saveAsTemplate = Texts(form.MenuSites.FileMenu).IndexOf("Save as Template...")
                    Assert.True(saveAsTemplate >= 0)
                    Dim fileTexts = file.ToArray().Select(Function(i) i.Text).ToList()
                    ' "&" marks the mnemonic letter of Save As. The template item must come right
                    ' after it, at Save As's index + 1.
                    Assert.Equal(fileTexts.IndexOf("S&ave As") + 1, fileTexts.IndexOf("Save as Template..."))
                End Sub)
        End Sub

    End Class

End Namespace
