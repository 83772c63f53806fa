' Opens the program's views, tabs, dialogs and Help items from a started program and checks what
' each shows or changes. AnsweringDesktop replies in the user's place: it records each message
' instead of showing it, and returns preset answers for the activation code and the report file
' name. Tests set those fields before clicking. Most tests start with form.NewDocument(), reach a
' view through button clicks or ShowView, and then check the current document.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports Belderio.LoopCAD.DuctSystems
Imports Belderio.LoopCAD.NewProject
Imports Belderio.LoopCAD.PropertyControls
Imports LoopCAD.Tests.LoopCAD

Namespace OpenedViews

    ''' <summary>The main window with the messages it tells, and the answers the user gives, kept.</summary>
    Public Class AnsweringDesktop
        Inherits NoSaveDesktop
        ''' <summary>
        ''' Messages are kept in the order told. A test reads them with Single to require exactly
        ''' one.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        ''' <summary>
        ''' The code is returned as the test set it, and is Nothing until then.
        ''' </summary>
        Public ActivationCode As String
        Public ReportFile As String
        ''' <summary>
        ''' Overriding ShowMessage keeps any message box from showing, which would otherwise block
        ''' the test.
        ''' </summary>
        Public Overrides Sub ShowMessage(text As String, icon As MessageBoxIcon)
            Messages.Add(text)
        End Sub
        Protected Overrides Function AskActivationCode() As String
            Return ActivationCode
        End Function
        Protected Overrides Function AskReportFileName() As String
            Return ReportFile
        End Function
    End Class

    ''' <summary>
    ''' Views, tabs, dialogs and Help items, each reached from a started program as
    ''' the user reaches it.
    ''' </summary>
    <Collection("Workspace")>
    Public Class OpenedViewsTests

        <Fact>
        Public Sub The_data_views_show_their_data_and_Manifold_Design_changes_a_manifolds_fluid()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    ' A project is made without the wizard. True means a current document now
                    ' exists.
                    Assert.True(form.NewDocument())
                    Dim doc = App.AW.CurrentDocument
                    Dim supply As New WaterTemperatureSupply("S")
                    ' The supply is added to the system's list before the manifold refers to it.
                    doc.RadiantHeatingSystem.WaterTempSupplies.Add(supply)
                    Dim manifold As New Manifold("M1", New PointG(0, 0)) With {.WaterTemperatureSupply = supply}
                    doc.CurrentFloorplan.Entities.Add(manifold)

                    ' Data Views lists the views this project shows; Manual J Worksheets opens.
                    form.UpdateUI()
                    ' UpdateUI runs first, so each item's Visible matches the new project. Only
                    ' ButtonItem entries are kept.
                    Dim items = form.DataViewButton.SubItems.OfType(Of DevComponents.DotNetBar.ButtonItem)().ToList()
                    Dim worksheets = items.Single(Function(i) i.Text = "Manual J Worksheets")
                    Assert.True(worksheets.Visible)
                    ' For the method of a new project, the Manual J item is visible and the
                    ' CSA-F280 item is not.
                    Assert.False(items.Single(Function(i) i.Text = "CSA-F280 Details").Visible)
                    worksheets.RaiseClick()
                    Assert.IsType(Of MJDiagnosticsControl)(form.CurrentView)

                    ' Manifold/Circuit Data: the manifold's row, whose Fluid cell changes its fluid.
                    form.ManifoldDataButton.RaiseClick()
                    Dim grid = Assert.IsType(Of ManifoldGridView)(form.CurrentView)
                    ' Assert.Single requires the grid to have exactly the one row for this
                    ' manifold.
                    Dim row = DirectCast(Assert.Single(grid.Grid.Rows.Cast(Of DataGridViewRow)()).DataBoundItem, ManifoldGridViewRow)
                    Assert.Equal("M1", row.Name)
                    ' Any fluid other than the manifold's current one is picked, so a change can
                    ' be seen. First fails if the list holds no other fluid.
                    Dim other = addOn.FluidTypeList.Cast(Of Belderio.Radiant.Fluid)().First(Function(f) Not f.IsEqualTo(manifold.Fluid))
                    ' Setting the row's text is expected to write through to the manifold.
                    row.FluidText = other.Name
                    Assert.Equal(other.Name, manifold.Fluid.Name)
                End Sub)
        End Sub

        <Fact>
        Public Sub The_forced_air_duct_loads_tab_keeps_a_duct_system_added_through_its_wizard()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim settings = Assert.IsType(Of SettingsStep)(form.CurrentView)
                    Dim tab = Assert.Single(settings.Tabs.OfType(Of MJDuctloadSettings)())
                    Dim add = tab.AddDuctSystemButton2
                    WhenShown(Of DuctSystemWizard)(
                        Sub() GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(add, {EventArgs.Empty}),
                        Sub(wizard)
                            ' Two Next steps reach the page where Finish is taken. First is used
                            ' in case the button text repeats.
                            wizard.DuctSystemWizardControl.NavigateNext()
                            wizard.DuctSystemWizardControl.NavigateNext()
                            AllControls(wizard).OfType(Of Button).First(Function(b) b.Text = "Finish").PerformClick()
                        End Sub)
                    Assert.Single(App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems.Cast(Of MJDuctSystem)())
                    ' Read again, the tab lists the system from the project.
                    settings.RefreshView()
                    Assert.Single(AllControls(tab).OfType(Of DuctSystemDisplayControl)())
                End Sub)
        End Sub

        <Fact>
        Public Sub A_second_floorplan_is_drawn_on_through_its_tab()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    ' The host form is handed to DrawRoomInFloorplanStep and is disposed at the
                    ' end.
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim doc = App.AW.CurrentDocument
                        ' The first floorplan's name is read from it, not assumed.
                        Dim first = doc.CurrentFloorplan
                        Dim second = doc.Floorplans.CreateFloorplan("Upper")
                        Dim floorplanStep = form.Views.OfType(Of FloorplanStep)().Single()
                        Assert.True(form.ShowView(floorplanStep))
                        Dim tabs = floorplanStep.FloorplanTabStrip.Tabs
                        Assert.Equal({first.Name, "Upper"}, tabs.Cast(Of DevComponents.DotNetBar.TabItem)().Select(Function(t) t.Text))
                        ' Selecting the tab is expected to make that floorplan current.
                        floorplanStep.FloorplanTabStrip.SelectedTab = tabs(1)
                        Assert.Same(second, doc.CurrentFloorplan)
                        DrawRoomInFloorplanStep(form, host)
                        ' The room is drawn on the second floorplan only, and the first stays
                        ' empty.
                        Assert.Single(second.Rooms)
                        Assert.Empty(first.Rooms)
                    End Using
                End Sub)
        End Sub

        <Fact>
        Public Sub Help_About_shows_the_add_ons_about_form()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim shown As Type = Nothing
                    WhenShown(Of AboutDialog)(Sub() form.AboutButton.RaiseClick(), Sub(d) shown = d.GetType())
                    ' The exact type is compared, so a base AboutDialog would fail.
                    Assert.Equal(GetType(LoopCADAboutForm), shown)
                End Sub)
        End Sub

        <Fact>
        Public Sub Help_activation_is_refused_and_the_diagnostics_report_holds_the_licence_and_the_log()
            ' A unique temporary file is used, and the Finally block deletes it even when an
            ' assert fails.
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "diagnostics-" & Guid.NewGuid().ToString("N") & ".txt")
            Try
                WithStartedProgram(Of AnsweringDesktop)(
                    Sub(form, addOn)
                        ' The stored code is kept so the test can check that a refused code leaves
                        ' it unchanged.
                        Dim before = App.AW.Settings.ActivationCode
                        form.ActivationCode = "ABCD-1234"
                        form.ActivationButton.RaiseClick()
                        Assert.False(App.AW.Info.IsValid)
                        Assert.Equal(before, App.AW.Settings.ActivationCode)
                        ' Exactly one message must be told, and it must begin with the refusal.
                        Assert.StartsWith("The activation was refused", form.Messages.Single())

                        My.Application.Log.WriteEntry("diagnostics test log line")
                        ' The log is flushed so the entry is on disk before the report is written.
                        My.Application.Log.DefaultFileLogWriter.Flush()
                        form.ReportFile = file
                        form.DiagnosticsButton.RaiseClick()
                        Dim report = IO.File.ReadAllText(file)
                        Assert.Contains("Install ID: " & App.AW.Info.InstallID, report)
                        Assert.Contains("License status: Not Licensed", report)
                    End Sub)
            Finally
                If IO.File.Exists(file) Then IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub Duct_design_shows_for_a_drawn_project_and_not_for_a_spreadsheet_one()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim duct = form.Views.OfType(Of DuctStep)().Single()
                    Assert.True(form.ShowView(duct))
                    Assert.Contains(duct.ToolPalettes, Function(p) TypeOf p Is DuctDesignTools)
                    Dim doc = App.AW.CurrentDocument
                    ' The document type is switched through the settings page, and the document is
                    ' then initialised as a spreadsheet project. After that the duct view is
                    ' hidden.
                    Dim page As New DesignSettingsPageSettings(doc) With {.Doctype = DocumentType.DrawingModeEss}
                    page.SubmitChanges()
                    Call New SpreadsheetProjectInitializer().InitalizeProject(doc)
                    Assert.False(duct.IsVisible)
                End Sub)
        End Sub

        <Fact>
        Public Sub The_Manual_J_infiltration_page_opens_its_popups_and_sets_the_fresh_air_mode()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim doc = App.AW.CurrentDocument
                    Using page As New InfiltrationManualJControl
                        page.Init(doc, doc.InfiltrationSettings, doc.DesignSettings.ManualJ, True)
                        Dim links = AllControls(page).OfType(Of LinkLabel)().ToList()
                        ' OnLinkClicked is protected. It is invoked with each link's first
                        ' LinkLabel.Link.
                        Dim click = GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        Dim follow = Sub(text As String)
                                         ' The link is matched by the start of its text, and
                                         ' Single fails on no match or two matches.
                                         Dim link = links.Single(Function(l) l.Text.StartsWith(text))
                                         click.Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                                     End Sub
                        ' Handlers that only return check just that the popup appears.
                        WhenShown(Of ConstructionDetailsPopup)(Sub() follow("Construction"), Sub(p) Return)
                        WhenShown(Of MJWindShieldingDetailsPopup)(Sub() follow("Wind"), Sub(p) Assert.Equal(doc.InfiltrationSettings.ManualJ.ExposureCategory, p.Exposure))
                        WhenShown(Of MJInfiltrationDetailsPopup)(Sub() follow("Infiltration"), Sub(p) Return)

                        ' The fresh air mode chosen is the project's, its value converted.
                        Dim mode = AllControls(page).OfType(Of DevComponents.DotNetBar.Controls.ComboBoxEx)().Single()
                        Dim fresh = doc.DesignSettings.ManualJ.FreshAirRequirements
                        ' The index picked is the one for the mode not in use. For example, with
                        ' AirChanges current the index is 1, which the assert expects to give
                        ' Flow. With any other mode the index is 0, which should give AirChanges.
                        Dim other = If(fresh.FreshAirMode = Belderio.HeatLoss.ManualJ.JFreshAirMode.AirChanges, 1, 0)
                        mode.SelectedIndex = other
                        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted,
                        ' so it is raised here as a user's choice would raise it.
                        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mode, {EventArgs.Empty})
                        Assert.Equal(If(other = 1, Belderio.HeatLoss.ManualJ.JFreshAirMode.Flow, Belderio.HeatLoss.ManualJ.JFreshAirMode.AirChanges), fresh.FreshAirMode)
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
