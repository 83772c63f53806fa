' Tests how the main window handles a file that is not a project and a recovered backup, the plan,
' 3D and split view buttons together with the Zones analysis view, and a background drawing that
' the licence refuses. MessageDesktop records each message instead of showing it, so a test can
' check that exactly one message was given and what it says.
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace WindowFaults

    ''' <summary>The program's main window, that keeps what it tells the user.</summary>
    Public Class MessageDesktop
        Inherits NoSaveDesktop
        ''' <summary>
        ''' Filled in call order and never cleared, so in one test Single means exactly one message
        ''' so far.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        Public Overrides Sub ShowMessage(text As String, icon As MessageBoxIcon)
            Messages.Add(text)
        End Sub
    End Class

    <Collection("Workspace")>
    Public Class WindowFaultsTests

        <Fact>
        Public Sub A_file_that_is_no_project_is_refused_keeping_the_project_and_a_recovered_backup_shows_as_an_opened_project()
            WithStartedProgram(Of MessageDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Dim bad = IO.Path.GetTempFileName()
                    ' A fresh GUID in the name keeps the backup search below from matching files
                    ' left by other runs.
                    Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "Recovered " & Guid.NewGuid.ToString("N") & ".htg")
                    Try
                        IO.File.WriteAllText(bad, "this is not a project")
                        Assert.True(form.NewDocument())
                        Dim doc = aw.CurrentDocument
                        Dim shown = form.CurrentView
                        ' Opening a plain text file fails and must leave both the current document
                        ' and the shown view as they were.
                        Assert.False(form.OpenDocument(bad))
                        Assert.Same(doc, aw.CurrentDocument)
                        Assert.Same(shown, form.CurrentView)
                        Assert.Contains("cannot be opened", form.Messages.Single())

                        aw.SaveDocument(file)
                        ' Saving a second time to the same path must leave exactly one backup in
                        ' the backup folder, found by the saved file's name stem.
                        aw.SaveDocument()
                        Dim backup = IO.Directory.GetFiles(aw.BackupFolder, IO.Path.GetFileNameWithoutExtension(file) & "*").Single()
                        Assert.True(form.CloseDocument())
                        Assert.Same(form.Views(0), form.CurrentView)
                        ' The recovered backup must behave as an opened project: the view shown
                        ' before closing comes back and Save is enabled.
                        Assert.True(aw.RecoverBackup(backup))
                        Assert.Same(shown, form.CurrentView)
                        Assert.True(form.SaveButton.Enabled)
                        ' The backup is deleted only when every check passed; the text file and
                        ' the saved project are deleted in Finally either way.
                        IO.File.Delete(backup)
                    Finally
                        IO.File.Delete(bad)
                        IO.File.Delete(file)
                    End Try
                End Sub)
        End Sub

        <Fact>
        Public Sub View_buttons_show_the_plan_the_3D_view_or_both_and_an_analysis_view_switches_off_again()
            WithStartedProgram(Of MessageDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim floorplanStep = form.Views.OfType(Of FloorplanStep)().Single()
                    Assert.True(form.ShowView(floorplanStep))
                    ' The button for the layout already showing is hidden, as checked here for
                    ' Split View, after the plan click for Plan View, and after the split click
                    ' for Split View.
                    Assert.False(form.SplitViewButton.Visible)
                    form.PlanViewButton.RaiseClick()
                    Assert.True(floorplanStep.ShowsPlan)
                    Assert.False(floorplanStep.Shows3D)
                    Assert.False(form.PlanViewButton.Visible)
                    form.View3DButton.RaiseClick()
                    Assert.False(floorplanStep.ShowsPlan)
                    Assert.True(floorplanStep.Shows3D)
                    form.SplitViewButton.RaiseClick()
                    Assert.True(floorplanStep.ShowsPlan AndAlso floorplanStep.Shows3D)
                    Assert.False(form.SplitViewButton.Visible)

                    ' The Zones item is looked up afresh at each use, so every check reads the
                    ' item currently under the Views button.
                    Dim zones = Function() form.ViewsButton.SubItems.Cast(Of DevComponents.DotNetBar.ButtonItem)().Single(Function(i) i.Text = "Zones")
                    zones().RaiseClick()
                    Assert.True(zones().Checked)
                    Assert.Single(floorplanStep.ActiveRenderingViews)
                    ' A second click toggles Zones off, which must leave no active rendering view.
                    zones().RaiseClick()
                    Assert.False(zones().Checked)
                    Assert.Empty(floorplanStep.ActiveRenderingViews)
                End Sub)
        End Sub

        <Fact>
        Public Sub A_background_drawing_refused_by_the_licence_is_told_once_and_the_drawing_goes_on_without_it()
            WithStartedProgram(Of MessageDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim floorplanStep = form.Views.OfType(Of FloorplanStep)().Single()
                    Assert.True(form.ShowView(floorplanStep))
                    ' The background is read twice, and Messages.Single fails if the refusal was
                    ' told on both reads.
                    Assert.Null(floorplanStep.BackgroundDWG)
                    Assert.Null(floorplanStep.BackgroundDWG)
                    Assert.Contains("not available with this licence", form.Messages.Single())
                End Sub)
        End Sub

    End Class

End Namespace
