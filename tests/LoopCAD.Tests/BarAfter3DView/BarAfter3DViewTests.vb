Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests
Imports LoopCAD.Tests.RadiantRun

Namespace BarAfter3DView

    ''' <summary>The Properties bar after 3D View and Plan View, through the program's start.</summary>
    <Collection("Workspace")>
    Public Class BarAfter3DViewTests

        ''' <summary>
        ''' With nothing selected, 3D View and then Plan View: a room clicked shows the Properties
        ''' bar as a column at the right of the plan, at the width it had beside the 3D view.
        ''' </summary>
        <Fact>
        Public Sub A_room_clicked_after_3D_View_and_Plan_View_shows_the_bar_beside_the_plan()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    Dim floorplanStep = form.Views.OfType(Of FloorplanStep)().First()
                    Assert.True(form.ShowView(floorplanStep))
                    Click(floorplanStep, 600, 600)
                    System.Windows.Forms.Application.DoEvents()
                    Dim width = floorplanStep.DockSite2.Width
                    form.View3DButton.RaiseClick()
                    System.Windows.Forms.Application.DoEvents()
                    form.PlanViewButton.RaiseClick()
                    System.Windows.Forms.Application.DoEvents()
                    Click(floorplanStep, 100, 60)
                    System.Windows.Forms.Application.DoEvents()
                    Assert.True(floorplanStep.PropertiesBar.Visible)
                    Assert.Equal(DockStyle.Right, floorplanStep.DockSite2.Dock)
                    Assert.Equal(width, floorplanStep.DockSite2.Width)
                    Assert.InRange(floorplanStep.DockSite9.Width, 1, floorplanStep.ClientSize.Width - width)
                End Sub, connect:=False)
        End Sub

    End Class

End Namespace
