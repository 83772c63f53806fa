Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry

Namespace Rendering

    ''' <summary>A click in the drawing view reaches the running drawing operation as a drawing point.</summary>
    Public Class ClickTests

        Private Class ClickViewer
            Inherits CADViewer2
            Public Sub Click(ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer, Optional ByVal up As Boolean = False)
                Dim e As New MouseEventArgs(button, 1, x, y, 0)
                If up Then OnMouseUp(e) Else OnMouseDown(e)
            End Sub
            Public Sub Drag(ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
                OnMouseMove(New MouseEventArgs(button, 0, x, y, 0))
            End Sub
        End Class

        Private Class PolylineOperation
            Inherits DrawPolyline
            Public Added As New List(Of PointG)
            Public Overrides Sub OnPointAdded(ByVal point As PointG)
                Added.Add(point)
            End Sub
        End Class

        <Fact>
        Public Sub AClickAddsThePointUnderTheCursorToTheOperationAndAMiddleDragPans()
            Using v As New ClickViewer
                v.ClientSize = New Size(200, 100)
                v.Zoom = 2
                v.Center = New PointF(10, 5)
                Dim op As New PolylineOperation
                op.Workspace = v
                op.Start()
                v.InputHandler = op
                ' 20 pixels right of and 20 above the middle, at 2 pixels a unit: (20, 15).
                v.Click(MouseButtons.Left, 120, 30)
                v.Zoom = 4
                ' After zooming in, the middle pixel shows the centre.
                v.Click(MouseButtons.Left, 100, 50)
                Assert.Equal(2, op.Added.Count)
                Assert.Equal(20, op.Added(0).X, 4)
                Assert.Equal(15, op.Added(0).Y, 4)
                Assert.Equal(10, op.Added(1).X, 4)
                Assert.Equal(5, op.Added(1).Y, 4)

                ' A middle button drag pans the view and adds nothing: 8 pixels is 2 units.
                v.Click(MouseButtons.Middle, 100, 50)
                v.Drag(MouseButtons.Middle, 108, 50)
                v.Click(MouseButtons.Middle, 108, 50, up:=True)
                Assert.Equal(2, op.Added.Count)
                Assert.Equal(8.0, v.Center.X, 4)
            End Using
        End Sub

    End Class

End Namespace
