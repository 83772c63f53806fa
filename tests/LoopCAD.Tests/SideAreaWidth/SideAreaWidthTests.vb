Imports Belderio.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace SideAreaWidth

    ''' <summary>System Design's side area keeps its width over visits.</summary>
    <Collection("Workspace")>
    Public Class SideAreaWidthTests

        ''' <summary>
        ''' The two-room design, System Design shown, then left with Next and shown again with Back four
        ''' times: the side area left of the plan is as wide each time.
        ''' </summary>
        <Fact>
        Public Sub System_Designs_side_area_keeps_its_width_over_visits()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    Assert.True(form.ShowView(form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))))
                    Dim widths As New List(Of Integer) From {form.DockSite1.Width}
                    For visit = 2 To 5
                        form.NextButton.RaiseClick()
                        System.Windows.Forms.Application.DoEvents()
                        form.BackButton.RaiseClick()
                        System.Windows.Forms.Application.DoEvents()
                        Assert.Equal("System Design", form.CurrentView.Title)
                        widths.Add(form.DockSite1.Width)
                    Next
                    Assert.Equal(Enumerable.Repeat(widths(0), 5), widths)
                End Sub)
        End Sub

    End Class

End Namespace
