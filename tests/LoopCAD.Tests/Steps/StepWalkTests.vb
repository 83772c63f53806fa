' Walks the program's step list and checks that each step can be shown without throwing. WalkSteps
' calls ShowView on each view in the form's order and collects failures as text instead of
' stopping at the first one. This lets the main test walk a new project in plain, quick design,
' snow melt and spreadsheet mode, then report every fault in one assertion. The other tests add
' test views to a bare Desktop to check two things: ShowView refusing to leave a settings step
' that does not validate, and ShowViewByName choosing among views that share an ID. The last test
' checks that the snow melt grid's unit load button follows the manual load setting.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD
Imports Belderio.LoopCAD.PropertyControls

Namespace Steps

    ''' <summary>
    ''' A new project of the program's own add-on, then each step of the step list shown in turn
    ''' as its button shows it: no step may throw, in drawing mode and in spreadsheet mode.
    ''' </summary>
    <Collection("Workspace")>
    Public Class StepWalkTests

        ' Shows every view of the step list in order; the steps that threw, each with its exception.
        Private Shared Function WalkSteps(ByVal form As Desktop, ByVal shown As List(Of String), Optional ByVal withSettings As Boolean = True) As List(Of String)
            ' Faults are gathered rather than asserted here, so one run lists every failing step
            ' together.
            Dim faults As New List(Of String)
            ' With withSettings False, SettingsStep views are filtered out and never shown in that
            ' walk.
            For Each view In form.Views.Where(Function(v) withSettings OrElse TypeOf v IsNot SettingsStep).ToList()
                Try
                    ' The view that was current before the switch is kept so that a refused switch
                    ' can say where it came from.
                    Dim left = form.CurrentView
                    If form.ShowView(view) Then
                        shown.Add(view.Title)
                    ElseIf view.IsVisible AndAlso view.IsEnabled Then
                        ' A refused switch counts as a fault only when the target is visible and
                        ' enabled; hidden or disabled steps are expected to be refused.
                        faults.Add(view.Title & " could not be reached from " & left.Title)
                    End If
                Catch ex As Exception
                    ' The message carries the view's runtime type and the full exception text so
                    ' the failing step can be found.
                    faults.Add(view.Title & " (" & view.GetType().Name & "): " & ex.ToString())
                End Try
            Next
            ' An empty list means the whole walk went through.
            Return faults
        End Function

        <Fact>
        Public Sub Every_step_of_a_new_project_opens_in_drawing_and_in_spreadsheet_mode()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Try
                        Assert.True(form.NewDocument())
                        Dim shown As New List(Of String)
                        ' The first walk covers the default new project with its settings step,
                        ' and its titles feed the Draw Floorplan check below.
                        Dim faults = WalkSteps(form, shown)

                        ' Quick design, then snow melt, bring their own steps (the settings step would
                        ' apply its own design choice).
                        Dim doc = aw.CurrentDocument
                        ' shownOther gathers titles from both special-mode walks and is never
                        ' asserted.
                        Dim shownOther As New List(Of String)
                        ' Each mode is switched on only for its own walk and reset afterwards, so
                        ' every walk sees one mode at a time.
                        doc.RadiantQuickDesign = True
                        faults.AddRange(WalkSteps(form, shownOther, False))
                        doc.RadiantQuickDesign = False
                        doc.RadiantDesignDefaults.IsSnowMeltProject = True
                        faults.AddRange(WalkSteps(form, shownOther))
                        doc.RadiantDesignDefaults.IsSnowMeltProject = False

                        ' The document type is changed through the settings page and committed
                        ' before the spreadsheet initializer runs, so the initializer sees the new
                        ' type.
                        Dim settings As New DesignSettingsPageSettings(doc) With {.Doctype = DocumentType.DrawingModeEss}
                        settings.SubmitChanges()
                        Call New Global.Belderio.LoopCAD.NewProject.SpreadsheetProjectInitializer().InitalizeProject(doc)
                        Dim shownSpreadsheet As New List(Of String)
                        faults.AddRange(WalkSteps(form, shownSpreadsheet))

                        ' Faults from all four walks, separated by blank lines, become the failure
                        ' message.
                        Assert.True(faults.Count = 0, String.Join(vbCrLf & vbCrLf, faults))
                        Assert.Contains("Draw Floorplan", shown)

                        ' A new project from a late step starts again after the start page.
                        Assert.True(form.NewDocument())
                        ' The walks end on a late step, yet NewDocument returns to SettingsStep.
                        Assert.IsType(Of SettingsStep)(form.CurrentView)
                    Finally
                        ' The steps' controls (and their timers) go with the window, as when the
                        ' program closes.
                        For Each view In form.Views.ToList()
                            ' This runs in Finally, so the controls are disposed even when an
                            ' assertion above fails.
                            If view.Control IsNot Nothing Then view.Control.Dispose()
                        Next
                    End Try
                End Sub)
        End Sub

        <Fact>
        Public Sub Only_the_settings_step_keeps_the_user_when_it_does_not_validate()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Using form As New Desktop
                Dim settings As New SettingsStep
                ' The settings step holds a tab that reports itself invalid.
                settings.AddSettingTab(New Global.LoopCAD.Tests.Application.ProbeTab With {.Name = "Bad", .Valid = False})
                Dim review As New Global.LoopCAD.Tests.Application.TestView("REVIEW") With {.Valid = False}
                Dim other As New Global.LoopCAD.Tests.Application.TestView("OTHER")
                form.AddView(review)
                form.AddView(settings)
                form.AddView(other)
                ' A current document is set for the switches and cleared in Finally so later tests
                ' in the collection do not inherit it.
                aw.CurrentDocument = New CADDocument
                Try
                    ' REVIEW is invalid too, yet leaving it for settings is allowed; only leaving
                    ' settings is refused.
                    Assert.True(form.ShowView(review))
                    Assert.True(form.ShowView(settings))
                    Assert.False(form.ShowView(other))
                    Assert.Same(settings, form.CurrentView)
                Finally
                    aw.CurrentDocument = Nothing
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub A_step_shown_by_name_is_the_one_of_that_name_the_project_shows()
            Using form As New Desktop
                ' Both views share one ID; the first one added is hidden.
                Dim drawn As New Global.LoopCAD.Tests.Application.TestView(Desktop.BuildingDataViewID) With {.Visible = False}
                Dim spreadsheet As New Global.LoopCAD.Tests.Application.TestView(Desktop.BuildingDataViewID)
                form.AddView(drawn)
                form.AddView(spreadsheet)
                Assert.True(form.ShowViewByName(Desktop.BuildingDataViewID))
                ' The hidden view is passed over even though it was added first.
                Assert.Same(spreadsheet, form.CurrentView)
            End Using
        End Sub

        <Fact>
        Public Sub The_snow_melt_grid_drops_the_unit_load_button_once_its_loads_are_entered_by_hand()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    aw.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject = True
                    Using view As New SnowMeltSpreadsheetView
                        ' This is a function so the button's visibility is read again after each
                        ' ShowStep.
                        Dim button = Function() DirectCast(view.Grid.Columns("UnitLoad"), DevComponents.DotNetBar.Controls.DataGridViewTextBoxDropDownColumn).ButtonCustom.Visible
                        view.ShowStep()
                        Assert.True(button())
                        aw.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad = True
                        ' Once loads are entered by hand, showing the step again hides the button.
                        view.ShowStep()
                        Assert.False(button())
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
