' Checks the pipe editor on a real document made current in the shared workspace. A drag that
' starts on a handle snaps the end onto another pipe's end and lands as one undoable edit. A drag
' that starts on a segment moves the whole pipe. A drag that would fold a two-point pipe onto
' itself is refused. The Finally block detaches the document so that later tests in the Workspace
' collection find no project.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD

Namespace LoopCAD

    ''' <summary>
    ''' The pipe editor: a handle per path point, a dragged handle snapping onto another pipe's end,
    ''' the whole pipe moved, the edit applied in one undo step, a degenerate edit not applied.
    ''' </summary>
    <Collection("Workspace")>
    Public Class PipeEditorTests

        <Fact>
        Public Sub DraggingAHandleSnapsOntoAnotherPipeAndAppliesInOneUndoStep()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim doc As New CADDocument
            aw.CurrentDocument = doc
            Try
                ' One drawing unit per pixel, so the drop at (201, 1), about 2.2 units from the
                ' other pipe's end at (203, 2), is the same distance in pixels.
                aw.WorldUnitsPerPixel = 1
                Dim fp = doc.Floorplans.CreateFloorplan("Main")
                Dim pipe As New Pipe(New Polyline({New PointG(0, 0), New PointG(100, 0), New PointG(100, 100)}))
                Dim other As New Pipe(New Polyline({New PointG(300, 300), New PointG(203, 2)}))
                fp.Entities.Add(pipe)
                fp.Entities.Add(other)
                Dim editor As New PipeEditor(pipe)
                ' One handle per path point, so three points give three grips.
                Assert.Equal(3, editor.GripPoints.Count)

                editor.StartDrag(New PointG(100, 100))
                editor.Drag(New PointG(201, 1))
                ' While dragging, the pipe's path is still unchanged; the edit reaches the path
                ' only at EndDrag.
                Assert.Equal(100, pipe.Path.ControlPoints(2).X, 6)
                editor.EndDrag()
                ' The end goes to the other pipe's end (203, 2), not to the dropped point (201,
                ' 1), and the first point stays where it was.
                Assert.Equal(203, pipe.Path.ControlPoints(2).X, 6)
                Assert.Equal(2, pipe.Path.ControlPoints(2).Y, 6)
                Assert.Equal(0, pipe.Path.ControlPoints(0).X, 6)
                Assert.Equal("Edit Pipe", doc.UndoManager.UndoName)
                doc.Undo()
                Assert.Equal(100, pipe.Path.ControlPoints(2).X, 6)

                ' (50, 0) lies on the first segment, not on a handle, so the (10, 10) drag moves
                ' every point: (0, 0) goes to (10, 10) and (100, 100) goes to (110, 110).
                editor.StartDrag(New PointG(50, 0))
                editor.Drag(New PointG(60, 10))
                editor.EndDrag()
                Assert.Equal(10, pipe.Path.ControlPoints(0).X, 6)
                Assert.Equal(110, pipe.Path.ControlPoints(2).Y, 6)

                Dim shortPipe As New Pipe(New Polyline({New PointG(0, 500), New PointG(10, 500)}))
                fp.Entities.Add(shortPipe)
                Dim shortEditor As New PipeEditor(shortPipe)
                ' Dragging one end of a two-point pipe onto its other end would leave a
                ' zero-length pipe: the editor reports the edit invalid, and EndDrag leaves the
                ' path as it was.
                shortEditor.StartDrag(New PointG(10, 500))
                shortEditor.Drag(New PointG(0, 500))
                Assert.False(shortEditor.IsEditValid)
                shortEditor.EndDrag()
                Assert.Equal(10, shortPipe.Path.ControlPoints(1).X, 6)
            Finally
                aw.CurrentDocument = Nothing
            End Try
        End Sub

    End Class

End Namespace
