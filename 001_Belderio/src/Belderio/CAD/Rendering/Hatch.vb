Imports System.Collections.ObjectModel
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Namespace Belderio.CAD

    ''' <summary>
    ''' One line family of a hatch pattern, as in a .pat file: lines at Angle (degrees) through
    ''' the origin X, Y, each next line shifted DeltaX along and DeltaY across the line, drawn
    ''' with the dash list (positive dash, negative gap, 0 dot; empty for a solid line).
    ''' </summary>
    Public Class HatchItem
        Public Property Angle As Double
        Public Property X As Double
        Public Property Y As Double
        Public Property DeltaX As Double
        Public Property DeltaY As Double
        Public Property Dashes As Double()
    End Class

    ''' <summary>The line families of a hatch pattern.</summary>
    Public Class HatchItemCollection
        Inherits Collection(Of HatchItem)

        ''' <summary>Adds a line family.</summary>
        Public Function AddNew(ByVal angle As Double, ByVal x As Double, ByVal y As Double, ByVal deltaX As Double, ByVal deltaY As Double, ByVal dashes As Double()) As HatchItem
            Dim item As New HatchItem With {.Angle = angle, .X = x, .Y = y, .DeltaX = deltaX, .DeltaY = deltaY, .Dashes = If(dashes, New Double() {})}
            Add(item)
            Return item
        End Function
    End Class

    ''' <summary>A named hatch pattern.</summary>
    Public Class HatchPattern
        ''' <summary>The pattern name.</summary>
        Public Property Name As String = String.Empty
        ''' <summary>The line families.</summary>
        Public ReadOnly Property HatchItems As New HatchItemCollection

        ''' <summary>
        ''' Reads the first pattern of a .pat file: a "*NAME, description" line, then one line
        ''' family a line ("angle, x, y, dx, dy[, dashes]"); ";" starts a comment.
        ''' </summary>
        Public Sub Load(ByVal filename As String)
            HatchItems.Clear()
            Dim inv = Globalization.CultureInfo.InvariantCulture
            Dim started As Boolean = False
            For Each raw As String In IO.File.ReadAllLines(filename)
                Dim line As String = raw.Split(";"c)(0).Trim
                If line.Length = 0 Then Continue For
                If line.StartsWith("*") Then
                    If started Then Exit For
                    started = True
                    Name = line.Substring(1).Split(","c)(0).Trim
                ElseIf started Then
                    Dim v As Double() = line.Split(","c).Select(Function(s) Double.Parse(s.Trim, inv)).ToArray
                    If v.Length < 5 Then Throw New IO.InvalidDataException("A hatch line needs angle, origin and offset: " & line)
                    HatchItems.AddNew(v(0), v(1), v(2), v(3), v(4), v.Skip(5).ToArray)
                End If
            Next
            If Not started Then Throw New IO.InvalidDataException(filename & " holds no hatch pattern.")
        End Sub
    End Class

    ''' <summary>Turns hatch patterns into lines.</summary>
    Public NotInheritable Class Hatch

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The pattern's lines clipped to the inside of the polygon (even-odd), the pattern
        ''' sizes multiplied by scale.
        ''' </summary>
        Public Shared Function VectorizeHatch(ByVal polygon As Polygon, ByVal pattern As HatchPattern, Optional ByVal scale As Double = 1) As EntityList2D
            Dim result As New EntityList2D
            Dim pts As PointG() = polygon.Points.ToArray
            If pts.Length < 3 Then Return result
            For Each item As HatchItem In pattern.HatchItems
                If item.DeltaY = 0 Then Continue For
                Dim a As Double = item.Angle * Math.PI / 180
                ' u along the lines, n across them
                Dim ux As Double = Math.Cos(a), uy As Double = Math.Sin(a)
                Dim nx As Double = -uy, ny As Double = ux
                Dim ox As Double = item.X * scale, oy As Double = item.Y * scale
                Dim dy As Double = item.DeltaY * scale, dx As Double = item.DeltaX * scale
                ' Range of line numbers crossing the polygon.
                Dim across = pts.Select(Function(p) ((p.X - ox) * nx + (p.Y - oy) * ny) / dy)
                Dim kMin As Integer = CInt(Math.Ceiling(across.Min)), kMax As Integer = CInt(Math.Floor(across.Max))
                If kMax - kMin > 10000 Then Continue For
                For k As Integer = kMin To kMax
                    ' Base point of line k.
                    Dim bx As Double = ox + k * (dx * ux + dy * nx), by As Double = oy + k * (dx * uy + dy * ny)
                    For Each seg As Double() In ClipLine(pts, bx, by, ux, uy)
                        AddDashes(result, item.Dashes, scale, bx, by, ux, uy, seg(0), seg(1))
                    Next
                Next
            Next
            Return result
        End Function

        ''' <summary>The parameter ranges where the line b + t u lies inside the polygon.</summary>
        Private Shared Function ClipLine(ByVal pts As PointG(), ByVal bx As Double, ByVal by As Double, ByVal ux As Double, ByVal uy As Double) As List(Of Double())
            Dim ts As New List(Of Double)
            For i As Integer = 0 To pts.Length - 1
                Dim p As PointG = pts(i), q As PointG = pts((i + 1) Mod pts.Length)
                Dim ex As Double = q.X - p.X, ey As Double = q.Y - p.Y
                Dim den As Double = ux * ey - uy * ex
                If Math.Abs(den) < 0.000000001 Then Continue For
                ' Solve b + t u = p + s e.
                Dim t As Double = ((p.X - bx) * ey - (p.Y - by) * ex) / den
                Dim s As Double = ((p.X - bx) * uy - (p.Y - by) * ux) / den
                ' Half-open edges so that a line through a vertex counts it once.
                If s >= 0 And s < 1 Then ts.Add(t)
            Next
            ts.Sort()
            Dim result As New List(Of Double())
            For i As Integer = 0 To ts.Count - 2 Step 2
                If ts(i + 1) > ts(i) Then result.Add(New Double() {ts(i), ts(i + 1)})
            Next
            Return result
        End Function

        ''' <summary>Adds the dashed pieces of the line between t0 and t1, the dash phase counted from the base point.</summary>
        Private Shared Sub AddDashes(ByVal result As EntityList2D, ByVal dashes As Double(), ByVal scale As Double, ByVal bx As Double, ByVal by As Double, ByVal ux As Double, ByVal uy As Double, ByVal t0 As Double, ByVal t1 As Double)
            Dim period As Double = If(dashes Is Nothing, 0, dashes.Sum(Function(d) Math.Abs(d)) * scale)
            If period <= 0 Then
                result.Add(New CADLine(bx + t0 * ux, by + t0 * uy, bx + t1 * ux, by + t1 * uy))
                Return
            End If
            Dim start As Double = Math.Floor(t0 / period) * period
            Do While start < t1
                Dim pos As Double = start
                For Each d As Double In dashes
                    Dim len As Double = Math.Abs(d) * scale
                    If d >= 0 Then
                        Dim a As Double = Math.Max(pos, t0), b As Double = Math.Min(pos + len, t1)
                        If b > a Or (d = 0 And pos >= t0 And pos <= t1) Then result.Add(New CADLine(bx + a * ux, by + a * uy, bx + b * ux, by + b * uy))
                    End If
                    pos += len
                Next
                start += period
            Loop
        End Sub
    End Class

End Namespace
