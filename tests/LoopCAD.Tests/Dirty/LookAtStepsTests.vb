' Checks, through the running desktop, that opening a saved project and only moving between steps
' leaves it unmodified, and that a fluid picked on the settings step reaches the project once that
' step is left. A blank project is saved into a fresh temporary folder and opened again, so
' IsDirty starts clear. The folder is removed in Finally whether or not the asserts pass.
Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace Dirty

    <Collection("Workspace")>
    Public Class LookAtStepsTests

        <Fact>
        Public Sub A_saved_project_opened_and_its_settings_step_left_unchanged_is_not_changed_and_a_fluid_chosen_is_applied()
            ' A new GUID in the folder name keeps each run's saved file apart from any other run.
            Dim folder = Path.Combine(Path.GetTempPath(), "Dirty_" & Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(folder)
            Try
                WithStartedProgram(Of NoSaveDesktop)(
                    Sub(form, addOn)
                        Dim aw = ApplicationWorkspaceClass.Instance()
                        Assert.True(form.NewDocument())
                        Dim file = Path.Combine(folder, "house1.htg")
                        aw.CurrentDocument.Save(file)
                        ' The program opens a project on its settings step.
                        Assert.True(form.OpenDocument(file))
                        Assert.IsType(Of SettingsStep)(form.CurrentView)
                        ' Only looking: the floor plan step is shown, so the settings step is left.
                        Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                        Assert.False(aw.CurrentDocument.IsDirty)

                        ' A fluid chosen on the Radiant Settings tab reaches the project when the step is left.
                        Dim settings = form.Views.OfType(Of SettingsStep)().Single()
                        Assert.True(form.ShowView(settings))
                        Dim combo = settings.Tabs.OfType(Of RadiantSettingsControl)().Single().FluidTypeComboBox
                        ' The first fluid whose glycol percentage is above zero is picked.
                        Dim glycol = combo.Items.OfType(Of Belderio.Radiant.Fluid)().First(Function(f) f.GlycolPercentage > 0)
                        combo.SelectedItem = glycol
                        Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                        ' Only after another view is shown do the defaults hold the chosen fluid
                        ' and the document count as changed.
                        Assert.True(glycol.IsEqualTo(aw.CurrentDocument.RadiantDesignDefaults.DefaultHeatingFluid))
                        Assert.True(aw.CurrentDocument.IsDirty)
                    End Sub)
            Finally
                Directory.Delete(folder, True)
            End Try
        End Sub

    End Class

End Namespace
