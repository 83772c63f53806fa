Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD.LoopLayout

Namespace Tools

    ''' <summary>The geometry the tool palettes' operations work out: the circuit through a branch tree, a wall's bump out.</summary>
    Public Class ToolGeometryTests

        Private Shared Function Line(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Polyline
            Return New Polyline({New PointG(x1, y1), New PointG(x2, y2)})
        End Function

        Private Shared Function Xy(p As Polyline) As String
            Return String.Join(" ", p.Points.Cast(Of PointG).Select(Function(q) q.X & "," & q.Y))
        End Function

        <Fact>
        Public Sub ACircuitGoesOutAndBackAlongEachBranchInOrderAlongTheRun()
            ' Branches added out of order (at 48, then 12) are visited in their order along the run.
            Dim root As New Branch(Line(0, 0, 72, 0))
            root.AddBranch(Line(48, 0, 48, -30))
            root.AddBranch(Line(12, 0, 12, 110))
            Assert.Equal("0,0 12,0 12,110 12,0 48,0 48,-30 48,0 72,0 0,0", Xy(root.GenerateCircuit()))
            ' The one-way circuit ends at the far end of the run.
            Assert.Equal("0,0 12,0 12,110 12,0 48,0 48,-30 48,0 72,0", Xy(root.GenerateCircuit2()))
        End Sub

        <Fact>
        Public Sub ABumpOutMovesTheRestOfTheWallToTheSideOfTheSecondPoint()
            Dim wall As New Vector(New PointG(0, 0), New PointG(100, 0))
            Dim pts = InsertWallJogOperation.JogPoints(wall, New PointG(40, 0), New PointG(60, -10))
            Assert.Equal("40,0 40,-10 100,-10", String.Join(" ", pts.Select(Function(q) q.X & "," & q.Y)))
            ' A second point on the wall's line gives no step.
            Assert.Null(InsertWallJogOperation.JogPoints(wall, New PointG(40, 0), New PointG(70, 0)))
        End Sub

        <Fact>
        Public Sub ATableAsHtmlHasItsFirstRowAsHeaderAndItsTextEncoded()
            Dim t As New Table With {.Title = "Bends"}
            t.SetTableSize(2, 2)
            t(0, 0).Text = "Circuit"
            t(0, 1).Text = "Count"
            t(1, 0).Text = "1.1 <A&B>"
            t(1, 1).Text = "4"
            Dim html = t.ToHtml()
            Assert.Contains("<h3>Bends</h3>", html)
            Assert.Contains("<tr><th>Circuit</th><th>Count</th></tr>", html)
            Assert.Contains("<tr><td>1.1 &lt;A&amp;B&gt;</td><td>4</td></tr>", html)
        End Sub

    End Class

End Namespace
