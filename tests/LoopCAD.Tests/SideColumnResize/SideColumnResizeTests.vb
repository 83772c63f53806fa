Imports Belderio.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace SideColumnResize

    ''' <summary>System Design's side column when the window is resized there.</summary>
    <Collection("Workspace")>
    Public Class SideColumnResizeTests

        ''' <summary>
        ''' The two-room design, System Design shown, the window made smaller: the Water Temperature panel
        ''' takes at most half the column, as on entering, and the wheel turned over it scrolls it; the step
        ''' left and shown again there, the window made larger: the panel shows all of its list unscrolled.
        ''' </summary>
        <Fact>
        Public Sub The_side_column_follows_the_window_and_the_wheel_scrolls_the_panel()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    form.Size = New Size(1378, 660)
                    Assert.True(form.ShowView(form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))))
                    Dim panel = form.PropertiesSideBar
                    Dim bar = CType(panel, WaterTempPalette).ExplorerBar1
                    form.Size = New Size(1378, 470)
                    Assert.InRange(panel.Height, 1, form.DockSite1.ClientSize.Height \ 2)
                    Cursor.Position = bar.PointToScreen(New Point(bar.Width \ 2, bar.Height \ 2))
                    Dim wheel = Message.Create(form.Handle, &H20A, New IntPtr(-120 << 16), IntPtr.Zero)
                    Assert.True(System.Windows.Forms.Application.FilterMessage(wheel) AndAlso bar.AutoScrollPosition.Y < 0, "the wheel does not scroll the panel")
                    form.NextButton.RaiseClick()
                    form.BackButton.RaiseClick()
                    form.Size = New Size(1378, 900)
                    Assert.False(bar.VerticalScroll.Visible, $"the panel is {panel.Height} px of {form.DockSite1.ClientSize.Height}")
                End Sub)
        End Sub

    End Class

End Namespace
