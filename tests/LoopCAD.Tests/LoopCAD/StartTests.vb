' Starts the add-on in a real main window and checks its views: the main menu comes first and a
' settings step is among them. File New must give a current project with one floorplan, made
' current, that belongs to the add-on's own maker.
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD

Namespace LoopCAD

    <Collection("Workspace")>
    Public Class StartTests

        <Fact>
        Public Sub The_add_on_starts_in_the_main_window_and_File_New_gives_a_project_with_a_floorplan()
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.IsType(Of LoopCADMainMenu)(form.Views(0))
                    Assert.Contains(form.Views.Cast(Of IViewInterface), Function(v) TypeOf v Is SettingsStep)

                    Assert.True(form.NewDocument())
                    Dim doc = aw.CurrentDocument
                    Assert.Equal(1, doc.Floorplans.Count)
                    Assert.Same(doc.Floorplans(0), doc.CurrentFloorplan)
                    Assert.True(addOn.IsProjectSameOEM(doc))
                End Sub)
        End Sub

    End Class

End Namespace
