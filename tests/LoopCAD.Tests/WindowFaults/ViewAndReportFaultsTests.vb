Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace WindowFaults

    <Collection("Workspace")>
    Public Class ViewAndReportFaultsTests

        <Fact>
        Public Sub Split_view_after_the_3D_view_alone_and_the_plan_alone_shows_both_side_by_side()
            WithStartedProgram(Of MessageDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    Dim floorplanStep = form.Views.OfType(Of FloorplanStep)().First()
                    Assert.True(form.ShowView(floorplanStep))
                    form.View3DButton.RaiseClick()
                    form.PlanViewButton.RaiseClick()
                    form.SplitViewButton.RaiseClick()
                    System.Windows.Forms.Application.DoEvents()
                    Assert.True(floorplanStep.DockSite9.Visible AndAlso floorplanStep.DockSite2.Visible)
                    Assert.InRange(floorplanStep.DockSite2.Width, 1, floorplanStep.ClientSize.Width \ 2)
                    Assert.True(floorplanStep.DockSite9.Width > 0)
                End Sub)
        End Sub

    End Class

End Namespace
