' Drives File > New through the new-project wizard in a started program and checks the project
' that comes out. FileNew runs the command and passes the wizard found in the shown dialog to a
' walk callback. WalkToFinish presses Next until the page titled Summary, then presses Finish, and
' returns the pages in the order seen. On each page it first checks that the inputs and buttons
' lie whole inside their parents. Tests use the walk's optional page callback to pick choices on
' the way. Afterwards they read the current document and the page titles to check the method, the
' floorplans, the snow-melt flag and which pages appeared.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD
Imports Belderio.LoopCAD.NewProject
Imports DevComponents.DotNetBar
Imports LoopCAD.Tests.LoopCAD

Namespace NewProjectWizard

    ''' <summary>File > New in the shown main window, through the new-project wizard as the user walks it.</summary>
    <Collection("Workspace")>
    Public Class NewProjectWizardTests

#Region "Walking the wizard"
        ''' <summary>
        ''' Runs File > New in form (shown) with the program started; once the wizard shows, walk
        ''' drives it. Returns File > New's answer.
        ''' </summary>
        Friend Shared Function FileNew(form As Desktop, walk As Action(Of Wizard)) As Boolean
            ' The first lambda sets this variable so that the value from form.NewDocument() can be
            ' read after WhenShown returns.
            Dim answer As Boolean
            ' The Wizard is taken from the dialog's direct controls. Single fails the test if
            ' there is none or more than one.
            WhenShown(Of NewProjectDialog)(Sub() answer = form.NewDocument(), Sub(dialog) walk(dialog.Controls.OfType(Of Wizard)().Single()))
            Return answer
        End Function

        ''' <summary>
        ''' Clicks Next until the summary, letting onPage (when given) work on each page first, then
        ''' Finish. Each page's inputs and the wizard's buttons must show whole in the wizard.
        ''' Returns the pages seen.
        ''' </summary>
        Friend Shared Function WalkToFinish(wizard As Wizard, Optional onPage As Action(Of WizardPage) = Nothing) As List(Of WizardPage)
            Dim seen As New List(Of WizardPage)
            ' Each page is recorded before anything acts on it, so the returned list ends with the
            ' Summary page itself.
            Do
                Dim page = wizard.SelectedPage
                seen.Add(page)
                ' This guards against a page cycle: once 20 pages are recorded the test fails
                ' instead of looping forever. The default Manual J flow has eleven pages.
                Assert.True(seen.Count < 20, "the wizard does not end")
                ' Only visible text boxes, combo boxes, up-downs and buttons are checked. Labels
                ' and panels are skipped, and so are inputs that a page hides.
                For Each field In AllControls(page).Where(Function(c) c.Visible AndAlso (TypeOf c Is TextBoxBase OrElse TypeOf c Is ComboBox OrElse TypeOf c Is UpDownBase OrElse TypeOf c Is ButtonBase))
                    AssertShownWhole(field, wizard)
                Next
                ' onPage runs after the layout check and before Next. It can therefore change
                ' inputs or the document that later pages read. On Summary it runs before Finish.
                If onPage IsNot Nothing Then onPage(page)
                ' The title comes from the page captured before onPage ran. An onPage that clicks
                ' Back and then Next still ends the loop here.
                If page.PageTitle = "Summary" Then Exit Do
                ClickButton(wizard, "Next >")
            Loop
            ClickButton(wizard, "Finish")
            Return seen
        End Function

        Private Shared Sub ClickButton(wizard As Wizard, text As String)
            ' The button is matched by its exact text among all nested controls of the wizard, for
            ' example "< Back" or "Next >". Single fails if that text is missing or repeated.
            Dim button = AllControls(wizard).OfType(Of Button)().Single(Function(b) b.Text = text)
            ' A button that is cut off from view fails the test instead of being clicked.
            AssertShownWhole(button, wizard)
            button.PerformClick()
        End Sub

        ''' <summary>Clicks c as the mouse does.</summary>
        Friend Shared Sub Click(c As Control)
            ' OnClick is protected on Control, so reflection is used to call it. This raises Click
            ' on controls that have no PerformClick, such as the CheckBoxX choices.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
        End Sub

        Private Shared Function Find(Of T As Control)(page As Control, name As String) As T
            ' With searchAllChildren set to True, nested controls are searched by Name. Single
            ' fails on no match or a duplicate, and DirectCast throws if the control is of another
            ' type.
            Return DirectCast(page.Controls.Find(name, True).Single(), T)
        End Function

        ''' <summary>c lies whole inside each of its parents up to the wizard's window.</summary>
        Private Shared Sub AssertShownWhole(c As Control, wizard As Wizard)
            ' The comparison is done in screen coordinates, so the offsets of nested parents do
            ' not matter. Client rectangles leave out each parent's borders.
            Dim r = c.RectangleToScreen(c.ClientRectangle)
            Dim p = c.Parent
            ' The climb stops only when Parent is Nothing, so the form holding the wizard is
            ' checked as well.
            While p IsNot Nothing
                Dim area = p.RectangleToScreen(p.ClientRectangle)
                Assert.True(area.Contains(r), String.Format("{0} '{1}' ({2}) is cut off by {3} ({4}) on '{5}'", c.GetType().Name, c.Text, r, p.Name, area, wizard.SelectedPage.PageTitle))
                p = p.Parent
            End While
        End Sub

        Private Shared Function Titles(pages As IEnumerable(Of WizardPage)) As String()
            ' Titles keep the order seen, and duplicates are kept too.
            Return pages.Select(Function(p) p.PageTitle).ToArray()
        End Function

        ''' <summary>On the Heating &amp; Cooling page, clicks the load calculation method methodID.</summary>
        Friend Shared Function ChooseMethod(methodID As String) As Action(Of WizardPage)
            Return Sub(page)
                       ' The lambda returns on every other page, so it can be passed as onPage for
                       ' the whole walk.
                       If page.PageTitle <> "Heating && Cooling" Then Return
                       ' The method is found by its Tag rather than its text. Object.Equals also
                       ' copes with a Tag of Nothing, and Single fails if no box or two boxes
                       ' carry methodID.
                       Click(AllControls(page).OfType(Of Controls.CheckBoxX)().Single(Function(b) Object.Equals(b.Tag, methodID)))
                   End Sub
        End Function

        ''' <summary>A residential project made with the given method: it is the current one, with its method and floors.</summary>
        Private Shared Sub AssertResidentialProjectWith(methodID As String)
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    ' The form is shown first, so its controls have screen positions for the
                    ' whole-layout checks.
                    form.Show()
                    Dim pages As List(Of WizardPage) = Nothing
                    Assert.True(FileNew(form, Sub(w) pages = WalkToFinish(w, ChooseMethod(methodID))))
                    Dim doc = App.AW.CurrentDocument
                    Assert.Equal(methodID, doc.DesignSettings.HeatlossMethodID)
                    ' Both residential methods reached here get the infiltration page but not the
                    ' manual load page.
                    Assert.Contains("Infiltration && Ventilation", Titles(pages))
                    Assert.DoesNotContain("Manual Load Input", Titles(pages))
                    Assert.True(doc.Floorplans.Count > 0)
                    Assert.Same(doc.Floorplans(0), doc.CurrentFloorplan)
                End Sub)
        End Sub
#End Region

        <Fact>
        Public Sub A_residential_Manual_J_project_has_its_floors_and_no_snow_melt_or_commercial_page()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Dim pages As List(Of WizardPage) = Nothing
                    ' No onPage is given, so every default is left as it is and the method
                    ' expected is Manual J.
                    Assert.True(FileNew(form, Sub(w) pages = WalkToFinish(w)))
                    Dim doc = App.AW.CurrentDocument
                    Assert.Equal(Belderio.HeatLoss.ManualJ.ManualJHeatloss.MethodID, doc.DesignSettings.HeatlossMethodID)
                    Assert.False(doc.RadiantDesignDefaults.IsSnowMeltProject)
                    ' Comparing the exact sequence also checks the page order, and that no
                    ' snow-melt or commercial page slips in.
                    Assert.Equal({"Project Type", "Project Template Selection", "Project Information", "Design Settings", "Design Conditions", "Heating && Cooling",
                                  "Radiant Panels", "Construction Settings", "Infiltration && Ventilation", "Floorplans or Levels", "Summary"}, Titles(pages))
                    Assert.NotEmpty(doc.Floorplans)
                    ' Both the structure type and the name are checked, so a snow-melt floorplan
                    ' is caught either way.
                    Assert.DoesNotContain(doc.Floorplans.Cast(Of FloorplanDrawing)(), Function(f) f.StructureType = FloorplanStructureType.SnowMeltFloorplan OrElse f.Name = "Snow Melt")
                    Assert.Same(doc.Floorplans(0), doc.CurrentFloorplan)
                End Sub)
        End Sub

        <Fact>
        Public Sub A_commercial_project_comes_out_commercial_with_its_heating_page()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Dim pages As List(Of WizardPage) = Nothing
                    Dim commercialPageShown = False
                    Assert.True(FileNew(form, Sub(w)
                                                  ' The choice is clicked on the first page before
                                                  ' walking. WalkToFinish then starts from that same
                                                  ' page.
                                                  Click(Find(Of Controls.CheckBoxX)(w.SelectedPage, "RadioButtonCommercial"))
                                                  ' The commercial page is recognised by the
                                                  ' ManualUnitLoadsControl1 it holds, not by its
                                                  ' title. OrElse keeps the flag set once that page
                                                  ' has been seen.
                                                  pages = WalkToFinish(w, Sub(p) commercialPageShown = commercialPageShown OrElse p.Controls.Find("ManualUnitLoadsControl1", True).Any())
                                              End Sub))
                    Dim doc = App.AW.CurrentDocument
                    Assert.True(doc.DesignSettings.IsCommercialMode)
                    Assert.Equal(Belderio.HeatLoss.ManualHeatlossMethod.MethodID, doc.DesignSettings.HeatlossMethodID)
                    Assert.True(commercialPageShown)
                    Assert.DoesNotContain("Snow Melt Design", Titles(pages))
                    Assert.DoesNotContain("Manual Load Input", Titles(pages))
                    Assert.True(doc.Floorplans.Count > 0)
                End Sub)
        End Sub

        <Fact>
        Public Sub A_snow_melt_project_comes_out_snow_melt_and_File_New_works_again()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    ' The loop runs twice in one program. The second File > New starts while a
                    ' snow-melt project is current and must again give a single snow-melt
                    ' floorplan.
                    For Each time In {1, 2}
                        Dim pages As List(Of WizardPage) = Nothing
                        Assert.True(FileNew(form, Sub(w)
                                                      Click(Find(Of Controls.CheckBoxX)(w.SelectedPage, "RadioButtonSnowMelting"))
                                                      pages = WalkToFinish(w)
                                                  End Sub))
                        Dim doc = App.AW.CurrentDocument
                        Assert.True(doc.RadiantDesignDefaults.IsSnowMeltProject)
                        Assert.Contains("Snow Melt Design", Titles(pages))
                        Assert.DoesNotContain("Heating && Cooling", Titles(pages))
                        ' Single requires exactly one floorplan, and it must be of the snow-melt
                        ' type.
                        Assert.Equal(FloorplanStructureType.SnowMeltFloorplan, doc.Floorplans.Cast(Of FloorplanDrawing)().Single().StructureType)
                    Next
                End Sub)
        End Sub

        <Fact>
        Public Sub Radiant_Heating_chosen_after_Back_from_Snow_Melting_gives_a_heating_project()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Assert.True(FileNew(form, Sub(w)
                                                  Click(Find(Of Controls.CheckBoxX)(w.SelectedPage, "RadioButtonSnowMelting"))
                                                  ' Going Next and then Back returns to the first
                                                  ' page. Radiant Heating chosen there must undo the
                                                  ' snow-melt choice.
                                                  ClickButton(w, "Next >")
                                                  ClickButton(w, "< Back")
                                                  Click(Find(Of Controls.CheckBoxX)(w.SelectedPage, "RadioButtonRadiantHeating"))
                                                  WalkToFinish(w)
                                              End Sub))
                    Dim doc = App.AW.CurrentDocument
                    Assert.False(doc.RadiantDesignDefaults.IsSnowMeltProject)
                    Assert.DoesNotContain(doc.Floorplans.Cast(Of FloorplanDrawing)(), Function(f) f.StructureType = FloorplanStructureType.SnowMeltFloorplan)
                End Sub)
        End Sub

        <Fact>
        Public Sub An_ASHRAE_project_finishes()
            ' The ASHRAE and CSA-F280-12 tests share these residential checks. They differ only in
            ' the method clicked on Heating && Cooling.
            AssertResidentialProjectWith(Belderio.HeatLoss.CSA.ASHRAEHeatloss.MethodID)
        End Sub

        <Fact>
        Public Sub A_CSA_F280_12_project_finishes()
            AssertResidentialProjectWith(Belderio.HeatLoss.CSA2012.CSA2012Heatloss.MethodID)
        End Sub

        <Fact>
        Public Sub Back_from_the_summary_shows_the_page_before_it_and_Next_comes_back_to_the_summary()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Dim shown As New List(Of String)
                    Assert.True(FileNew(form, Sub(w)
                                                  ' This loop uses the same bound of 20 as
                                                  ' WalkToFinish, but it makes no layout checks.
                                                  For i = 1 To 20
                                                      If w.SelectedPage.PageTitle = "Summary" Then Exit For
                                                      ClickButton(w, "Next >")
                                                  Next
                                                  ClickButton(w, "< Back")
                                                  shown.Add(w.SelectedPage.PageTitle)
                                                  ClickButton(w, "Next >")
                                                  shown.Add(w.SelectedPage.PageTitle)
                                                  ClickButton(w, "Finish")
                                              End Sub))
                    ' In the default flow, Floorplans or Levels is the page just before Summary,
                    ' as the sequence in the Manual J test shows.
                    Assert.Equal({"Floorplans or Levels", "Summary"}, shown)
                End Sub)
        End Sub

        <Fact>
        Public Sub Finish_on_the_first_page_gives_the_kind_of_project_chosen_there()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Assert.True(FileNew(form, Sub(w)
                                                  Click(Find(Of Controls.CheckBoxX)(w.SelectedPage, "RadioButtonSnowMelting"))
                                                  ' Finish is pressed on the first page, so no later
                                                  ' page is ever visited.
                                                  ClickButton(w, "Finish")
                                              End Sub))
                    Dim doc = App.AW.CurrentDocument
                    Assert.True(doc.RadiantDesignDefaults.IsSnowMeltProject)
                    Assert.Equal(FloorplanStructureType.SnowMeltFloorplan, doc.Floorplans.Cast(Of FloorplanDrawing)().Single().StructureType)
                End Sub)
        End Sub

        <Fact>
        Public Sub A_snow_melt_summary_shown_again_after_Back_shows_one_unit_load()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Dim names As String() = Nothing
                    Assert.True(FileNew(form, Sub(w)
                                                  Click(Find(Of Controls.CheckBoxX)(w.SelectedPage, "RadioButtonSnowMelting"))
                                                  WalkToFinish(w, Sub(p)
                                                                      ' This acts only on Summary, and only once.
                                                                      If p.PageTitle <> "Summary" OrElse names IsNot Nothing Then Return
                                                                      ' Leaving the summary and entering it again rebuilds
                                                                      ' it before its labels are read.
                                                                      ClickButton(w, "< Back")
                                                                      ClickButton(w, "Next >")
                                                                      Dim load = Find(Of TableLayoutPanel)(w.SelectedPage, "TableLayoutPanelLoad")
                                                                      ' Column 0 of the load table holds the row labels.
                                                                      ' Their texts are collected in the table's control
                                                                      ' order.
                                                                      names = load.Controls.Cast(Of Control)().Where(Function(c) load.GetColumn(c) = 0).Select(Function(c) c.Text).ToArray()
                                                                  End Sub)
                                              End Sub))
                    ' After the second showing there is exactly one "Unit Load:" label, no label
                    ' with a doubled colon, and no repeated label.
                    Assert.Equal(1, names.Count(Function(n) n = "Unit Load:"))
                    Assert.DoesNotContain(names, Function(n) n.Contains("::"))
                    Assert.Equal(names.Distinct().Count(), names.Length)
                End Sub)
        End Sub

        <Fact>
        Public Sub A_residential_project_made_after_a_commercial_one_has_its_own_Design_Settings_wording()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    ' The text is read again on each call, because each new project leaves a new
                    ' Design Settings view current. DirectCast fails unless that view is a
                    ' SettingsStep.
                    Dim includeText = Function() DirectCast(form.CurrentView, SettingsStep).Tabs.OfType(Of DesignSettingsControl)().Single().DesignSettings.RadioButtonIncludeCalculations.Text
                    Assert.True(FileNew(form, Sub(w)
                                                  Click(Find(Of Controls.CheckBoxX)(w.SelectedPage, "RadioButtonCommercial"))
                                                  WalkToFinish(w)
                                              End Sub))
                    Assert.Equal("Include Hydronic System Calculations", includeText())
                    ' The second project is made in the same window right after the commercial
                    ' one, and it keeps the wizard's default choices.
                    Assert.True(FileNew(form, Sub(w) WalkToFinish(w)))
                    Assert.Equal("Include Load and System Calculations", includeText())
                End Sub)
        End Sub

        <Fact>
        Public Sub Cancel_opens_no_project()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    FileNew(form, Sub(w)
                                      ' Cancel is pressed after one Next, and the result of
                                      ' FileNew is not checked.
                                      ClickButton(w, "Next >")
                                      ClickButton(w, "Cancel")
                                  End Sub)
                    Assert.Null(App.AW.CurrentDocument)
                    ' The main menu stays the current view.
                    Assert.IsType(Of LoopCADMainMenu)(form.CurrentView)
                End Sub)
        End Sub

        ''' <summary>
        ''' A Manual J project on a slab whose configuration is 22A (no edge insulation, as a template
        ''' may give it) shows the slab type on Construction Settings but no slab insulation input.
        ''' </summary>
        <Fact>
        Public Sub A_Manual_J_22A_slab_shows_no_slab_insulation_input()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Dim seen = False
                    Assert.True(FileNew(form, Sub(w) WalkToFinish(w,
                        Sub(page)
                            If page.PageTitle = "Radiant Panels" Then
                                ' The current document already exists during the walk. A slab
                                ' floorplan and configuration 22A are set on it here, before
                                ' Construction Settings is reached.
                                App.AW.CurrentDocument.Floorplans.CreateFloorplan("Slab", FloorplanStructureType.Slab)
                                App.AW.CurrentDocument.ConstructionDefaults.JSlabInsulationConfig = "22A"
                            End If
                            If page.PageTitle <> "Construction Settings" Then Return
                            Assert.True(Find(Of Control)(page, "SlabTypeTextBox").Visible)
                            ' The control name is used exactly as it stands.
                            Assert.False(Find(Of Control)(page, "SLabInsualtionMeasureInputTextBox").Visible)
                            seen = True
                        End Sub)))
                    ' The flag proves that Construction Settings was reached, since the asserts
                    ' above run only there.
                    Assert.True(seen)
                End Sub)
        End Sub

    End Class

End Namespace
