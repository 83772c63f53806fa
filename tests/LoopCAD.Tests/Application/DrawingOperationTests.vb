' Drives drawing operations through a viewport and directly, checking snapping, nesting and undo.
' TwoPointProbe is a two-point pick whose only snap point is (100,100); it records each point it
' is given and whether it finished. The viewport test starts one probe, suspends it under a
' second, and shows the first resumes when the second completes. A room move is checked to record
' one undo step, and none for a zero move.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry

Namespace Application

    ''' <summary>Picks two points; records what it was told.</summary>
    Public Class TwoPointProbe
        Inherits PickTwoPointOperation
        Public Finished As Boolean
        Public Added As New List(Of PointG)
        Protected Overrides Sub SetupSnap()
            ' A single snap target, so a click close enough to it is reported as exactly
            ' (100,100).
            m_SnapData.SnapPoints.Add(New PointG(100, 100))
        End Sub
        Public Overrides Sub OnPointAdded(point As PointG)
            Added.Add(point)
        End Sub
        Protected Overrides Sub Finish()
            Finished = True
        End Sub
    End Class

    <Collection("Workspace")>
    Public Class DrawingOperationTests

        <Fact>
        Public Sub The_viewport_feeds_the_running_operation_and_resumes_the_one_it_suspended()
            Using viewer As New CADViewer2
                viewer.Zoom = 1
                Dim view As New DrawingViewportController(viewer)
                Dim input As IViewInputHandler = viewer.InputHandler
                Dim outer As New TwoPointProbe, inner As New TwoPointProbe
                view.StartDrawingOperation(outer)
                ' The click at (97,102) lies near the snap point: the operation receives
                ' (100,100), while the viewport keeps the raw click as its last pressed point.
                input.MouseDown(MouseButtons.Left, 0, 0, 97, 102)
                Assert.True(outer.Added(0).IsEqualTo(New PointG(100, 100)))
                Assert.True(view.LastMouseDownPoint.IsEqualTo(New PointG(97, 102)))

                ' The sub operation takes the clicks until its two points are in, then the
                ' viewport hands control back to the suspended outer one.
                view.StartSubDrawingOperation(inner)
                input.MouseDown(MouseButtons.Left, 0, 0, 0, 0)
                input.MouseDown(MouseButtons.Left, 0, 0, 50, 0)
                Assert.True(inner.Finished)
                Assert.Same(outer, view.CurrentOperation)

                ' This is the outer probe's second point; finishing it leaves the viewport with no
                ' operation.
                input.MouseDown(MouseButtons.Left, 0, 0, 300, 0)
                Assert.True(outer.Finished)
                Assert.Null(view.CurrentOperation)

                ' Escape cancels without finishing.
                Dim cancelled As New TwoPointProbe
                view.StartDrawingOperation(cancelled)
                input.KeyDown(Keys.Escape, 0)
                Assert.False(cancelled.Finished)
                Assert.Null(view.CurrentOperation)
            End Using
        End Sub

        <Fact>
        Public Sub Moving_a_room_shifts_its_outline_by_the_picked_points_in_one_undo_step()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Dim doc = aw.NewDocument()
            doc.CurrentFloorplan = doc.Floorplans.CreateFloorplan("Main")
            Dim room As New Belderio.CAD.Document.DrawingEntities.Room("R", New Polygon({New PointG(0, 0), New PointG(100, 0), New PointG(100, 50)}))
            doc.CurrentFloorplan.Entities.Add(room)
            Dim op As New MoveCopyRoomOperation(room)
            op.Start()
            ' The base point snaps to the room's corner; the same point twice changes nothing.
            op.MouseDown(MouseButtons.Left, 0, 0, 99, 1)
            op.MouseDown(MouseButtons.Left, 0, 0, 100, 0)
            ' The zero move left nothing on the undo stack, so Undo reports False.
            Assert.False(doc.Undo())
            op.Start()
            op.MouseDown(MouseButtons.Left, 0, 0, 100, 0)
            ' The move is (130,40) minus (100,0), that is (30,40), so the corner (100,50) ends at
            ' (130,90).
            op.MouseDown(MouseButtons.Left, 0, 0, 130, 40)
            Assert.True(room.Polygon.Points(2).IsEqualTo(New PointG(130, 90)))
            Assert.True(doc.Undo())
            Assert.True(room.Polygon.Points(2).IsEqualTo(New PointG(100, 50)))
            aw.CloseDocument()
        End Sub

        <Fact>
        Public Sub The_drawing_viewport_reads_its_error_list_images_from_its_resources()
            ' The designer names three images of the stream kept in DrawingForm.resx.
            Using form As New DrawingForm
                Assert.Equal(3, form.ErrorImageList.Images.Count)
            End Using
        End Sub

    End Class

End Namespace
