Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace SaveOnSettingsStep

    ''' <summary>A new project saved while Project Settings is shown.</summary>
    <Collection("Workspace")>
    Public Class SaveOnSettingsStepTests

        ''' <summary>
        ''' A new project, a hot water pipe added on its tab and File > Save with the step shown:
        ''' leaving the step keeps the pipe and leaves the project as saved.
        ''' </summary>
        <Fact>
        Public Sub Leaving_the_step_after_a_save_keeps_the_project_as_saved()
            HotWaterPipesTab.HotWaterPipesTabTests.WithNewProjectAndFile(
                Sub(form, saved)
                    App.AW.CurrentDocument.Save(saved)
                    form.Show()
                    Dim settings = DirectCast(form.CurrentView, SettingsStep)
                    Assert.True(settings.SelectTab("MJHOTWATERPIPES"))
                    settings.Tabs.OfType(Of MJHotWaterPipesSettings)().Single().ButtonAddHotWaterPipe.PerformClick()
                    Assert.True(form.SaveDocument(False))
                    Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                    Assert.Equal(1, App.AW.CurrentDocument.DesignSettings.ManualJ.HotWaterPipes.Count)
                    Assert.False(App.AW.CurrentDocument.IsDirty)
                End Sub)
        End Sub

    End Class

End Namespace
