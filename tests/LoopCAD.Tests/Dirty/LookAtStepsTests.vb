Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD

Namespace Dirty

    <Collection("Workspace")>
    Public Class LookAtStepsTests

        ' The program's main window, that drops a project's changes when asked.
        Private Class NoSaveDesktop
            Inherits LoopCADDesktop
            Protected Overrides Function AskToSaveChanges(document As CADDocument) As DialogResult
                Return DialogResult.No
            End Function
        End Class

        <Fact>
        Public Sub A_saved_project_opened_and_its_settings_step_left_unchanged_is_not_changed_and_a_fluid_chosen_is_applied()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim previous = aw.MainAddOn
            Dim defaultUnits = aw.Settings.DefaultUnits
            Dim addOn As New LoopCADAddOn
            Dim folder = Path.Combine(Path.GetTempPath(), "Dirty_" & Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(folder)
            Try
                aw.LoadMainAddon(addOn)
                Using form As New NoSaveDesktop
                    aw.MainForm = form
                    addOn.Start()
                    Assert.True(form.NewDocument())
                    Dim file = Path.Combine(folder, "house1.htg")
                    aw.CurrentDocument.Save(file)
                    Assert.True(form.OpenDocument(file))
                    Assert.IsType(Of SettingsStep)(form.CurrentView)
                    ' Only looking: the floor plan step is shown, so the settings step is left.
                    Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                    Assert.False(aw.CurrentDocument.IsDirty)

                    ' A fluid chosen on the Radiant Settings tab reaches the project when the step is left.
                    Dim settings = form.Views.OfType(Of SettingsStep)().Single()
                    Assert.True(form.ShowView(settings))
                    Dim combo = settings.Tabs.OfType(Of RadiantSettingsControl)().Single().FluidTypeComboBox
                    Dim glycol = combo.Items.OfType(Of Belderio.Radiant.Fluid)().First(Function(f) f.GlycolPercentage > 0)
                    combo.SelectedItem = glycol
                    Assert.True(form.ShowView(form.Views.First(Function(v) v.Title = "Draw Floorplan")))
                    Assert.True(glycol.IsEqualTo(aw.CurrentDocument.RadiantDesignDefaults.DefaultHeatingFluid))
                    Assert.True(aw.CurrentDocument.IsDirty)
                End Using
            Finally
                aw.MainForm = Nothing
                aw.CurrentDocument = Nothing
                aw.Settings.DefaultUnits = defaultUnits
                aw.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
                Directory.Delete(folder, True)
            End Try
        End Sub

    End Class

End Namespace
