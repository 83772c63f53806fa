Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD

Namespace Placing

    <Collection("Workspace")>
    Public Class PlacingTests

        ''' <summary>
        ''' The palette's Manifold tool: a drag with no start point follows the mouse from the new
        ''' manifold's own place, and the click puts it in the current floorplan where the mouse
        ''' is, as one undo step.
        ''' </summary>
        <Fact>
        Public Sub A_new_manifold_is_placed_where_the_mouse_clicks()
            Dim aw = App.AW
            Dim previous = aw.MainAddOn
            aw.LoadMainAddon(New Global.LoopCAD.Tests.Application.TestAddOn)
            Dim doc = aw.NewDocument()
            doc.CurrentFloorplan = doc.Floorplans.CreateFloorplan("Main")
            Try
                Using viewer As New CADViewer2
                    viewer.Zoom = 1
                    Dim view As New DrawingViewportController(viewer)
                    Dim input As IViewInputHandler = viewer.InputHandler
                    view.StartDrawingOperation(New DragEntityBase(New ManifoldEditor(New Manifold), Nothing))
                    input.MouseMove(MouseButtons.None, 0, 0, 290, 190)
                    input.MouseMove(MouseButtons.None, 0, 0, 300, 200)
                    input.MouseDown(MouseButtons.Left, 0, 0, 300, 200)
                    input.MouseUp(MouseButtons.Left, 0, 0, 300, 200)
                    Assert.Null(view.CurrentOperation)
                    Dim placed = Assert.Single(doc.CurrentFloorplan.Manifolds)
                    Assert.True(placed.Point.IsEqualTo(New PointG(300, 200)))
                    Assert.True(doc.Undo())
                    Assert.Empty(doc.CurrentFloorplan.Manifolds)
                End Using
            Finally
                aw.CloseDocument()
                aw.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
            End Try
        End Sub

        ''' <summary>
        ''' The palette's Circuit Entry tool: a new entry has a line at the origin, and each mouse
        ''' move draws it at the pointer (the moves measure from where it was made, not from the
        ''' last move).
        ''' </summary>
        <Fact>
        Public Sub A_new_circuit_entry_follows_the_mouse()
            Dim aw = App.AW
            Dim previous = aw.MainAddOn
            aw.LoadMainAddon(New Global.LoopCAD.Tests.Application.TestAddOn)
            Dim doc = aw.NewDocument()
            doc.CurrentFloorplan = doc.Floorplans.CreateFloorplan("Main")
            Try
                Dim editor As New RoomEntryEditor(New Belderio.CAD.Document.CircuitEntry)
                Dim op As New DragEntityBase(editor, Nothing)
                op.Start()
                op.MouseMove(MouseButtons.None, 0, 0, 290, 190)
                op.MouseMove(MouseButtons.None, 0, 0, 300, 200)
                Dim line = editor.GetDragEntities().OfType(Of DragVector)().First()
                Assert.True(line.Vector.GetMidPoint.IsEqualTo(New PointG(300, 200)))
            Finally
                aw.CloseDocument()
                aw.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
            End Try
        End Sub

    End Class

End Namespace
