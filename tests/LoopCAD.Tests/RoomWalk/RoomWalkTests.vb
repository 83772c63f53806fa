Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace RoomWalk

    <Collection("Workspace")>
    Public Class RoomWalkTests

        ''' <summary>
        ''' In a new project's floor plan step the palette's Draw Room tool,
        ''' fed four corners and the first one again as the drawing control gives them, makes a
        ''' room that the building data grid lists, every cell of it readable.
        ''' </summary>
        <Fact>
        Public Sub A_room_drawn_in_the_floor_plan_step_is_listed_in_the_building_data()
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Using data As New BuildingDataStepDataBound, host As New Form
                        Assert.True(form.NewDocument())
                        data.ShowStep()

                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        ' The palette stands beside the view, not over the step list; the drawing fills the view.
                        Assert.False(form.NavigationPanel.Contains(form.PaletteHost))
                        Assert.Equal(floorplanStep.VScrollBar1.Left, floorplanStep.CADTool.Right)
                        Assert.Null(floorplanStep.CurrentOperation)
                        Dim room = Assert.Single(aw.CurrentDocument.CurrentFloorplan.Rooms)
                        Assert.Equal(240.0 * 120.0, room.Polygon.Area, 3)

                        data.ShowStep()
                        Dim rows = data.DataGridViewX.Rows.Cast(Of DataGridViewRow)().ToList()
                        Assert.Contains(rows, Function(r) CStr(r.Cells("Name").Value) = room.Name)
                        ' Every cell of the floor and room rows reads as the grid paints it.
                        For Each cell In rows.SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)())
                            Assert.NotNull(cell.FormattedValue)
                        Next
                        aw.CloseDocument()
                    End Using
                End Sub)
        End Sub

        Public Class Item
            Public Property Name As String = "Floor 1"
        End Class

        ''' <summary>
        ''' Clearing the columns of a grid whose cell is being edited ends the edit first (as the
        ''' building data step does each time it is shown).
        ''' </summary>
        <Fact>
        Public Sub Clearing_the_columns_ends_the_cell_edit()
            Using host As New Form, grid As New DevComponents.DotNetBar.Controls.DataGridViewX With {.AutoGenerateColumns = False}
                host.Controls.Add(grid)
                host.Show()
                grid.DataSource = New List(Of Item) From {New Item}
                grid.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "Name"})
                grid.CurrentCell = grid.Rows(0).Cells(0)
                Assert.True(grid.BeginEdit(False))
                grid.Columns.Clear()
                Assert.False(grid.IsCurrentCellInEditMode)
            End Using
        End Sub

        ''' <summary>A context menu bar on a shown window stays hidden (it only lends its menus).</summary>
        <Fact>
        Public Sub A_context_menu_bar_is_not_shown_on_its_window()
            Using host As New Form, bar As New DevComponents.DotNetBar.ContextMenuBar
                host.Controls.Add(bar)
                host.Show()
                Assert.False(bar.Visible)
            End Using
        End Sub

    End Class

End Namespace
