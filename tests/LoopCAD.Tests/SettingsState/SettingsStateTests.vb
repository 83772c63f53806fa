' Drives the running program through NoSaveDesktop to check that project settings survive each
' path they take: the settings tabs' clone and restore copies, a project file saved and reopened,
' and a project template saved and applied. Other tests follow the Settings step as it commits tab
' values on leaving, shows Reset Existing Panels, applies radiant cooling and snow melt options
' with Undo, changes units and follows review links. Private handlers are reached by reflection,
' and modal windows are closed by a timer so the calls that open them can return. The xUnit
' Workspace collection keeps these tests from running in parallel with others in that collection.
Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD
Imports Belderio.LoopCAD.ProjectTemplates
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace SettingsState

    ''' <summary>Project settings kept through the settings tabs' copies, the project file and templates; the settings step's links and unit change.</summary>
    <Collection("Workspace")>
    Public Class SettingsStateTests

        ''' <summary>
        ''' Gives body a new empty folder under the temp path, named with a GUID so runs don't
        ''' collide. The folder and everything in it is deleted even when body throws.
        ''' </summary>
        Private Shared Sub WithFolder(body As Action(Of String))
            Dim folder = Path.Combine(Path.GetTempPath(), "SettingsState_" & Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(folder)
            Try
                body(folder)
            Finally
                Directory.Delete(folder, True)
            End Try
        End Sub

        ' Runs body, closing each modal window (a message, a results dialog) as soon as it shows.
        Private Shared Sub ClosingDialogs(body As Action)
            ' A Windows Forms timer ticks on the UI thread, so it fires only while body pumps
            ' messages, as a modal dialog's loop does. It checks every 100 ms.
            Using closer As New Timer With {.Interval = 100}
                AddHandler closer.Tick, Sub()
                                            ' The modal forms are copied with ToList first,
                                            ' because closing a form changes OpenForms while it is
                                            ' being enumerated.
                                            For Each box In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                                box.Close()
                                            Next
                                        End Sub
                closer.Start()
                body()
            End Using
        End Sub

        ''' <summary>
        ''' Each of three settings is changed on a clone and restored into the project. The values
        ''' are then checked on the live project, on the project reopened from a file and on a new
        ''' project given the saved template.
        ''' </summary>
        <Fact>
        Public Sub A_location_default_panel_and_wall_set_come_back_from_the_tabs_copies_the_project_file_and_a_template()
            WithFolder(
                Sub(folder)
                    WithStartedProgram(Of NoSaveDesktop)(
                        Sub(form, addOn)
                            Dim aw = ApplicationWorkspaceClass.Instance()
                            Assert.True(form.NewDocument())
                            Dim doc = aw.CurrentDocument
                            ' Set on copies and applied through their saved state, as the settings tabs do.
                            Dim design = doc.DesignSettings.Clone()
                            ' The Denver location is looked up by name among the locations of the
                            ' project's own heat loss method.
                            design.DesignLocation = LoopCADAddOnBase.SafeGetHeatlossMethod(design.HeatlossMethodID).DesignLocations.SafeFindEquivalentLocation(Nothing, "Denver")
                            doc.DesignSettings.RestoreState(design.SaveState())
                            Dim radiant = doc.RadiantDesignDefaults.Clone()
                            ' The panel chosen is the first one whose ID differs from the current
                            ' above grade default, so a kept value can be told from the default.
                            Dim staple = Belderio.Radiant.GenericMaterials.LoopCADData.Instance.PanelStructures.First(Function(p) p.ID <> radiant.DefaultPanelAboveGrade.PanelStructureID)
                            radiant.DefaultPanelAboveGrade.PanelStructure = staple.Clone()
                            ' Radiant defaults go back through Save and Load, not SaveState and
                            ' RestoreState as the other two do.
                            doc.RadiantDesignDefaults.Load(radiant.Save())
                            Dim constructions = doc.ConstructionDefaults.Clone()
                            constructions.Wall = New Belderio.HeatLoss.ManualJ.JWallConstruction With {.Name = "Wall R-21", .Rv = 21 * UnitRValue.R, .StructureType = StructureConstructionTypes.Wall}
                            doc.ConstructionDefaults.RestoreState(constructions.SaveState())
                            ' This is run against three documents: the one in memory, the reopened
                            ' file and a new project after the template.
                            Dim kept = Sub(d As CADDocument)
                                           Assert.Equal("Denver", d.DesignSettings.DesignLocation.Name)
                                           Assert.Equal(staple.ID, d.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructureID)
                                           Assert.Equal("Wall R-21", d.ConstructionDefaults.Wall.Name)
                                       End Sub
                            kept(doc)

                            Dim templateFolder = aw.Settings.DefaultProjectTemplateFolder
                            ' The template save writes into DefaultProjectTemplateFolder, so
                            ' pointing it at the temp folder lets the test find the template as
                            ' that folder's only .htgt file.
                            aw.Settings.DefaultProjectTemplateFolder = folder
                            Try
                                Using saveForm As New ProjectTemplateSaveForm(doc)
                                    ' PerformClick does nothing unless the button can be selected,
                                    ' which needs its form shown.
                                    saveForm.Show()
                                    saveForm.TextBoxName.Text = "Denver house"
                                    ' The save confirms itself in a window of its own.
                                    ClosingDialogs(Sub() saveForm.ButtonSave.PerformClick())
                                End Using
                            Finally
                                ' The folder is gone after the test: a settings save later in the run would keep it.
                                aw.Settings.DefaultProjectTemplateFolder = templateFolder
                            End Try
                            Dim file = Path.Combine(folder, "house.htg")
                            ' Saving and reopening through the form makes the later check read a
                            ' freshly loaded document.
                            doc.Save(file)
                            Assert.True(form.OpenDocument(file))
                            kept(aw.CurrentDocument)

                            Assert.True(form.NewDocument())
                            ' Single fails if the save wrote no template or more than one.
                            Dim template = New ProjectTemplatePersistanceHandler().RestoreProjectTemplate(Directory.GetFiles(folder, "*.htgt").Single())
                            ' Applying a template can show a window, which is closed so the call
                            ' returns.
                            ClosingDialogs(Sub() template.ApplyTemplateToProject(aw.CurrentDocument))
                            kept(aw.CurrentDocument)
                        End Sub)
                End Sub)
        End Sub

        ''' <summary>
        ''' Two tabs have changes. Design Conditions is out of step with the project, and the
        ''' radiant tab has a new fluid chosen in its combo. Leaving the step must apply both, and
        ''' the earlier tab's commit must not drop the radiant choice.
        ''' </summary>
        <Fact>
        Public Sub A_value_chosen_on_a_tab_is_applied_when_a_tab_before_it_commits_its_own_change()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    Dim settings = DirectCast(form.CurrentView, SettingsStep)
                    ' The project now differs from what the Design Conditions tab read, so leaving the step commits its change first.
                    aw.CurrentDocument.DesignSettings.IndoorHumidityPercent_Heating = 40
                    Dim combo = settings.Tabs.OfType(Of RadiantSettingsControl)().Single().FluidTypeComboBox
                    ' The glycol fluid is taken from the combo's own items, so it is one the tab
                    ' can apply.
                    Dim glycol = combo.Items.OfType(Of Belderio.Radiant.Fluid)().First(Function(f) f.GlycolPercentage > 0)
                    combo.SelectedItem = glycol
                    ' Showing another step leaves the Settings step, which is when its tabs write
                    ' into the project.
                    Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                    ' IsEqualTo compares the fluids instead of object identity.
                    Assert.True(glycol.IsEqualTo(aw.CurrentDocument.RadiantDesignDefaults.DefaultHeatingFluid))
                End Sub)
        End Sub

        ''' <summary>
        ''' A room is drawn before the radiant tab is opened, so the link starts hidden. Choosing a
        ''' different default panel makes the link appear, and clicking it gives both the default
        ''' and the room the chosen panel.
        ''' </summary>
        <Fact>
        Public Sub A_default_panel_chosen_unlike_the_drawn_rooms_panels_shows_Reset_Existing_Panels_which_gives_the_rooms_that_panel()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    Using host As New Form
                        DrawRoomInFloorplanStep(form, host)
                        Dim room = aw.CurrentDocument.AllRadiantAreas.OfType(Of Belderio.CAD.Document.DrawingEntities.Room)().Single()
                        form.Show()
                        ' The view name is the step ID, then | and the tab ID.
                        Assert.True(form.ShowViewByName("SETTINGS|RADIANT"))
                        Dim radiant = DirectCast(form.CurrentView, SettingsStep).Tabs.OfType(Of RadiantSettingsControl)().Single()
                        Assert.False(radiant.ResetSuspendedPanelsLink.Visible)
                        ' The panel dialog picks a panel the room does not have and is closed with OK.
                        Dim chosen As Belderio.Radiant.RadiantPanelStructure = Nothing
                        ' The panel dialog is modal, so the timer selects a panel and presses OK
                        ' from inside the dialog's loop. It stops at once so it acts only once.
                        Using picker As New Timer With {.Interval = 100}
                            AddHandler picker.Tick, Sub()
                                                        Dim dialog = System.Windows.Forms.Application.OpenForms.OfType(Of PanelConstructionDialog)().FirstOrDefault()
                                                        If dialog Is Nothing Then Return
                                                        picker.Stop()
                                                        Dim list = AllControls(dialog).OfType(Of ListBox)().Single()
                                                        ' This picks the first listed panel whose ID differs
                                                        ' from the room's, so there is a difference for the
                                                        ' link to report.
                                                        list.SelectedItem = list.Items.Cast(Of Belderio.Radiant.RadiantPanelStructure)().First(Function(p) p.ID <> room.RadiantPanel.PanelStructure.ID)
                                                        chosen = DirectCast(list.SelectedItem, Belderio.Radiant.RadiantPanelStructure)
                                                        AllControls(dialog).OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
                                                    End Sub
                            picker.Start()
                            ' The private click handler of the above grade panel control's button
                            ' is invoked by reflection to open the dialog. The call returns once
                            ' the timer has pressed OK.
                            GetType(DefaultPanelSettingsControl).GetMethod("DefaultPanelTextBox_ButtonCustomClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(radiant.AboveGradePanelSettingsControl, {Nothing, EventArgs.Empty})
                        End Using
                        Assert.True(radiant.ResetSuspendedPanelsLink.Visible)
                        ' OnClick is protected, so reflection raises the link's Click as a user's
                        ' click would.
                        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(radiant.ResetSuspendedPanelsLink, {EventArgs.Empty})
                        Assert.Equal(chosen.ID, aw.CurrentDocument.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructureID)
                        ' The room fetched before the reset is checked, so the new panel must show
                        ' on that same object.
                        Assert.Equal(chosen.ID, room.RadiantPanel.PanelStructure.ID)
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' The cooling tab reads the project, and then the project changes under it: a duct system
        ''' is added and auto calculations are switched off. Applying the tab must write its
        ''' humidity and leave both later changes in place.
        ''' </summary>
        <Fact>
        Public Sub Radiant_cooling_options_applied_keep_a_duct_system_added_and_the_calculations_switched_off_since_they_were_read()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    Dim doc = aw.CurrentDocument
                    doc.RadiantDesignDefaults.IsCoolingEnabled = True
                    Dim cooling = DirectCast(form.CurrentView, SettingsStep).Tabs.OfType(Of RadiantCoolingSettingsControl)().Single()
                    ' ReadProperties takes the tab's view of the project before the changes below.
                    cooling.ReadProperties()
                    ' The Forced Air Duct Loads tab writes its systems at once; a slow update switches the calculations off.
                    doc.DesignSettings.ManualJ.DuctSystems.Add(New MJDuctSystem With {.Name = "Main"})
                    doc.DesignSettings.DisableAutoCalcs = True
                    ' The properties view is a private property, so it is fetched by reflection to
                    ' set indoor humidity as a user would.
                    Dim view = GetType(PropertyControls.RadiantCoolingPropertiesControl).GetProperty("_propertiesView", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(cooling.RadiantCoolingProperties)
                    DirectCast(view, PropertyControls.RadiantCoolingPropertiesView).IndoorHumidity = 42
                    cooling.ApplyProperties()
                    Assert.Equal(42, aw.CurrentDocument.DesignSettings.IndoorHumidityPercent_Cooling)
                    Assert.Equal("Main", aw.CurrentDocument.DesignSettings.ManualJ.DuctSystems.Single().Name)
                    Assert.True(aw.CurrentDocument.DesignSettings.DisableAutoCalcs)
                End Sub)
        End Sub

        ''' <summary>
        ''' A project with the snow melt flag is saved and reopened. The program opens it on the
        ''' Settings step, and Next is enabled and moves off that step.
        ''' </summary>
        <Fact>
        Public Sub A_snow_melt_project_saved_and_opened_shows_its_steps_and_its_settings_step_can_be_left()
            WithFolder(
                Sub(folder)
                    WithStartedProgram(Of NoSaveDesktop)(
                        Sub(form, addOn)
                            Dim aw = ApplicationWorkspaceClass.Instance()
                            Assert.True(form.NewDocument())
                            aw.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject = True
                            Dim file = Path.Combine(folder, "drive.htg")
                            aw.CurrentDocument.Save(file)
                            ' OpenDocument replaces the current document, so the checks that
                            ' follow read the loaded project.
                            Assert.True(form.OpenDocument(file))
                            Assert.True(aw.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject)
                            Assert.IsType(Of SettingsStep)(form.CurrentView)
                            Assert.True(form.NextButton.Enabled)
                            form.NextButton.RaiseClick()
                            Assert.IsNotType(Of SettingsStep)(form.CurrentView)
                        End Sub)
                End Sub)
        End Sub

        ''' <summary>
        ''' Applying the snow melt tab must record an undoable change, so Undo brings back the fluid
        ''' the project had before.
        ''' </summary>
        <Fact>
        Public Sub A_snow_melt_fluid_applied_on_its_tab_is_put_back_by_Undo()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    aw.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject = True
                    Dim snowMelt = DirectCast(form.CurrentView, SettingsStep).Tabs.OfType(Of SnowMeltSettingsControl)().Single()
                    snowMelt.ReadProperties()
                    Dim before = aw.CurrentDocument.RadiantDesignDefaults.DefaultSnowMeltFluid
                    ' The fluid chosen is the first combo item not equal to the current default,
                    ' so the change can be seen.
                    Dim other = snowMelt.FluidTypeComboBox.Items.OfType(Of Belderio.Radiant.Fluid)().First(Function(f) Not f.IsEqualTo(before))
                    snowMelt.FluidTypeComboBox.SelectedItem = other
                    snowMelt.ApplyProperties()
                    Assert.True(other.IsEqualTo(aw.CurrentDocument.RadiantDesignDefaults.DefaultSnowMeltFluid))
                    Assert.True(form.Undo())
                    Assert.True(before.IsEqualTo(aw.CurrentDocument.RadiantDesignDefaults.DefaultSnowMeltFluid))
                End Sub)
        End Sub

        ''' <summary>
        ''' Units are changed through the tab's apply link. The project and the workspace's unit
        ''' system must follow, and Next must still move on to new steps afterwards.
        ''' </summary>
        <Fact>
        Public Sub Unit_Options_apply_shows_the_project_in_the_units_chosen_and_the_steps_keep_following_Next()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    Dim settings = DirectCast(form.CurrentView, SettingsStep)
                    Dim unitOptions = settings.Tabs.OfType(Of UnitOptionsControl)().Single()
                    ' This picks the first unit option other than the project's current one. The
                    ' SI assertion below requires that option to be SI.
                    Dim metric = unitOptions.DefaultUnitsCombo.Items.OfType(Of UnitOptions)().First(Function(u) u.ID <> aw.CurrentDocument.DesignUnits.ID)
                    unitOptions.DefaultUnitsCombo.SelectedItem = metric
                    ' The link's private handler is invoked with Nothing for sender and arguments,
                    ' and any window it shows is closed so the call returns.
                    ClosingDialogs(Sub() GetType(UnitOptionsControl).GetMethod("ApplyUnitsToProject_LinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(unitOptions, {Nothing, Nothing}))
                    form.NextButton.RaiseClick()
                    Assert.Equal(metric.ID, aw.CurrentDocument.DesignUnits.ID)
                    Assert.Equal(UnitSystem.SI, aw.UnitSettings.UnitSystem)
                    Dim shown = form.CurrentView
                    Assert.IsNotType(Of SettingsStep)(shown)
                    form.NextButton.RaiseClick()
                    ' NotSame shows the second Next moved to another view instead of staying put
                    ' after the unit change.
                    Assert.NotSame(shown, form.CurrentView)
                End Sub)
        End Sub

        <Fact>
        Public Sub Each_review_link_followed_as_the_Review_step_follows_it_shows_its_step_or_settings_tab()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    ' The Review step's private Navigating handler is given each link as a step:
                    ' URI, as a click on the review page would be.
                    Dim review = form.Views.OfType(Of ReviewStep)().Single()
                    Dim navigating = GetType(ReviewStep).GetMethod("WebBrowser1_Navigating", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    ' The links the review page holds (ReviewHTML's stepLink calls).
                    For Each link In {"SETTINGS|DESIGNCONDITIONS", "SETTINGS|INFILTRATION", "SETTINGS|CONSTRUCTIONSETTINGS", "SETTINGS|MJInternalLoads", "SETTINGS|MJDUCTLOADS", "SETTINGS|MJHOTWATERPIPES", "SETTINGS|DESIGNSETTINGS", "MJGLAZING"}
                        ' Review is shown again before each link, so each navigation starts from
                        ' the same step.
                        Assert.True(form.ShowView(review))
                        navigating.Invoke(review, {Nothing, New WebBrowserNavigatingEventArgs(New Uri("step:" & link), "")})
                        ' A link is a step ID, optionally followed by | and a tab ID. For
                        ' "SETTINGS|INFILTRATION" the view must be SETTINGS with the INFILTRATION
                        ' tab selected, while "MJGLAZING" only checks the step.
                        Dim parts = link.Split("|"c)
                        Assert.Equal(parts(0), form.CurrentView.ID)
                        If parts.Length > 1 Then
                            Dim tabs = DirectCast(form.CurrentView, SettingsStep).Controls.OfType(Of TabControl)().Single()
                            Assert.Equal(parts(1), DirectCast(tabs.SelectedTab.Tag, ISettingsTab).ID)
                        End If
                    Next
                    ' An unknown tab ID makes ShowViewByName return False.
                    Assert.False(form.ShowViewByName("SETTINGS|NOSUCHTAB"))
                End Sub)
        End Sub

        ''' <summary>
        ''' Two checks are made here. A template saved into a folder that does not exist fails with
        ''' the DirectoryNotFoundException as the inner exception. The residential radiant list
        ''' built from no templates still starts with a default button whose text begins with two
        ''' plain lines.
        ''' </summary>
        <Fact>
        Public Sub A_template_saved_to_a_missing_folder_fails_with_the_folder_error_inside_and_the_template_list_shows_plain_text()
            WithFolder(
                Sub(folder)
                    Dim template = New ProjectTemplateFactory().CreateProjectTemplate(New CADDocument, ProjectTemplateSettings.CurrentApplicationTemplateVersion)
                    ' The Templates subfolder is never created, so the save fails. ThrowsAny
                    ' accepts any outer exception type, and only the inner one is checked.
                    Dim err = Assert.ThrowsAny(Of Exception)(Sub() template.SaveToFile(Path.Combine(folder, "Templates", "t.r.htgt")))
                    Assert.IsType(Of DirectoryNotFoundException)(err.InnerException)
                End Sub)
            Using panel As New DevComponents.DotNetBar.ItemPanel With {.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical}
                panel.Items.AddRange(New PropertyControls.ProjectTemplateSelectionButtonListBuilder().CreateTemplateButtonList(New ProjectTypes.ProjectTypeResidentialRadiant, New List(Of ProjectTemplate), panel))
                ' The builder places a ToolStrip in the panel, and its first item is the default
                ' template button.
                Dim shown = panel.Controls.OfType(Of ToolStrip)().Single().Items(0).Text
                Assert.StartsWith("Default Template" & vbCrLf & "Proceed through wizard", shown)
            End Using
        End Sub

        ''' <summary>
        ''' A template's date is saved under one culture and read under another. A storage holding
        ''' the date as culture formatted text is also read back.
        ''' </summary>
        <Fact>
        Public Sub A_template_saved_under_one_date_format_keeps_its_date_under_another_as_do_templates_of_the_text_form()
            WithFolder(
                Sub(folder)
                    WithStartedProgram(Of NoSaveDesktop)(
                        Sub(form, addOn)
                            Assert.True(form.NewDocument())
                            Dim template = New ProjectTemplateFactory().CreateProjectTemplate(ApplicationWorkspaceClass.Instance().CurrentDocument, ProjectTemplateSettings.CurrentApplicationTemplateVersion)
                            ' The day is above 12, so it can't be read as a month, and any
                            ' month/day swap between cultures would change or break the date.
                            template.DateCreated = New Date(2026, 12, 15, 9, 31, 2)
                            Dim file = Path.Combine(folder, "t.r.htgt")
                            ' The thread's culture is saved here and restored in Finally, so later
                            ' code on this thread doesn't run under de-DE or en-US.
                            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                            Try
                                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                                template.SaveToFile(file)
                                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
                                Assert.Equal(template.DateCreated, New ProjectTemplatePersistanceHandler().RestoreProjectTemplate(file).DateCreated)
                                ' A template written with the date as text, in the culture of the machine reading it.
                                Dim older As New Belderio.Library.Storage
                                ' ToString uses the current culture, en-US at this point, which
                                ' matches the culture of the machine doing the reading.
                                older.WriteValue("DateCreated", template.DateCreated.ToString())
                                Assert.Equal(template.DateCreated, New ProjectTemplatePersistanceHandler().RestoreProjectTemplate(older).DateCreated)
                            Finally
                                Threading.Thread.CurrentThread.CurrentCulture = culture
                            End Try
                        End Sub)
                End Sub)
        End Sub

        ''' <summary>
        ''' Clicking ASHRAE Fundamentals while the other tabs hold what they read earlier must still
        ''' leave that method in the project once the step is left.
        ''' </summary>
        <Fact>
        Public Sub A_heat_loss_method_clicked_on_Design_Settings_is_the_projects_after_the_step_is_left()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    form.Show()
                    ' The checkbox is found by its text among the current view's controls, and its
                    ' Tag holds the method ID. The check that follows makes sure the click is a
                    ' real change.
                    Dim ashrae = AllControls(form.CurrentView.Control).OfType(Of DevComponents.DotNetBar.Controls.CheckBoxX)().Single(Function(c) c.Text = "ASHRAE Fundamentals")
                    Assert.NotEqual(CStr(ashrae.Tag), aw.CurrentDocument.DesignSettings.HeatlossMethodID)
                    ' The other tabs read the project before the click; leaving the step applies them.
                    GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ashrae, {EventArgs.Empty})
                    Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                    Assert.Equal(CStr(ashrae.Tag), aw.CurrentDocument.DesignSettings.HeatlossMethodID)
                End Sub)
        End Sub

    End Class

End Namespace
