Namespace Belderio.Radiant.OxyPlot

    ''' <summary>
    ''' Contour lines of a grid of values by the CONREC method (P. Bourke, 1987): each grid cell is
    ''' split into four triangles about its centre and each contour level crossing a triangle
    ''' gives one line segment, found by linear interpolation along its edges.
    ''' </summary>
    Public NotInheritable Class Conrec

        ''' <summary>
        ''' Receives one segment (x1, y1)-(x2, y2) of the contour at level z.
        ''' </summary>
        Public Delegate Sub ContourHandler(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z As Double)

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Passes renderer the segments of every level in z through the values d(i, j) at the
        ''' grid points (x(i), y(j)).
        ''' </summary>
        Public Shared Sub Contour(ByVal d As Double(,), ByVal x As Double(), ByVal y As Double(), ByVal z As Double(), ByVal renderer As ContourHandler)
            Dim h(4) As Double, xh(4) As Double, yh(4) As Double
            For i As Integer = 0 To x.Length - 2
                For j As Integer = 0 To y.Length - 2
                    Dim corners = {d(i, j), d(i, j + 1), d(i + 1, j), d(i + 1, j + 1)}
                    Dim dmin As Double = corners.Min(), dmax As Double = corners.Max()
                    For Each level As Double In z
                        If level < dmin OrElse level > dmax Then Continue For
                        ' Point 0 is the cell centre, 1 to 4 its corners counter-clockwise.
                        h(1) = d(i, j) - level : xh(1) = x(i) : yh(1) = y(j)
                        h(2) = d(i + 1, j) - level : xh(2) = x(i + 1) : yh(2) = y(j)
                        h(3) = d(i + 1, j + 1) - level : xh(3) = x(i + 1) : yh(3) = y(j + 1)
                        h(4) = d(i, j + 1) - level : xh(4) = x(i) : yh(4) = y(j + 1)
                        h(0) = (h(1) + h(2) + h(3) + h(4)) / 4
                        xh(0) = (x(i) + x(i + 1)) / 2 : yh(0) = (y(j) + y(j + 1)) / 2
                        For m As Integer = 1 To 4
                            Dim m2 As Integer = If(m = 4, 1, m + 1)
                            Triangle(0, m, m2, h, xh, yh, level, renderer)
                        Next
                    Next
                Next
            Next
        End Sub

        ' The segment where the level crosses triangle (a, b, c), if it does.
        Private Shared Sub Triangle(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal h As Double(), ByVal xh As Double(), ByVal yh As Double(), ByVal level As Double, ByVal renderer As ContourHandler)
            Dim pts As New List(Of PointF)
            For Each edge In {New Integer() {a, b}, New Integer() {b, c}, New Integer() {c, a}}
                Dim p As Integer = edge(0), q As Integer = edge(1)
                If (h(p) > 0 AndAlso h(q) <= 0) OrElse (h(p) <= 0 AndAlso h(q) > 0) Then
                    Dim f As Double = h(p) / (h(p) - h(q))
                    pts.Add(New PointF(CSng(xh(p) + f * (xh(q) - xh(p))), CSng(yh(p) + f * (yh(q) - yh(p)))))
                End If
            Next
            If pts.Count = 2 Then renderer(pts(0).X, pts(0).Y, pts(1).X, pts(1).Y, level)
        End Sub

    End Class

    ''' <summary>
    ''' Colours for values on a scale: blue at the minimum through cyan, green and yellow to red
    ''' at the maximum.
    ''' </summary>
    Public Class ColorHeatMap

        Private Shared ReadOnly s_Stops As Color() = {Color.Blue, Color.Cyan, Color.Lime, Color.Yellow, Color.Red}

        ''' <summary>Opacity of the colours (0 to 255).</summary>
        Public Property Alpha As Integer = 255

        ''' <summary>The colour of value on the scale from min to max (clamped to its ends).</summary>
        Public Function GetColorForValue(ByVal value As Double, ByVal min As Double, ByVal max As Double) As Color
            Dim f As Double = If(max > min, (value - min) / (max - min), 0.0)
            f = Math.Min(1.0, Math.Max(0.0, f)) * (s_Stops.Length - 1)
            Dim i As Integer = Math.Min(s_Stops.Length - 2, CInt(Math.Floor(f)))
            Dim t As Double = f - i
            Dim a As Color = s_Stops(i), b As Color = s_Stops(i + 1)
            Return Color.FromArgb(Alpha, CInt(a.R + (CInt(b.R) - a.R) * t), CInt(a.G + (CInt(b.G) - a.G) * t), CInt(a.B + (CInt(b.B) - a.B) * t))
        End Function

    End Class

End Namespace
