Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace HotWaterPipesTab

    ''' <summary>Project Settings' Hot Water Pipes tab shown for an opened project.</summary>
    <Collection("Workspace")>
    Public Class HotWaterPipesTabTests

        ''' <summary>
        ''' A project saved with a 3/4 in, 25 ft hot water pipe, opened, its Hot Water Pipes tab
        ''' shown and the step left: the row stays 3/4 in and the project is not changed.
        ''' </summary>
        <Fact>
        Public Sub Showing_the_tab_leaves_a_saved_rows_size_and_the_project_unchanged()
            WithNewProjectAndFile(
                Sub(form, saved)
                    App.AW.CurrentDocument.DesignSettings.ManualJ.HotWaterPipes.Add(New JHotWaterPipe With {.PipeType = JHotWaterPipeType.ThreeQuarterInch, .Length = 25.0 * UnitLength.Feet})
                    App.AW.CurrentDocument.Save(saved)
                    Assert.True(form.OpenDocument(saved))
                    form.Show()
                    Dim settings = DirectCast(form.CurrentView, SettingsStep)
                    Assert.True(settings.SelectTab("MJHOTWATERPIPES"))
                    System.Windows.Forms.Application.DoEvents()
                    Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                    Assert.Equal(JHotWaterPipeType.ThreeQuarterInch, App.AW.CurrentDocument.DesignSettings.ManualJ.HotWaterPipes(0).PipeType)
                    Assert.False(App.AW.CurrentDocument.IsDirty)
                End Sub)
        End Sub

        ''' <summary>File > New in the started program; check gets the form and a project file name, deleted afterwards.</summary>
        Friend Shared Sub WithNewProjectAndFile(check As Action(Of NoSaveDesktop, String))
            Dim saved = Path.Combine(Path.GetTempPath(), "NewProject_" & Guid.NewGuid.ToString("N") & ".htg")
            Try
                WithStartedProgram(Of NoSaveDesktop)(
                    Sub(form, addOn)
                        Assert.True(form.NewDocument())
                        check(form, saved)
                    End Sub)
            Finally
                File.Delete(saved)
            End Try
        End Sub

    End Class

End Namespace
