' Builds a back-and-forth tubing preview polyline that fills part of a room with passes parallel
' to a scan line, stepping one spacing at a time toward a cursor point. Init must run first: it
' records the floorplan, finds the room under the scan line's end, picks up a joist area when that
' room's panel puts tubing in joists, collects mask edges from the room and from obstacles, and
' vectorizes the path points. UpdatePoint, run for each cursor position, offsets copies of the
' scan line, clips each through ScanVectorAtFill and QueryFillForPerimeterOffsetFit, and joins the
' survivors with MakePolyline or MakePolylineJoist. The result is read through the polyline
' property and is Nothing after a runtime error.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application
Imports Belderio.CAD
Imports Belderio.CAD.Extensions
Imports Belderio.Radiant
Public Class CircuitFill

    Public Enum avLoopFillMode
        avLoopFillNoBounds = 0
        avLoopFillFloorplan = 1
        avLoopFillRoom = 2
    End Enum
    Public Enum avLoopFillReturnType
        avLoopFillFit = 0
        avLoopFillEven = 1
        avLoopFillOdd = 2
    End Enum
    Private m_Floorplan As FloorplanDrawing
    Private m_MaskRoom As IRadiantArea
    ''' <summary>
    ''' Edge vectors of the offset room outline and of every obstacle polygon; each offset scan line
    ''' is cut against these in ScanVectorAtFill.
    ''' </summary>
    Private m_MaskPoints As VectorCollection
    ''' <summary>
    ''' Segments built from the Init path points; set only when there is no joist area, and used to
    ''' stop each new pass one spacing short of where it crosses the path.
    ''' </summary>
    Private m_FillPoints As VectorCollection
    ''' <summary>
    ''' Room outline that passes must stay inside; m_MaskPolygons holds the polygons they must stay
    ''' out of.
    ''' </summary>
    Private m_MaskPolygon As Polygon
    Private m_MaskPolygons As PolygonCollection
    Private m_MaskJoist As JoistArea
    ''' <summary>
    ''' Zero or less means unresolved; UpdatePoint then fills it from the room layout or with 12,
    ''' and a joist area always replaces it with half the joist spacing.
    ''' </summary>
    Private m_Spacing As Double
    Private m_Fillet As Double
    Private m_Mode As avLoopFillMode
    Private m_Polyline As Polyline
    Private m_ScanVector As Vector
    Public Sub New(spacing As Double, fillet As Double)
        m_Spacing = spacing
        m_Fillet = fillet
    End Sub
    Public Property Spacing As Double
        Set(ByVal value As Double)
            m_Spacing = value
        End Set
        Get
            Return m_Spacing
        End Get
    End Property
    Public ReadOnly Property polyline As Polyline
        Get
            Return m_Polyline
        End Get
    End Property
    ''' <summary>
    ''' Must be called before UpdatePoint. The floorplan is stored first because FindRoomAtPoint
    ''' reads it; the room is found at the scan vector's Point2, while the joist area is looked up
    ''' at the last path point.
    ''' </summary>
    Public Sub Init(ByRef Floorplan As FloorplanDrawing, ByVal defpoints As PointCollection, vector As Vector)
        m_Floorplan = Floorplan
        m_Mode = avLoopFillMode.avLoopFillRoom
        m_MaskRoom = FindRoomAtPoint(vector.Point2)
        If m_MaskRoom IsNot Nothing AndAlso m_MaskRoom.RadiantPanel.RadiantPanel.IsTubingInJoists Then
            m_MaskJoist = Floorplan.JoistAreas.FindJoistAreaAtPoint(defpoints.LastPoint)
        End If
        m_ScanVector = vector
        If m_MaskJoist IsNot Nothing AndAlso m_MaskJoist.DrawVectors(1).IsParallelToVector(m_ScanVector) Then
        End If
        ' The mode is always set to room just above, so CreateRoomBoundary is the only branch that
        ' runs.
        Select Case m_Mode
            Case avLoopFillMode.avLoopFillRoom
                CreateRoomBoundary()
            Case avLoopFillMode.avLoopFillNoBounds
            Case avLoopFillMode.avLoopFillFloorplan
        End Select
        If m_MaskJoist Is Nothing Then
            m_FillPoints = defpoints.SequentialVectorization(False)
        End If
    End Sub
    ''' <summary>
    ''' Returns the first room in floorplan order whose boundary holds the point, so where rooms
    ''' overlap the earlier one wins; Nothing if none does.
    ''' </summary>
    Public Function FindRoomAtPoint(point As PointG) As IRadiantArea
        For Each roomentity In m_Floorplan.Rooms
            If roomentity.RoomBoundary.Polygon.IsPointInside(point, True) Then
                Return roomentity
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Rebuilds both masks from scratch on each call. Every existing circuit adds its perimeter
    ''' offset by spacing less 12, the room adds its outline offset by its wall offset in world
    ''' units, and each room object that forbids circuits below adds its outline offset by that same
    ''' amount, or by the spacing when no room was found.
    ''' </summary>
    Private Sub CreateRoomBoundary()
        m_MaskPolygons = New PolygonCollection
        m_MaskPoints = New VectorCollection
        For Each CircuitEach As Circuit In m_Floorplan.Circuits
            'Added -12 for overlapped pipes.
            m_MaskPolygons.Add(CircuitEach.PermimeterPolygon.GenerateCongruentPolygon(Spacing - 12, 2, True))
        Next
        Dim RoomBoundary As Double
        If m_MaskRoom IsNot Nothing Then
            RoomBoundary = m_MaskRoom.ParentDrawing.ConvertToWorld(m_MaskRoom.LayoutSettings.OffsetFromWalls)
            m_MaskPolygon = m_MaskRoom.Polygon.GenerateCongruentPolygon(RoomBoundary, 2, True)
            m_MaskPoints.Add(m_MaskPolygon.EdgeVectors)
        Else
            ' With no room the mask polygon stays Nothing: every split piece then fails
            ' ValidateIntersectPoint and the final inside test is skipped, so passes come back
            ' uncut.
            RoomBoundary = Spacing
        End If
        For Each r As RoomObject In m_Floorplan.RoomObjects
            If r.AllowCircuitsBelow = False Then
                m_MaskPolygons.Add(r.Polygon.GenerateCongruentPolygon(RoomBoundary, 1, True))
            End If
        Next
        m_MaskPoints.Add(m_MaskPolygons.EdgeVectors)
    End Sub
    ''' <summary>
    ''' Takes the pass ByRef and trims it in place against each fill path segment it crosses: Point1
    ''' moves to the crossing, then the pass is shortened by one spacing from the Point2 end so its
    ''' start sits one spacing clear of the path. A remaining length of 100 with spacing 12 becomes
    ''' 88; a length of 12 or less sets the pass to Nothing, which tells UpdatePoint to stop adding
    ''' passes.
    ''' </summary>
    Private Sub QueryFillForPerimeterOffsetFit(ByRef vector As Vector)
        If m_FillPoints IsNot Nothing Then
            For Each fillVector As Vector In m_FillPoints
                If fillVector.CanVectorsIntersect(vector) Then
                    Dim intersectPoint As PointG = fillVector.IntersectPoint(vector, True)
                    If intersectPoint IsNot Nothing Then
                        vector.Point1.SetEqualTo(intersectPoint)
                        If vector.Length <= m_Spacing Then
                            vector = Nothing
                            Exit For
                        End If
                        vector.SetLengthFromEndPoint(vector.Point2, vector.Length - m_Spacing)
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Cuts one pass against every mask edge in turn. At each crossing the current piece is split
    ''' in two and the valid piece whose midpoint is nearest the original scan line's Point1 is
    ''' kept; if neither is valid the piece is left as it was. The result is a clone, or Nothing
    ''' when a room outline exists and the piece's midpoint lies outside it, which ends the fill in
    ''' UpdatePoint.
    ''' </summary>
    Private Function ScanVectorAtFill(ByRef vector As Vector) As Vector
        Dim returnVector As Vector = Nothing
        Dim scanVector As Vector = vector
        If m_MaskPoints IsNot Nothing Then
            For Each vectorObject As Vector In m_MaskPoints
                Dim intersectionpoint As PointG = scanVector.IntersectExplicit(vectorObject)
                'Wasn't using the 1115 intersect mode method which prevents the scanvector where it is parallel to
                'an object vector at the same X or Y location from iterating past the last vector edge which is different
                'With  simple line, a parallel line would cause the object vector to be above or below the scan line 
                'and the intersect point to be nothing so the issue didn't arise
                'with polyline objects, a portions of a sequential vector path may be parallel to the scanline 
                'and collinear to a portion of the selection path with the end of the object vector on the scanline
                'but shouldn't in most cases collide with a point in the scan path. was coming into play
                'with recessed light objects and jack and jill boxes in wall unit
                'removed location where Vector null was terminator or case of jack and jill being in two wall units
                'and circuited from the other
                If intersectionpoint IsNot Nothing Then
                    Dim IntersectionPoints As VectorCollection = scanVector.SplitAtPoint(intersectionpoint)
                    ' Larger than any real distance, so the second piece wins whenever the first
                    ' was not valid.
                    Dim IntDistance As Double = 1.0E+99
                    If ValidateIntersectPoint(IntersectionPoints(0), m_MaskPolygon, m_MaskPolygons) Then
                        scanVector = IntersectionPoints(0)
                        IntDistance = m_ScanVector.Point1.DistancePointToPoint(IntersectionPoints(0).GetMidPoint)
                    End If
                    If ValidateIntersectPoint(IntersectionPoints(1), m_MaskPolygon, m_MaskPolygons) Then
                        If m_ScanVector.Point1.DistancePointToPoint(IntersectionPoints(1).GetMidPoint) < IntDistance Then
                            scanVector = IntersectionPoints(1)
                        End If
                    End If
                    If scanVector Is Nothing Then Return Nothing
                End If
            Next
        End If
        If m_MaskPolygon IsNot Nothing Then
            If m_MaskPolygon.IsPointInside(scanVector.GetMidPoint, True) Then
                returnVector = scanVector.Clone
            End If
        Else
            returnVector = scanVector.Clone
        End If
        Return returnVector
    End Function
    ''' <summary>
    ''' A piece is valid when its midpoint is inside the room outline or it crosses that outline,
    ''' and its midpoint is not inside any obstacle polygon; with no room outline nothing is valid.
    ''' </summary>
    Private Function ValidateIntersectPoint(ByRef vector As Vector, ByRef maskPolygon As Polygon, ByRef maskPolygons As PolygonCollection) As Boolean
        If maskPolygon Is Nothing Then
            Return False
        Else
            Dim bInside As Boolean = False
            If maskPolygon.IsPointInside(vector.GetMidPoint, True) Then
                bInside = True
            ElseIf maskPolygon.IntersectPoints(vector, False).Count > 0 Then
                bInside = True
            End If
            If bInside Then
                If Not maskPolygons.IsPointInside(vector.GetMidPoint, False) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Joins the passes in pairs into U-shaped loops: for passes ii and ii+1 the Point2 ends are
    ''' squared to each other, Point1 of ii is squared to Point1 of ii+3 in the next pair, and the
    ''' path runs out along ii+1 and back along ii. With three passes only the first pair is used.
    ''' Each corner gets a Tag string of the spacing divided by 1.1 or by 2.
    ''' </summary>
    Private Function MakePolylineJoist(ByRef VectorSet As VectorCollection) As Polyline
        Dim polyline1 As Polyline = New Polyline
        If VectorSet.Count > 1 Then
            For ii As Short = 0 To CShort(VectorSet.Count - 2) Step 2
                Me.ValidateVectorIntersect1(VectorSet(ii), VectorSet(ii + 1))
                If ii < VectorSet.Count - 3 Then
                    Me.ValidateVectorIntersect(VectorSet(ii), VectorSet(ii + 3))
                End If
                polyline1.AddPoint(VectorSet(ii + 1).Point1)
                VectorSet(ii + 1).Point1.Tag = CStr(Me.m_Spacing / 1.1)
                polyline1.AddPoint(VectorSet(ii + 1).Point2)
                VectorSet(ii + 1).Point2.Tag = CStr(Me.m_Spacing / 2)
                polyline1.AddPoint(VectorSet(ii).Point2)
                VectorSet(ii).Point2.Tag = CStr(Me.m_Spacing / 2)
                polyline1.AddPoint(VectorSet(ii).Point1)
                VectorSet(ii).Point1.Tag = CStr(Me.m_Spacing / 1.1)
            Next
        Else
            ' A single pass is drawn from its Point2 back to its Point1.
            polyline1.AddPoint(VectorSet(0).Point2)
            polyline1.AddPoint(VectorSet(0).Point1)
        End If
        Return polyline1
    End Function
    ''' <summary>
    ''' Joins the passes into one serpentine path: the first pass contributes its Point1, then
    ''' consecutive passes are linked alternately at their Point2 ends and their Point1 ends, and
    ''' the path finishes on the far end of the last pass. At each link one end is moved to lie
    ''' exactly one spacing from the other along the fill direction, so the connecting leg runs
    ''' across the passes; every point is then tagged with half the fillet.
    ''' </summary>
    Private Function MakePolyline(ByRef Vector_set As VectorCollection, ByRef AngleDirection As Double, ByRef startingVector As Vector) As Polyline
        Dim tempvec As New Vector
        Dim ReverseDirection As Double = AngleDirection - Math.PI
        Dim returnPolyline As New Polyline
        ' Not on a Double works on its Long value, so this flag alternates -1, 0, -1 and so on; -1
        ' links at Point1 and 0 at Point2. With passes A and B the path is A.P1, A.P2, B.P2, B.P1.
        Dim FirstLoopAngle As Double = -1
        Dim ShortestVector As Vector = Nothing
        For Each vector As Vector In Vector_set
            ' Point1 link: whichever start lies farther from startingVector sets the position, and
            ' the other is moved to one spacing beside it.
            If ShortestVector IsNot Nothing AndAlso FirstLoopAngle <> 0 Then
                Dim dist1 As Double = startingVector.DistancePerpendicularToPoint(vector.Point1)
                Dim dist2 As Double = startingVector.DistancePerpendicularToPoint(ShortestVector.Point1)
                If dist1 > dist2 Then
                    ShortestVector.Point1.SetEqualTo(vector.Point1.OffsetPolar(Me.m_Spacing, ReverseDirection))
                Else
                    vector.Point1.SetEqualTo(ShortestVector.Point1.OffsetPolar(Me.m_Spacing, AngleDirection))
                End If
                tempvec.Initialize(ShortestVector.Point1, vector.Point1)
                returnPolyline.AddPoint(ShortestVector.Point1.Clone)
                returnPolyline.AddPoint(vector.Point1.Clone)
            ElseIf ShortestVector IsNot Nothing AndAlso FirstLoopAngle = 0 Then
                Dim dist1 As Double = startingVector.DistancePerpendicularToPoint(vector.Point2)
                Dim dist2 As Double = startingVector.DistancePerpendicularToPoint(ShortestVector.Point2)
                If dist1 < dist2 Then
                    ShortestVector.Point2.SetEqualTo(vector.Point2.OffsetPolar(Me.m_Spacing, ReverseDirection))
                Else
                    vector.Point2.SetEqualTo(ShortestVector.Point2.OffsetPolar(Me.m_Spacing, AngleDirection))
                End If
                tempvec.Initialize(ShortestVector.Point2, vector.Point2)
                returnPolyline.AddPoint(ShortestVector.Point2.Clone)
                returnPolyline.AddPoint(vector.Point2.Clone)
            Else
                returnPolyline.AddPoint(vector.Point1.Clone)
            End If
            ShortestVector = vector
            FirstLoopAngle = Not FirstLoopAngle
        Next
        ' Not 0 is -1, which is true, so after an odd pass count the path ends at the last pass's
        ' Point2 and after an even count at its Point1.
        If Not FirstLoopAngle Then
            returnPolyline.AddPoint(ShortestVector.Point2.Clone)
        Else
            returnPolyline.AddPoint(ShortestVector.Point1.Clone)
        End If
        For Each p As PointG In returnPolyline.Points
            p.Tag = CStr(m_Fillet / 2)
        Next
        Return returnPolyline
    End Function

    ''' <summary>
    ''' Squares the Point1 ends of two passes: if the foot of offsetvector.Point1 falls on
    ''' targetvector, the target's Point1 moves there; otherwise offsetvector's Point1 moves to the
    ''' foot of the target's Point1.
    ''' </summary>
    Private Sub ValidateVectorIntersect(ByRef targetvector As Vector, ByRef offsetvector As Vector)
        Dim perpPnt As PointG = targetvector.PointPerpendicularToPoint(offsetvector.Point1)

        If targetvector.IsPointOnVector(perpPnt, -1) Then
            targetvector.Point1.SetEqualTo(perpPnt)
        Else
            offsetvector.Point1.SetEqualTo(offsetvector.PointPerpendicularToPoint(targetvector.Point1))
        End If
    End Sub
    ''' <summary>
    ''' Same squaring as ValidateVectorIntersect, applied to the Point2 ends.
    ''' </summary>
    Private Sub ValidateVectorIntersect1(ByRef targetvector As Vector, ByRef offsetvector As Vector)
        Dim perpPnt As PointG = targetvector.PointPerpendicularToPoint(offsetvector.Point2)
        If targetvector.IsPointOnVector(perpPnt, -1) Then
            targetvector.Point2.SetEqualTo(perpPnt)
        Else
            offsetvector.Point2.SetEqualTo(offsetvector.PointPerpendicularToPoint(targetvector.Point2))
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the preview for a cursor point and must follow Init. The passes are the scan line
    ''' offset toward the cursor's side by 0, 1, 2 and more spacings, starting at -1 with a joist
    ''' area; each is clipped and trimmed, and the first one that comes back Nothing ends the run.
    ''' </summary>
    Public Sub UpdatePoint(ByRef POint As PointG)
        Dim cvector As New VectorCollection
        Dim cpl As Polyline
        Dim fillDirection As Double

        'Added when selection bar brought in scaling based on scroll direction.
        'May require some more changes in the future.
        On Error GoTo ErrorHandler
        ' Resolves the spacing: a joist area always forces half its world spacing; otherwise a
        ' value of zero or less takes the room's layout spacing in world units, or 12 with no
        ' room.
        If m_MaskJoist Is Nothing Then
            If m_Spacing <= 0 Then
                If m_MaskRoom IsNot Nothing Then
                    m_Spacing = m_MaskRoom.ParentDrawing.ConvertToWorld(m_MaskRoom.LayoutSettings.Spacing)
                Else
                    m_Spacing = 12
                End If
            End If
        Else
            m_Spacing = Me.m_MaskJoist.SpacingWorld / 2
        End If
        Dim tempvec1 As New Vector
        Dim offsetDistance As Double = m_ScanVector.DistancePerpendicularToPoint(POint)
        ' The fill runs a quarter turn from the scan line toward whichever side the cursor lies
        ' on.
        If m_ScanVector.IsLeftTurn(POint) Then
            fillDirection = m_ScanVector.AngleRadians + Math.PI / 2
        Else
            fillDirection = m_ScanVector.AngleRadians - Math.PI / 2
        End If

        ' The scan line turned a quarter turn about its Point1 gives MakePolyline a reference line
        ' across the passes for comparing end positions.
        tempvec1 = m_ScanVector.Clone
        tempvec1.Rotate(tempvec1.Point1, Math.PI / 2)
        Dim fillreturnreturnstyle As avLoopFillReturnType
        ' A cursor nearer Point1 asks for an even pass count, otherwise odd; the trim after the
        ' loop enforces this so the serpentine ends on the cursor's end of the scan line.
        If POint.DistancePointToPoint(m_ScanVector.Point1) < POint.DistancePointToPoint(m_ScanVector.Point2) Then
            fillreturnreturnstyle = avLoopFillReturnType.avLoopFillEven
        Else
            fillreturnreturnstyle = avLoopFillReturnType.avLoopFillOdd
        End If
        'Condition could be removed in favor of running the first iteration regardless but would occur twice for 
        'scanline vector perpendicular. makes this process more eficient.

        'A new offsetDistance change was required to fix the 2015 1117 update. seems as perpendicular 
        'vector results in rotction about point 1 but offsetting toward point2 due to fillirection result requires the scan to begin 
        ' a increment ahead by adding one to prevent ssituation of overlap
        Dim returnvector As Vector
        ' Example: a cursor 50 from the scan line with spacing 12 gives Int(4.17) + 1 = 5, so
        ' offsets 0, 12 up to 60 are tried, one step beyond the cursor.
        For ii As Short = If(Me.m_MaskJoist Is Nothing, CShort(0), CShort(-1)) To CShort(Int(offsetDistance / Spacing) + 1)
            Dim tempvec As Vector = m_ScanVector.Clone
            tempvec.OffsetPolar(ii * m_Spacing, fillDirection)
            If Me.m_Mode <> avLoopFillMode.avLoopFillNoBounds Then
                returnvector = Me.ScanVectorAtFill(tempvec)
            Else
                returnvector = tempvec
            End If

            If returnvector Is Nothing Then
                Exit For
                'added condition stopping joistarea fill from fitting closer to the wall than the static spacing of field values
            ElseIf ii <> 0 Then
                Me.QueryFillForPerimeterOffsetFit(returnvector)
            End If
            If returnvector Is Nothing Then
                Exit For
            Else
                cvector.Add(returnvector)
            End If
        Next
        If cvector.Count > 1 Then
            ' Drops the last pass when the count's parity differs from the requested one; with 5
            ' passes and an even request, 4 remain.
            If cvector.Count Mod 2 = 0 Then
                If fillreturnreturnstyle = avLoopFillReturnType.avLoopFillOdd Then cvector.Remove(cvector.LastVector)
            Else
                If fillreturnreturnstyle = avLoopFillReturnType.avLoopFillEven Then cvector.Remove(cvector.LastVector)
            End If
            ' Without a joist area the passes become a single serpentine; with one they become
            ' paired U loops.
            If Me.m_MaskJoist Is Nothing Then
                cpl = MakePolyline(cvector, fillDirection, tempvec1)
            Else
                cpl = MakePolylineJoist(cvector)
            End If
        Else
            ' Fewer than two passes gives a one-point polyline at the cursor.
            cpl = New Polyline
            cpl.AddPoint(POint)
        End If

        Me.m_Polyline = cpl
        Exit Sub
' Any runtime error from the steps above leaves polyline as Nothing instead of raising to the
' caller.
ErrorHandler:
        Me.m_Polyline = Nothing
        Exit Sub
    End Sub
End Class
