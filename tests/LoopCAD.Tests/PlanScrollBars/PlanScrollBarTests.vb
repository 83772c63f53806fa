Imports Belderio.CAD.Application
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests

Namespace PlanScrollBars

    ''' <summary>The plan's scroll bars.</summary>
    <Collection("Workspace")>
    Public Class PlanScrollBarTests

        ''' <summary>
        ''' Two rooms (0-400 by 0-120) in the shown floor plan step, one selected (the Properties bar
        ''' shows), zoomed in so that the plan holds neither the far wall nor the top: the horizontal
        ''' thumb scrolled to the bar's end brings the wall at x 400 in, the vertical one scrolled to
        ''' its start the top at y 120, the view panned as a middle button drag pans it.
        ''' </summary>
        <Fact>
        Public Sub The_scroll_bars_move_the_plan_over_the_drawing()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    Click(floorplanStep, 300, 60)
                    Assert.True(BarControl(Of Belderio.LoopCAD.MJLoopCADRoomPropertiesControl)(floorplanStep).Visible)
                    Dim view = floorplanStep.CADTool
                    view.ZoomAt(4, view.ClientSize.Width / 2, view.ClientSize.Height / 2)
                    view.Refresh()
                    Assert.True(view.ScreenToWorld(view.ClientSize.Width, 0).X < 400 AndAlso view.ScreenToWorld(0, 0).Y < 120)
                    For Each bar As ScrollBar In {floorplanStep.HScrollBar1, floorplanStep.VScrollBar1}
                        Dim toEnd = bar Is floorplanStep.HScrollBar1
                        GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(bar, {New ScrollEventArgs(ScrollEventType.ThumbTrack, If(toEnd, bar.Maximum - bar.LargeChange + 1, bar.Minimum))})
                    Next
                    Dim zoom = view.Zoom
                    Assert.InRange(view.ScreenToWorld(view.ClientSize.Width, 0).X, 400 - 1 / zoom, 400 + 1 / zoom)
                    Assert.InRange(view.ScreenToWorld(0, 0).Y, 120 - 1 / zoom, 120 + 1 / zoom)
                End Sub)
        End Sub

    End Class

End Namespace
