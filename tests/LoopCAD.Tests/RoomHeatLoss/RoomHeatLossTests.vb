Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace RoomHeatLoss

    <Collection("Workspace")>
    Public Class RoomHeatLossTests

        ''' <summary>
        ''' In a new project's floor plan step draws the helper's 240 x 120 in room and, with the
        ''' palette's Draw Room again, a 120 x 120 in room beside it sharing its right edge; then runs
        ''' check on the project.
        ''' </summary>
        Private Shared Sub WithTwoDrawnRooms(check As Action(Of CADDocument))
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        host.Controls.OfType(Of Control)().Single().Controls.OfType(Of Button)().Single(Function(b) b.Text = "Draw Room").PerformClick()
                        Dim input As IViewInputHandler = floorplanStep.CADTool.InputHandler
                        For Each corner In {New PointF(240, 0), New PointF(360, 0), New PointF(360, 120), New PointF(240, 120), New PointF(240, 0)}
                            input.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
                        Next
                        Assert.Equal(2, aw.CurrentDocument.CurrentFloorplan.Rooms.Count)
                        check(aw.CurrentDocument)
                        aw.CloseDocument()
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' Two drawn rooms sharing an edge get their walls: six exterior ones and the shared one
        ''' interior; under each method a room's wall loss is U x A x dT of its exterior walls.
        ''' </summary>
        <Fact>
        Public Sub Drawn_rooms_get_exterior_and_interior_walls_whose_loss_is_U_A_dT()
            WithTwoDrawnRooms(
                Sub(doc)
                    Dim floorplan = doc.CurrentFloorplan
                    Dim walls = floorplan.Walls
                    Assert.Equal(7, walls.Count)
                    Assert.Equal(6, walls.Where(Function(w) w.IsExposed).Count())
                    Dim interior = walls.Single(Function(w) Not w.IsExposed)
                    Assert.NotSame(interior.LeftRoom, interior.RightRoom)
                    Dim big = floorplan.Rooms.OrderBy(Function(r) r.Area.RawValue).Last()
                    Assert.Equal(4, big.Walls.Count)
                    For Each method In {Belderio.HeatLoss.ManualJ.ManualJ.MethodID, ASHRAEHeatloss.MethodID, CSA2012Heatloss.MethodID}
                        doc.DesignSettings.HeatlossMethodID = method
                        Dim hlm = LoopCADAddOnBase.SafeGetHeatlossMethod(method)
                        hlm.ResetConstructionDefaults(doc)
                        hlm.CalculateHeatloss(doc)
                        Dim u = 1 / doc.ConstructionDefaults.Wall.Rv.ConvertTo(UnitRValue.R)
                        Dim dT = big.HeatingDesignTemperature.ConvertTo(UnitTemperature.Fahernheit) - doc.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp.ConvertTo(UnitTemperature.Fahernheit)
                        Dim area = big.ExteriorWalls.Sum(Function(w) w.NetArea.ConvertTo(UnitArea.Feet2))
                        Assert.Equal(u * area * dT, big.AboveGradeWallLoss.ConvertTo(UnitPower.Btu_per_Hour), 0)
                    Next
                End Sub)
        End Sub

    End Class

End Namespace
