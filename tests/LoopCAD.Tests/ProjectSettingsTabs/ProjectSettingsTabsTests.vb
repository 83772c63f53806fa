Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace ProjectSettingsTabs

    ''' <summary>Project Settings' pages built again on an opened project.</summary>
    <Collection("Workspace")>
    Public Class ProjectSettingsTabsTests

        ''' <summary>
        ''' A project saved with two hot water pipes, opened, Radiant Settings (right of Hot Water
        ''' Pipes, not yet shown) shown, then File > Save: the file is written and the tab stays
        ''' shown; the project then opens again.
        ''' </summary>
        <Fact>
        Public Sub Save_and_open_with_a_tab_right_of_hot_water_pipes_shown_first()
            HotWaterPipesTab.HotWaterPipesTabTests.WithNewProjectAndFile(
                Sub(form, saved)
                    Dim pipes = App.AW.CurrentDocument.DesignSettings.ManualJ.HotWaterPipes
                    pipes.Add(New JHotWaterPipe With {.PipeType = JHotWaterPipeType.ThreeQuarterInch, .Length = 25.0 * UnitLength.Feet})
                    pipes.Add(New JHotWaterPipe With {.PipeType = JHotWaterPipeType.OneInch, .Length = 10.0 * UnitLength.Feet})
                    App.AW.CurrentDocument.Save(saved)
                    Assert.True(form.OpenDocument(saved))
                    form.Show()
                    Dim tabs = AllControls(form.CurrentView.Control).OfType(Of TabControl)().First()
                    tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage)().Single(Function(p) p.Text = "Radiant Settings")
                    File.SetLastWriteTimeUtc(saved, New Date(2000, 1, 1))
                    Assert.True(form.SaveDocument(False))
                    Assert.True(File.GetLastWriteTimeUtc(saved).Year > 2000)
                    Assert.Equal("Radiant Settings", tabs.SelectedTab.Text)
                    Assert.True(form.OpenDocument(saved))
                End Sub)
        End Sub

    End Class

End Namespace
