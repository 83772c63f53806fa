' Checks that values set on the Project Settings step, or changed while it is shown, are in the
' current project's design settings once another step is shown. Each test starts the program on a
' NoSaveDesktop, makes a new document and then drives the step's controls. The Click helper raises
' a control's click and keeps a timer closing any modal form, so a warning shown by the click
' cannot stall the test. Showing the "Draw Floorplan" view is how a test leaves the step, and the
' document is read only after that.
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports Belderio.Units

Imports LoopCAD.Tests.LoopCAD

Namespace ProjectSettingsKept

    ''' <summary>What is set on Project Settings, and what is set while it shows, is the project's after the step is left.</summary>
    <Collection("Workspace")>
    Public Class ProjectSettingsKeptTests

        ' The program starts without a project: a test before may leave one of its own (without a location) in the workspace.
        Public Sub New()
            ApplicationWorkspaceClass.Instance().CurrentDocument = Nothing
        End Sub

        ' Clicks c as the user does, answering each message it shows (a method change warns first).
        Private Shared Sub Click(c As Control)
            ' A Windows Forms timer ticks on the UI message loop, so it still fires while a
            ' message box's modal loop runs inside the click; the Using disposes it, ending the
            ' ticks, once the click returns.
            Using closer As New Timer With {.Interval = 100}
                ' ToList takes a snapshot first, because closing a form removes it from OpenForms
                ' while that collection would still be enumerated.
                AddHandler closer.Tick, Sub() System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
                closer.Start()
                ' OnClick is protected, so it is fetched by reflection on Control; Invoke
                ' dispatches virtually, so a RadioButton's own OnClick runs and checks it, as a
                ' mouse click would.
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
            End Using
        End Sub

        ''' <summary>
        ''' The older Manual J source is converted, then Manual Heatloss is picked and 25 is
        ''' committed as the above-grade unit load; both must survive leaving the step.
        ''' </summary>
        <Fact>
        Public Sub A_conversion_run_and_a_unit_load_typed_on_Project_Settings_are_the_projects_after_the_step_is_left()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    form.Show()
                    ' A location of the older Manual J tables, as a project of before carries, is converted.
                    Dim older = aw.CurrentDocument.DesignSettings.DesignLocation.Clone()
                    older.Source = ConvertHeatLossMethod.ManualJ_LC2014Source
                    ' The changed clone is assigned back whole, so the change goes through the
                    ' DesignLocation setter rather than through the object the settings already
                    ' hold.
                    aw.CurrentDocument.DesignSettings.DesignLocation = older
                    Assert.True(form.ShowView(form.CurrentView))
                    Dim convert = New ConvertHeatLossMethodCommand
                    ' The conversion must be offered for a location carrying the older source
                    ' before it is run.
                    Assert.True(convert.CanExecute())
                    convert.Execute()
                    ' One lambda is reused, so both checks leave the step the same way.
                    Dim leave = Sub() Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                    leave()
                    Assert.Equal(Global.Belderio.HeatLoss.ManualJ.ClimateData2014.Source, aw.CurrentDocument.DesignSettings.DesignLocation.Source)
                    Assert.True(form.ShowViewByName("SETTINGS"))
                    Dim heating = DirectCast(form.CurrentView, SettingsStep).Tabs.OfType(Of DesignSettingsControl)().Single().HeatingSystemControl1
                    Click(heating.RadioButtonManualHeatloss)
                    Assert.True(aw.CurrentDocument.DesignSettings.IsManualHeatloss)
                    heating.UnitLoadAboveGradeInputBox.Text = "25"
                    ' Setting Text alone does not commit; CommitEntry must return True for the
                    ' typed value to be taken.
                    Assert.True(heating.UnitLoadAboveGradeInputBox.CommitEntry())
                    leave()
                    ' The load is read back in Btu/h·ft² and compared to three decimal places, so
                    ' 25 typed is 25 stored.
                    Assert.Equal(25, aw.CurrentDocument.DesignSettings.UnitLoadAboveGrade.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2), 3)
                End Sub)
        End Sub

        ''' <summary>
        ''' A calculation switch turned on while the step applies its tabs on leaving must not be
        ''' overwritten by the tabs' own values, and the committed 72 °F must be kept as well.
        ''' </summary>
        <Fact>
        Public Sub The_calculations_switched_off_by_a_slow_update_while_the_step_applies_its_tabs_stay_off()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    form.Show()
                    Dim conditions = DirectCast(form.CurrentView, SettingsStep).Tabs.OfType(Of DesignConditionsSettingsControl)().Single().DesignConditionsPage
                    conditions.TextBoxRoomTempAboveGradeHeating.Text = "72"
                    Assert.True(conditions.TextBoxRoomTempAboveGradeHeating.CommitEntry())
                    ' The update after the step's first change takes long: the calculations are switched off, once.
                    Dim slow = True
                    ' The handler runs on every completed transaction, but slow is cleared after
                    ' the first, so only the first transaction completed after it is attached
                    ' turns the calculations off.
                    AddHandler aw.DocumentTransactionComplete, Sub(sender, e)
                                                                   If slow Then aw.CurrentDocument.DesignSettings.DisableAutoCalcs = True
                                                                   slow = False
                                                               End Sub
                    Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                    Assert.True(aw.CurrentDocument.DesignSettings.DisableAutoCalcs)
                    Assert.Equal(72, aw.CurrentDocument.DesignSettings.RoomTempAboveGrade.ConvertTo(UnitTemperature.Fahernheit), 3)
                End Sub)
        End Sub

        ''' <summary>
        ''' The tab's copy is changed as its wall box would change it, then Apply To All is clicked
        ''' on Radiant Settings; the wall must reach the project's construction defaults on leaving.
        ''' </summary>
        <Fact>
        Public Sub A_wall_chosen_on_Construction_then_Apply_To_All_clicked_on_Radiant_Settings_is_the_projects_after_the_step_is_left()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    Using host As New Form
                        DrawRoomInFloorplanStep(form, host)
                        form.Show()
                        Assert.True(form.ShowViewByName("SETTINGS"))
                        Dim settings = DirectCast(form.CurrentView, SettingsStep)
                        ' The wall box's pick writes the tab's copy.
                        Dim construction = AllControls(settings).OfType(Of MJConstructionSettingsControl)().Single()
                        ' The copy is a private field read by reflection; it is changed in place,
                        ' so the construction tab holds the new wall exactly as if it had been
                        ' picked.
                        Dim copy = DirectCast(GetType(MJConstructionSettingsControl).GetField("_BuildingConstructionSettingsCopy", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(construction), Belderio.CAD.Document.Building.ConstructionDefaults)
                        copy.Wall = New Belderio.HeatLoss.ManualJ.JWallConstruction With {.Name = "Wall R-21", .Rv = 21 * UnitRValue.R, .StructureType = Belderio.HeatLoss.StructureConstructionTypes.Wall}
                        ' The Click helper is used so any message the link shows is closed.
                        Click(settings.Tabs.OfType(Of RadiantSettingsControl)().Single().ResetSuspendedPanelsLink)
                        Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                        Assert.Equal("Wall R-21", aw.CurrentDocument.ConstructionDefaults.Wall.Name)
                    End Using
                End Sub)
        End Sub

        <Fact>
        Public Sub Picking_cooling_and_heating_on_Design_Settings_leaves_its_top_in_view()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    ' A fixed form size keeps the page's visible area the same on every run.
                    form.Size = New Size(1000, 600)
                    form.Show()
                    Dim design = DirectCast(form.CurrentView, SettingsStep).Tabs.OfType(Of DesignSettingsControl)().Single()
                    Dim cooling = design.HeatingSystemControl1.RadioButtonCoolingAndHeating
                    ' Clicked with the mouse, the button takes the focus first.
                    cooling.Focus()
                    Click(cooling)
                    Assert.True(cooling.Checked)
                    Dim page = design.Parent
                    Dim top = design.DesignSettings
                    ' Both rectangles are put in screen coordinates so that controls with
                    ' different parents compare; only the top-left corner of the settings' top
                    ' must lie inside the page.
                    Assert.True(page.RectangleToScreen(page.ClientRectangle).Contains(top.RectangleToScreen(top.ClientRectangle).Location), "Calculation Options scrolled out of view")
                End Sub)
        End Sub

    End Class

End Namespace
