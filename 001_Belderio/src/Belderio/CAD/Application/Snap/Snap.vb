Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Application.Snap

    ''' <summary>
    ''' What a point snapped to.
    ''' </summary>
    Public Enum avSnapPointType
        ''' <summary>Nothing in reach: the point stays where it is.</summary>
        None = 0
        ''' <summary>A snap point (end point, corner, node).</summary>
        EndPoint
        ''' <summary>A point that ends the drawing.</summary>
        TerminationPoint
        ''' <summary>The middle of a snap vector.</summary>
        MidPoint
        ''' <summary>The crossing of two snap or apparent vectors.</summary>
        IntersectionPoint
        ''' <summary>The nearest point of a snap vector.</summary>
        NearestPoint
        ''' <summary>The nearest point of an apparent or secondary vector.</summary>
        ApparentPoint
        ''' <summary>The direction from the last point snapped to an angle step.</summary>
        AnglePoint
        ''' <summary>A grid point.</summary>
        GridPoint
        ''' <summary>A point inside a snap region.</summary>
        Region
    End Enum

    ''' <summary>
    ''' Where a point snapped: the snapped location, what it snapped to, the vector it lies on and
    ''' the offset from the raw point.
    ''' </summary>
    Public Class SnapResult

        Public Sub New(ByVal rawPoint As PointG)
            Me.RawPoint = rawPoint.Clone()
            Me.SnappedLocation = rawPoint.Clone()
            Me.SnapType = avSnapPointType.None
        End Sub

        ''' <summary>The point before snapping.</summary>
        Public Property RawPoint As PointG
        ''' <summary>The point after snapping (the raw point when nothing was in reach).</summary>
        Public Property SnappedLocation As PointG
        ''' <summary>What the point snapped to.</summary>
        Public Property SnapType As avSnapPointType
        ''' <summary>The vector the point snapped onto, or Nothing.</summary>
        Public Property SnappedVector As Vector
        ''' <summary>The region the point fell in, or Nothing.</summary>
        Public Property SnappedRegion As SnapRegion

        ''' <summary>True when the point moved onto something.</summary>
        Public ReadOnly Property IsSnapped As Boolean
            Get
                Return SnapType <> avSnapPointType.None
            End Get
        End Property

        ''' <summary>The move from the raw point to the snapped location.</summary>
        Public ReadOnly Property SnapOffset As Vector
            Get
                Return New Vector(RawPoint, SnappedLocation)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' An area a point snaps into: a point inside the polygon snaps to the polygon's centroid.
    ''' </summary>
    Public Class SnapRegion
        Private ReadOnly m_Polygon As Polygon

        Public Sub New(ByVal polygon As Polygon)
            m_Polygon = polygon
        End Sub

        ''' <summary>The area.</summary>
        Public ReadOnly Property Polygon As Polygon
            Get
                Return m_Polygon
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The geometry an operation or editor snaps to, and how.
    ''' </summary>
    Public Class SnapData
        ''' <summary>Points snapped to first (end points, corners).</summary>
        Public Property SnapPoints As New PointCollection
        ''' <summary>Points that end the drawing; snapped to like snap points.</summary>
        Public Property TerminationPoints As New PointCollection
        ''' <summary>Extra middle points; the middles of the snap vectors count too unless suppressed.</summary>
        Public Property MidPoints As New PointCollection
        ''' <summary>Vectors a point snaps onto (nearest point) and whose crossings are snapped to.</summary>
        Public Property SnapVectors As New VectorCollection
        ''' <summary>Guide lines: their crossings with each other and the snap vectors are snapped to, and points near them move onto them.</summary>
        Public Property ApparentVectors As New VectorCollection
        ''' <summary>Vectors snapped onto only when nothing else is in reach.</summary>
        Public Property SecondaryVectors As New VectorCollection
        ''' <summary>Regions a point inside snaps into.</summary>
        Public ReadOnly Property SnapItems As New List(Of SnapRegion)
        ''' <summary>The point being drawn from: with nothing else in reach, the direction from it snaps to the angle steps.</summary>
        Public Property PreviousPoint As PointG
        ''' <summary>When set, the snapped point is kept on the line through this vector.</summary>
        Public Property ConstraintVector As Vector
        ''' <summary>Only geometry inside the current viewport is snapped to.</summary>
        Public Property FilterToViewport As Boolean
        ''' <summary>With nothing in reach, the point goes to the nearest snap vector anyway.</summary>
        Public Property ForceSnapToNearest As Boolean
        ''' <summary>No grid snapping even when the grid is on.</summary>
        Public Property SuppressSnapToGrid As Boolean
        ''' <summary>The middles of the snap vectors are not snapped to.</summary>
        Public Property SuppressSnapToMidPoints As Boolean

        ''' <summary>A copy sharing the lists and points of this one (the lists may be replaced on the copy).</summary>
        Public Function ShallowClone() As SnapData
            Return DirectCast(Me.MemberwiseClone(), SnapData)
        End Function

        ''' <summary>Empties every list and drops the constraint.</summary>
        Public Sub Clear()
            SnapPoints.Clear()
            TerminationPoints.Clear()
            MidPoints.Clear()
            SnapVectors.Clear()
            ApparentVectors.Clear()
            SecondaryVectors.Clear()
            SnapItems.Clear()
            ConstraintVector = Nothing
            PreviousPoint = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Snaps points, vectors and polygons to the snap data, within the snap aperture (a number of
    ''' screen pixels, in drawing units at the current zoom). Regions come first, then points,
    ''' middles, crossings, the nearest point of a vector, guide lines and the grid.
    ''' </summary>
    Public NotInheritable Class SnapCalculator

        Private Sub New()
        End Sub

        ''' <summary>The snap aperture in drawing units at the current zoom.</summary>
        Public Shared Function CurrentWorldSnapSize() As Double
            Return App.AW.LengthInWorld(App.AW.Settings.SnapSettings.SNAPAPERATURERADIUSPIXELS)
        End Function

        ''' <summary>Snaps raw to data within the current aperture.</summary>
        Public Shared Function SnapPoint(ByVal data As SnapData, ByVal raw As PointG) As SnapResult
            Return SnapPoint(data, raw, CurrentWorldSnapSize())
        End Function

        ''' <summary>Snaps raw to data within aperture (drawing units).</summary>
        Public Shared Function SnapPoint(ByVal data As SnapData, ByVal raw As PointG, ByVal aperture As Double) As SnapResult
            Dim result As SnapResult = SnapPointUnconstrained(data, raw, aperture)
            If Not result.IsSnapped AndAlso data.PreviousPoint IsNot Nothing Then result = SnapToAngle(data.PreviousPoint, raw, aperture, result)
            If data.ConstraintVector IsNot Nothing AndAlso Not data.ConstraintVector.IsZeroLength Then
                ' The point is kept on the constraint line: the snapped spot is moved onto it.
                result.SnappedLocation = ProjectOnLine(data.ConstraintVector, result.SnappedLocation)
                If result.SnapType = avSnapPointType.None Then result.SnapType = avSnapPointType.ApparentPoint
                result.SnappedVector = data.ConstraintVector
            End If
            Return result
        End Function

        Private Shared Function SnapPointUnconstrained(ByVal data As SnapData, ByVal raw As PointG, ByVal aperture As Double) As SnapResult
            Dim result As New SnapResult(raw)
            Dim snapVectors = Visible(data, data.SnapVectors)

            ' Regions (a manifold's box) first: a click inside one means it, not a point or crossing of
            ' the circuits near it.
            For Each region In data.SnapItems
                If region.Polygon.IsPointInside(raw) Then
                    result.SnappedLocation = region.Polygon.Centroid
                    result.SnapType = avSnapPointType.Region
                    result.SnappedRegion = region
                    Return result
                End If
            Next

            ' Points.
            Dim points As New List(Of PointG)(Visible(data, data.SnapPoints))
            If TryNearestPoint(points, raw, aperture, result, avSnapPointType.EndPoint) Then Return result
            If TryNearestPoint(Visible(data, data.TerminationPoints), raw, aperture, result, avSnapPointType.TerminationPoint) Then Return result

            ' Middles.
            Dim mids As New List(Of PointG)(Visible(data, data.MidPoints))
            If Not data.SuppressSnapToMidPoints Then mids.AddRange(snapVectors.Select(Function(v) v.GetMidPoint()))
            If TryNearestPoint(mids, raw, aperture, result, avSnapPointType.MidPoint) Then Return result

            ' Crossings of the snap and guide vectors.
            Dim lines As New List(Of Vector)(snapVectors)
            lines.AddRange(Visible(data, data.ApparentVectors))
            Dim crossings As New List(Of PointG)
            For i = 0 To lines.Count - 1
                For j = i + 1 To lines.Count - 1
                    Dim p = lines(i).IntersectPoint(lines(j), True)
                    If p IsNot Nothing Then crossings.Add(p)
                Next
            Next
            If TryNearestPoint(crossings, raw, aperture, result, avSnapPointType.IntersectionPoint) Then Return result

            ' The nearest point of a vector, then of a guide or secondary vector.
            If TryNearestOnVectors(snapVectors, raw, aperture, result, avSnapPointType.NearestPoint) Then Return result
            Dim guides As New List(Of Vector)(Visible(data, data.ApparentVectors))
            guides.AddRange(Visible(data, data.SecondaryVectors))
            If TryNearestOnVectors(guides, raw, aperture, result, avSnapPointType.ApparentPoint) Then Return result

            If data.ForceSnapToNearest AndAlso TryNearestOnVectors(snapVectors, raw, Double.MaxValue, result, avSnapPointType.NearestPoint) Then Return result

            ' The grid.
            If Not data.SuppressSnapToGrid AndAlso App.AW.Settings.SnapSettings.SnapToGrid Then
                Dim size As Double = App.AW.Settings.SnapSettings.GridSize
                Dim floorplan = If(App.AW.CurrentDocument IsNot Nothing, App.AW.CurrentDocument.CurrentFloorplan, Nothing)
                If floorplan IsNot Nothing AndAlso (size > 0 OrElse floorplan.Grid.Spacing.ConvertTo(Units.UnitLength.Inches) > 0) Then
                    result.SnappedLocation = floorplan.Grid.NearestPoint(raw.X, raw.Y, size)
                    result.SnapType = avSnapPointType.GridPoint
                ElseIf size > 0 Then
                    result.SnappedLocation = New PointG(Math.Round(raw.X / size) * size, Math.Round(raw.Y / size) * size)
                    result.SnapType = avSnapPointType.GridPoint
                End If
            End If
            Return result
        End Function

        ''' <summary>
        ''' Snaps raw while drawing a polyline from lastPoint: to the snap data first; with nothing
        ''' in reach, the direction from lastPoint is turned to the nearest angle step when raw is
        ''' within the aperture of that direction.
        ''' </summary>
        Public Shared Function SnapPolylineDraw(ByVal data As SnapData, ByVal lastPoint As PointG, ByVal raw As PointG) As SnapResult
            Dim aperture = CurrentWorldSnapSize()
            Dim result = SnapPoint(data, raw, aperture)
            If result.IsSnapped OrElse lastPoint Is Nothing Then Return result
            Return SnapToAngle(lastPoint, raw, aperture, result)
        End Function

        ''' <summary>
        ''' The direction from fromPoint to raw turned to the nearest angle step, when raw is within
        ''' aperture of it; else result unchanged.
        ''' </summary>
        Private Shared Function SnapToAngle(ByVal fromPoint As PointG, ByVal raw As PointG, ByVal aperture As Double, ByVal result As SnapResult) As SnapResult
            Dim leg As New Vector(fromPoint, raw)
            If leg.IsZeroLength Then Return result
            Dim stepDegrees As Double = App.AW.Settings.SnapSettings.AngleSnapIncrement
            If stepDegrees <= 0 Then Return result
            Dim angle As Double = Math.Round(leg.AngleDegrees / stepDegrees) * stepDegrees * Math.PI / 180.0
            Dim onAngle = fromPoint.OffsetPolar(leg.Length * Math.Cos(leg.AngleRadians - angle), angle)
            If onAngle.DistancePointToPoint(raw) < aperture Then
                result.SnappedLocation = onAngle
                result.SnapType = avSnapPointType.AnglePoint
                result.SnappedVector = New Vector(fromPoint, onAngle)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Snaps a group of points moved together: each point is snapped and the one moving least
        ''' decides; its result is returned (its offset moves the group). With none in reach the
        ''' result of the first point is returned, unsnapped.
        ''' </summary>
        Public Shared Function SnapMultiplePoints(ByVal data As SnapData, ByVal points As IEnumerable(Of PointG)) As SnapResult
            Dim aperture = CurrentWorldSnapSize()
            Dim best As SnapResult = Nothing
            For Each p In points
                Dim r = SnapPoint(data, p, aperture)
                If best Is Nothing Then best = r
                If r.IsSnapped AndAlso (Not best.IsSnapped OrElse r.SnapOffset.Length < best.SnapOffset.Length) Then best = r
            Next
            If best Is Nothing Then best = New SnapResult(PointG.Origin)
            Return best
        End Function

        ''' <summary>
        ''' Snaps a moved vector onto the nearest target vector: the target whose nearest point lies
        ''' nearest the vector's middle (a target parallel to the vector first where two lie as near).
        ''' The result moves dragPoint by the offset from the middle to that point, and its
        ''' SnappedVector is the moved vector laid on the target there, turned to run the target's
        ''' way, or where the target is an edge of a closed ring of targets, the way the ring runs
        ''' anticlockwise (so a vector laid on any edge of a ring has the ring's inside on its left,
        ''' however the ring was drawn). With parallelOnly, only targets parallel to the vector are taken and the vector keeps
        ''' its direction, moved across onto the target's line. With no target, dragPoint and the
        ''' vector are returned unsnapped.
        ''' </summary>
        Public Shared Function SnapVectorOnToVectors(ByVal vector As Vector, ByVal dragPoint As PointG, ByVal targets As VectorCollection, Optional ByVal parallelOnly As Boolean = False) As SnapResult
            Dim result As New SnapResult(dragPoint)
            If vector Is Nothing Then Return result
            ' Unsnapped, the vector stays where it is.
            result.SnappedVector = vector.Clone()
            If vector.IsZeroLength OrElse targets Is Nothing Then Return result
            Dim bestDistance As Double = Double.MaxValue
            Dim mid = vector.GetMidPoint()
            Dim snappedTo As Vector = Nothing
            For Each target As Vector In targets.Cast(Of Vector)().OrderBy(Function(t) If(vector.IsParallelToVector(t), 0, 1))
                If target.IsZeroLength OrElse (parallelOnly AndAlso Not vector.IsParallelToVector(target)) Then Continue For
                Dim foot = If(parallelOnly, ProjectOnLine(target, mid), target.ClosestPointOnVector(mid))
                Dim d = foot.DistancePointToPoint(mid)
                If d < bestDistance Then
                    bestDistance = d
                    result.SnappedLocation = dragPoint.OffsetPoint(foot.X - mid.X, foot.Y - mid.Y)
                    Dim laid = vector.Clone()
                    laid.Translate(foot.X - mid.X, foot.Y - mid.Y)
                    If Not parallelOnly Then laid = New Vector(foot.OffsetPolar(vector.Length / 2, target.AngleRadians + Math.PI), foot.OffsetPolar(vector.Length / 2, target.AngleRadians))
                    result.SnappedVector = laid
                    result.SnapType = avSnapPointType.NearestPoint
                    snappedTo = target
                End If
            Next
            If Not parallelOnly AndAlso snappedTo IsNot Nothing AndAlso RingAreaSigned(snappedTo, targets) < 0 Then result.SnappedVector = result.SnappedVector.ReverseVector()
            Return result
        End Function

        ''' <summary>
        ''' Twice the signed area (positive anticlockwise) of the closed ring of targets that edge
        ''' belongs to, walked on from it through the targets each starting where the one before
        ''' ends; 0 where the walk does not come back round to edge.
        ''' </summary>
        Private Shared Function RingAreaSigned(ByVal edge As Vector, ByVal targets As VectorCollection) As Double
            Dim sum As Double = 0
            Dim current = edge
            For i = 0 To targets.Count
                sum += current.Point1.X * current.Point2.Y - current.Point2.X * current.Point1.Y
                If current.Point2.IsEqualTo(edge.Point1) Then Return sum
                Dim reached = current.Point2
                current = targets.Cast(Of Vector)().FirstOrDefault(Function(t) Not t.IsZeroLength AndAlso t.Point1.IsEqualTo(reached))
                If current Is Nothing Then Return 0
            Next
            Return 0
        End Function

        ''' <summary>
        ''' Snaps an edge being dragged: onto a parallel snap vector within the aperture, else by its
        ''' drag point.
        ''' </summary>
        Public Shared Function SnapEdge(ByVal data As SnapData, ByVal movedEdge As Vector, ByVal dragPoint As PointG, ByVal originalEdge As Vector) As SnapResult
            Dim onto = SnapVectorOnToVectors(movedEdge, dragPoint, Visible(data, data.SnapVectors).ToVectorCollection(), True)
            If onto.IsSnapped AndAlso onto.SnapOffset.Length < CurrentWorldSnapSize() Then Return onto
            Return SnapPoint(data, dragPoint)
        End Function

        ''' <summary>
        ''' Snaps a polygon being dragged by dragPoint: by its corners (the one moving least), else by
        ''' its edges; the result moves dragPoint by the snap offset.
        ''' </summary>
        Public Shared Function SnapPolygon2(ByVal data As SnapData, ByVal polygon As Polygon, ByVal dragPoint As PointG) As SnapResult
            Dim result As New SnapResult(dragPoint)
            Dim corners = SnapMultiplePoints(data, polygon.Points)
            Dim offset As Vector = Nothing
            If corners.IsSnapped Then
                offset = corners.SnapOffset
                result.SnapType = corners.SnapType
                result.SnappedVector = corners.SnappedVector
            Else
                Dim aperture = CurrentWorldSnapSize()
                Dim targets = Visible(data, data.SnapVectors).ToVectorCollection()
                For Each edge As Vector In polygon.EdgeVectors
                    Dim r = SnapVectorOnToVectors(edge, edge.GetMidPoint(), targets, True)
                    If r.IsSnapped AndAlso r.SnapOffset.Length < aperture AndAlso (offset Is Nothing OrElse r.SnapOffset.Length < offset.Length) Then
                        offset = r.SnapOffset
                        result.SnapType = r.SnapType
                        result.SnappedVector = r.SnappedVector
                    End If
                Next
            End If
            If offset IsNot Nothing Then result.SnappedLocation = dragPoint.OffsetPoint(offset.DeltaX, offset.DeltaY)
            Return result
        End Function

        ''' <summary>
        ''' The legs from the last defined point to target. When the leg turns back on the leg before
        ''' by more than maxTurnRadians, it is drawn as a return: a step of radius sideways, toward
        ''' raw, and then parallel back to target's level; else the single straight leg. Nothing
        ''' when no point is defined yet.
        ''' </summary>
        Public Shared Function SnapAutoReturnPolyline(ByVal definedPoints As PointCollection, ByVal target As PointG, ByVal maxTurnRadians As Double, ByVal radius As Double, ByVal raw As PointG) As VectorCollection
            If definedPoints Is Nothing OrElse definedPoints.Count = 0 Then Return Nothing
            Dim result As New VectorCollection
            Dim last = definedPoints.LastPoint
            Dim leg As New Vector(last, target)
            If definedPoints.Count < 2 OrElse leg.IsZeroLength Then
                result.Add(leg)
                Return result
            End If
            Dim before As New Vector(definedPoints(definedPoints.Count - 2), last)
            If before.IsZeroLength OrElse before.AngleBetween(leg) <= maxTurnRadians Then
                result.Add(leg)
                Return result
            End If
            ' The return: sideways by radius, to the side raw lies on, then on to target shifted alike.
            Dim side As Double = If(before.IsLeftTurn(raw), 1.0, -1.0)
            Dim normal = before.AngleRadians + side * Math.PI / 2
            Dim stepPoint = last.OffsetPolar(radius, normal)
            Dim endPoint = target.OffsetPolar(radius, normal)
            result.Add(New Vector(last, stepPoint))
            result.Add(New Vector(stepPoint, endPoint))
            Return result
        End Function

        ''' <summary>Unit-length vectors from the origin at each multiple of stepDegrees round the circle.</summary>
        Public Shared Function CreateSnapVectors(ByVal stepDegrees As Double) As VectorCollection
            Dim result As New VectorCollection
            If stepDegrees <= 0 Then Return result
            Dim a As Double = 0
            While a < 360.0 - 0.000001
                Dim r = a * Math.PI / 180.0
                result.Add(New Vector(0, 0, Math.Cos(r), Math.Sin(r)))
                a += stepDegrees
            End While
            Return result
        End Function

#Region "Helpers"
        Private Shared Function ProjectOnLine(ByVal line As Vector, ByVal p As PointG) As PointG
            Dim dx = line.DeltaX, dy = line.DeltaY
            Dim t = ((p.X - line.X1) * dx + (p.Y - line.Y1) * dy) / (dx * dx + dy * dy)
            Return New PointG(line.X1 + t * dx, line.Y1 + t * dy)
        End Function

        Private Shared Function TryNearestPoint(ByVal points As IEnumerable(Of PointG), ByVal raw As PointG, ByVal aperture As Double, ByVal result As SnapResult, ByVal type As avSnapPointType) As Boolean
            Dim best As PointG = Nothing
            Dim bestDistance = aperture
            For Each p In points
                Dim d = p.DistancePointToPoint(raw)
                If d < bestDistance Then
                    best = p
                    bestDistance = d
                End If
            Next
            If best Is Nothing Then Return False
            result.SnappedLocation = best.Clone()
            result.SnapType = type
            Return True
        End Function

        Private Shared Function TryNearestOnVectors(ByVal vectors As IEnumerable(Of Vector), ByVal raw As PointG, ByVal aperture As Double, ByVal result As SnapResult, ByVal type As avSnapPointType) As Boolean
            Dim best As PointG = Nothing
            Dim bestVector As Vector = Nothing
            Dim bestDistance = aperture
            For Each v In vectors
                Dim p = v.ClosestPointOnVector(raw)
                Dim d = p.DistancePointToPoint(raw)
                If d < bestDistance Then
                    best = p
                    bestVector = v
                    bestDistance = d
                End If
            Next
            If best Is Nothing Then Return False
            result.SnappedLocation = best
            result.SnappedVector = bestVector
            result.SnapType = type
            Return True
        End Function

        Private Shared Function Visible(ByVal data As SnapData, ByVal points As IEnumerable(Of PointG)) As IEnumerable(Of PointG)
            If Not data.FilterToViewport Then Return points
            Dim view = App.AW.VisibleWorldRectangle
            If view.IsEmpty Then Return points
            Return points.Where(Function(p) view.Contains(CSng(p.X), CSng(p.Y)))
        End Function

        Private Shared Function Visible(ByVal data As SnapData, ByVal vectors As IEnumerable(Of Vector)) As List(Of Vector)
            If Not data.FilterToViewport Then Return vectors.ToList()
            Dim view = App.AW.VisibleWorldRectangle
            If view.IsEmpty Then Return vectors.ToList()
            Return vectors.Where(Function(v) view.IntersectsWith(RectangleF.FromLTRB(CSng(Math.Min(v.X1, v.X2)), CSng(Math.Min(v.Y1, v.Y2)), CSng(Math.Max(v.X1, v.X2)) + 0.001F, CSng(Math.Max(v.Y1, v.Y2)) + 0.001F))).ToList()
        End Function
#End Region

    End Class

    Friend Module SnapExtensions
        <System.Runtime.CompilerServices.Extension>
        Friend Function ToVectorCollection(ByVal vectors As IEnumerable(Of Vector)) As VectorCollection
            Dim result As New VectorCollection
            For Each v In vectors
                result.Add(v)
            Next
            Return result
        End Function
    End Module

End Namespace
