Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry

Namespace LoopLayout

    ''' <summary>
    ''' The outline circuits are laid out in, and the frame the patterns lay them out in: across the
    ''' area from its circuit entry, turned by the layout settings' quarter turns and mirrored.
    ''' World units are inches.
    ''' </summary>
    Public Class CircuitLayout

        ''' <summary>
        ''' The area's outline brought in by the layout settings' offset from the walls (its
        ''' straight runs merged when the settings straighten it). Nothing without an outline; the
        ''' outline as it is when the offset leaves nothing.
        ''' </summary>
        Public Shared Function GetLoopPolygon(area As ICircuitLayoutArea, entry As CircuitEntry) As GeneralPolygon
            If area Is Nothing OrElse area.Polygon Is Nothing Then Return Nothing
            Dim settings = If(entry IsNot Nothing, entry.LayoutSettings, area.LayoutSettings)
            Dim outline As Polygon = area.Polygon.Clone()
            If settings IsNot Nothing AndAlso settings.OffsetFromWalls IsNot Nothing Then
                Dim offset = settings.OffsetFromWalls.ConvertTo(Belderio.Units.UnitLength.Inches)
                If offset > 0 Then
                    Dim shrunk = outline.ShrinkPolygon(offset)
                    If shrunk IsNot Nothing AndAlso shrunk.Points.Count > 2 AndAlso shrunk.Area > 0 Then outline = shrunk
                End If
            End If
            outline.RemoveDuplicatePoints()
            If settings IsNot Nothing AndAlso settings.StraightenPolygon Then outline.RemoveCollinearPoints()
            Return New GeneralPolygon(outline)
        End Function

        ''' <summary>
        ''' The outline with its nearly straight corners dropped (those turning less than
        ''' straightFactor degrees) and its other corners cut back by curveFactor along both edges
        ''' (where both edges are long enough). Corners within curveFactor of keepPoint (the circuit
        ''' entry) stay as they are. Holes are kept.
        ''' </summary>
        Public Shared Function SmoothPolygon(polygon As GeneralPolygon, curveFactor As Double, straightFactor As Double, keepPoint As PointG) As GeneralPolygon
            Dim pts = polygon.OuterPolygon.Points
            Dim n = pts.Count
            If n < 4 Then Return polygon.Clone()
            Dim kept As New List(Of PointG)
            For i = 0 To n - 1
                Dim prev = pts((i + n - 1) Mod n), cur = pts(i), nxt = pts((i + 1) Mod n)
                If TurnDegrees(prev, cur, nxt) >= straightFactor Then kept.Add(cur)
            Next
            If kept.Count < 3 Then Return polygon.Clone()
            Dim result As New List(Of PointG)
            Dim m = kept.Count
            For i = 0 To m - 1
                Dim prev = kept((i + m - 1) Mod m), cur = kept(i), nxt = kept((i + 1) Mod m)
                Dim toPrev = cur.DistancePointToPoint(prev), toNext = cur.DistancePointToPoint(nxt)
                Dim nearEntry = keepPoint IsNot Nothing AndAlso cur.DistancePointToPoint(keepPoint) <= curveFactor
                If curveFactor <= 0 OrElse nearEntry OrElse toPrev < 2 * curveFactor OrElse toNext < 2 * curveFactor Then
                    result.Add(cur.Clone())
                Else
                    result.Add(PointToward(cur, prev, curveFactor))
                    result.Add(PointToward(cur, nxt, curveFactor))
                End If
            Next
            Return New GeneralPolygon(New Polygon(result), polygon.Holes)
        End Function

        ''' <summary>How far the path turns at cur, in degrees (0 straight on, 180 straight back).</summary>
        Private Shared Function TurnDegrees(prev As PointG, cur As PointG, nxt As PointG) As Double
            Dim ax = cur.X - prev.X, ay = cur.Y - prev.Y, bx = nxt.X - cur.X, by = nxt.Y - cur.Y
            Dim la = Math.Sqrt(ax * ax + ay * ay), lb = Math.Sqrt(bx * bx + by * by)
            If la = 0 OrElse lb = 0 Then Return 0
            Dim c = Math.Max(-1.0, Math.Min(1.0, (ax * bx + ay * by) / (la * lb)))
            Return Math.Acos(c) * 180 / Math.PI
        End Function

        Private Shared Function PointToward(fromPoint As PointG, toPoint As PointG, distance As Double) As PointG
            Dim d = fromPoint.DistancePointToPoint(toPoint)
            Return New PointG(fromPoint.X + (toPoint.X - fromPoint.X) * distance / d, fromPoint.Y + (toPoint.Y - fromPoint.Y) * distance / d)
        End Function

    End Class

    ''' <summary>
    ''' A frame across an area: s runs along the circuit entry, t into the area, both turned by the
    ''' layout settings' quarter turns; s is reversed for a mirrored layout.
    ''' </summary>
    Friend Class LayoutFrame
        Private ReadOnly m_Origin As PointG
        Private ReadOnly m_UX, m_UY, m_NX, m_NY As Double

        ''' <summary>The frame of region seen from entry (or from the region's lower left side without an entry).</summary>
        Public Sub New(region As GeneralPolygon, entry As CircuitEntry, settings As CircuitLayoutSettings)
            Dim ux = 1.0, uy = 0.0
            If entry IsNot Nothing AndAlso entry.Vector IsNot Nothing AndAlso entry.Vector.Length > 0 Then
                m_Origin = entry.Vector.GetMidPoint()
                ux = entry.Vector.DeltaX / entry.Vector.Length
                uy = entry.Vector.DeltaY / entry.Vector.Length
            Else
                Dim box = region.OuterPolygon.Points
                m_Origin = New PointG(box.Min(Function(p) p.X), box.Min(Function(p) p.Y))
            End If
            Dim nx = -uy, ny = ux
            ' t runs into the area: toward the side of the entry's line its outline lies on (the
            ' outline is brought in from the walls, so it does not reach the entry).
            If region.OuterPolygon.Points.Sum(Function(p) (p.X - m_Origin.X) * nx + (p.Y - m_Origin.Y) * ny) < 0 Then
                nx = -nx : ny = -ny
            End If
            Dim turns = If(settings Is Nothing, 0, ((settings.RotationCount Mod 4) + 4) Mod 4)
            For i = 1 To turns
                Dim oux = ux, ouy = uy, onx = nx, ony = ny
                ux = onx : uy = ony
                nx = -oux : ny = -ouy
            Next
            If settings IsNot Nothing AndAlso settings.IsMirrored Then ux = -ux : uy = -uy
            m_UX = ux : m_UY = uy : m_NX = nx : m_NY = ny
        End Sub

        Public Function S(p As PointG) As Double
            Return (p.X - m_Origin.X) * m_UX + (p.Y - m_Origin.Y) * m_UY
        End Function

        Public Function T(p As PointG) As Double
            Return (p.X - m_Origin.X) * m_NX + (p.Y - m_Origin.Y) * m_NY
        End Function

        Public Function ToWorld(s As Double, t As Double) As PointG
            Return New PointG(m_Origin.X + s * m_UX + t * m_NX, m_Origin.Y + s * m_UY + t * m_NY)
        End Function
    End Class

End Namespace
