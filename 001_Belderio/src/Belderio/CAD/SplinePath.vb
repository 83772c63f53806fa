Imports Belderio.CAD.Geometry

Namespace Belderio.CAD

    ''' <summary>A path that curves smoothly through its control points (flex pipe): a Catmull-Rom spline.</summary>
    <Serializable()>
    Public Class SplinePath
        Inherits PathBase

        ''' <summary>Straight pieces per span between two control points when tesselated.</summary>
        Public Const StepsPerSpan As Integer = 12

        ''' <summary>A curved path through the given control points.</summary>
        Public Sub New(ByVal controlPoints As IEnumerable(Of PointG))
            MyBase.New(controlPoints)
        End Sub

        ''' <summary>The curve as a polyline through the control points and StepsPerSpan - 1 points between each pair.</summary>
        Public Overrides Function Tesselate() As Polyline
            Dim pts As PointCollection = ControlPoints
            Dim pl As New Polyline
            If pts.Count < 3 Then
                pl.Points.AddPoints(pts.Clone)
                Return pl
            End If
            For i As Integer = 0 To pts.Count - 2
                Dim p0 As PointG = pts(Math.Max(i - 1, 0)), p1 As PointG = pts(i)
                Dim p2 As PointG = pts(i + 1), p3 As PointG = pts(Math.Min(i + 2, pts.Count - 1))
                For k As Integer = 0 To StepsPerSpan - 1
                    pl.Points.Add(CatmullRom(p0, p1, p2, p3, k / StepsPerSpan))
                Next
            Next
            pl.Points.Add(pts.LastPoint.Clone)
            Return pl
        End Function

        Private Shared Function CatmullRom(ByVal p0 As PointG, ByVal p1 As PointG, ByVal p2 As PointG, ByVal p3 As PointG, ByVal t As Double) As PointG
            Dim t2 As Double = t * t, t3 As Double = t2 * t
            Dim f = Function(a As Double, b As Double, c As Double, d As Double) 0.5 * (2 * b + (-a + c) * t + (2 * a - 5 * b + 4 * c - d) * t2 + (-a + 3 * b - 3 * c + d) * t3)
            Return New PointG(f(p0.X, p1.X, p2.X, p3.X), f(p0.Y, p1.Y, p2.Y, p3.Y), f(p0.Z, p1.Z, p2.Z, p3.Z))
        End Function

    End Class

End Namespace
