' Drags a set of floor-heating circuit vectors. Init classifies the vectors and picks a drag mode,
' each UpdateDragPoint call rebuilds a preview from a working copy, and ApplyTransform writes the
' result back onto the vectors passed to Init. Parallel runs lying side by side, and sets that are
' not all parallel, move freely with the direction snapping to the circuit's own angles. A single
' vector, or parallel runs that are not side by side, are pushed perpendicular to themselves,
' snapped to nearby lines and trimmed at room and obstacle edges. Calls must come in the order
' Init, UpdateDragPoint, ApplyTransform, and translate mode also needs SnapVectors set first.
Imports Belderio.CAD
Imports Belderio.Radiant
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document.DrawingEntities
Imports System.Collections.ObjectModel
''' <summary>
''' Class to process the dragging of floor heating circuit
''' </summary>
Public Class DragCircuitVectors
    Private Enum avVectorDragMode
        avVectorDragModeNone = 0
        avVectorDragModeTranslate = 1
        avVectorDragModeScale = 2
        avVectorDragModeMove = 3
    End Enum
    Private oFloorplan As FloorplanDrawing
    Private oVectors As VectorCollection 'original vectors, not moved
    Private oVectorsMoved As VectorCollection 'original vectors, moved by the drag but not usually translated
    Private oVectorBoundary As VectorCollection
    Private oStartPOint As PointG
    Private oConstraintVector As Vector
    ''' <summary>
    ''' Preview output: in translate mode it holds three entries per source vector (start sweep,
    ''' moved vector, end sweep); in move mode it holds just the moved vector.
    ''' </summary>
    Private DragVectorsTranslatedMoved As VectorCollection
    ''' <summary>
    ''' Holds one moved vector per source vector, in the same order, so ApplyTransform can match
    ''' them by position.
    ''' </summary>
    Private DragVectorsTranslated As VectorCollection
    Private oFillMode As CircuitFill.avLoopFillMode
    ''' <summary>
    ''' Stays None (zero) until Init chooses Translate or Move; UpdateDragPoint ignores points while
    ''' it is None.
    ''' </summary>
    Private oDragMode As avVectorDragMode
    ''' <summary>
    ''' Directions that move-mode drags snap to: each distinct circuit angle and that angle plus a
    ''' right angle.
    ''' </summary>
    Private ConstraintAngles As Collection(Of Double)
    'tolerance within which to snap to another line (e.g. boundary line
    Private dTolerance As Double = 1.0#
    ''' <summary>
    '''perimeter collection
    ''' </summary>
    Private oSnapVectors As VectorCollection
    ''' <summary>
    ''' Original drag vectors
    ''' </summary>
    Public ReadOnly Property DragVectors() As VectorCollection
        Get
            Return oVectors
        End Get
    End Property
    Public WriteOnly Property SnapTolerance() As Double
        Set(ByVal Value As Double)
            dTolerance = Value
        End Set
    End Property
    Public WriteOnly Property SnapVectors() As VectorCollection
        Set(ByVal Value As VectorCollection)
            oSnapVectors = Value
        End Set
    End Property
    ''' <summary>
    ''' Drag vectors translated so as not to overlap previous cct
    ''' </summary>
    Public ReadOnly Property TranslatedVectors() As VectorCollection
        Get
            ' Nothing until the first UpdateDragPoint call, and replaced by every later call.
            Return DragVectorsTranslatedMoved
        End Get
    End Property
    Public Sub ApplyTransform()
        ' Collections are indexed from 1, as Init's use of item 1 also shows.
        Dim iDragVector As Short = 1
        ' If no drag update has happened yet, the vectors are left unchanged.
        If Not DragVectorsTranslated Is Nothing Then
            For Each oVector As Vector In DragVectorsTranslated
                ' Endpoints are copied into the existing vector objects, so the collection passed
                ' to Init sees the change.
                oVectors(iDragVector).Point1.SetEqualTo(oVector.Point1)
                oVectors(iDragVector).Point2.SetEqualTo(oVector.Point2)
                iDragVector = iDragVector + 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' Compares each vector only with the one before it. An empty or single-vector collection
    ''' counts as parallel, and a zero-length vector is excused when it is the one being tested.
    ''' </summary>
    Public Function AllVectorsParallel(ByRef VEctors As VectorCollection) As Boolean
        Dim oVectPrev As Vector = Nothing
        Dim bReturn As Boolean = True
        For Each oVect As Vector In VEctors
            If Not oVectPrev Is Nothing Then
                If Not oVect.IsParallelToVector(oVectPrev) And Not oVect.IsZeroLength Then
                    bReturn = False
                    Exit For
                End If
            End If
            oVectPrev = oVect
        Next
        Return bReturn
    End Function
    ''' <summary>
    ''' Checks consecutive pairs: both must be parallel, and the foot of the perpendicular from the
    ''' previous vector's midpoint must fall on the current vector, so the runs lie beside each
    ''' other rather than end to end. Empty or single collections return True.
    ''' </summary>
    Public Function AllVectorsSideBySide(ByRef VEctors As VectorCollection) As Boolean
        Dim oVectPrev As Vector = Nothing
        Dim bReturn As Boolean = True
        For Each oVect As Vector In VEctors
            If Not oVectPrev Is Nothing Then
                If Not oVect.IsParallelToVector(oVectPrev) Then
                    bReturn = False
                    Exit For
                Else
                    Dim oPerpPoint As PointG = oVect.PointPerpendicularToPoint(oVectPrev.GetMidPoint)
                    If Not oVect.IsPointOnVector(oPerpPoint) Then bReturn = False
                End If
            End If
            oVectPrev = oVect
        Next
        Return bReturn
    End Function
    ''' <summary>
    ''' Initialize the variable etc. and determine whether moving parallel or non-parallel vectors
    ''' </summary>
    ''' <param name="Floorplan"></param>
    ''' <param name="VEctors"></param>
    ''' <param name="StartDragPoint"></param>
    ''' <param name="iMode"></param>
    Public Sub Init(ByRef Floorplan As FloorplanDrawing, _
                    ByRef VEctors As VectorCollection, _
                    ByRef StartDragPoint As PointG, _
                    ByRef iMode As CircuitFill.avLoopFillMode)
        oFloorplan = Floorplan
        oStartPOint = StartDragPoint
        oVectors = VEctors
        ' Drags work on this copy; the originals only change in ApplyTransform.
        oVectorsMoved = VEctors.Clone
        If VEctors.Count > 1 Then
            If AllVectorsParallel(VEctors) Then
                If AllVectorsSideBySide(VEctors) Then
                    oDragMode = avVectorDragMode.avVectorDragModeMove
                Else
                    oDragMode = avVectorDragMode.avVectorDragModeTranslate
                    'if loop can be filled, fill the boundary 'room'
                    'Trace Room boundary from point
                    oFillMode = iMode
                    oFillMode = CircuitFill.avLoopFillMode.avLoopFillRoom
                    ' Translation is restricted to the perpendicular bisector of the first vector,
                    ' so the parallel runs move sideways to their own direction.
                    oConstraintVector = oVectors(1).PerpendicularBisector
                    Select Case oFillMode
                        Case CircuitFill.avLoopFillMode.avLoopFillNoBounds
                            oVectorBoundary = Nothing
                        Case CircuitFill.avLoopFillMode.avLoopFillRoom
                            FillBoundary()
                    End Select
                End If
            Else
                oDragMode = avVectorDragMode.avVectorDragModeMove
            End If
        Else
            ' A single vector is always translated sideways, like parallel runs that are not side
            ' by side.
            oDragMode = avVectorDragMode.avVectorDragModeTranslate
            'if loop can be filled, fill the boundary 'room'

            'Trace Room boundary from point
            oFillMode = iMode
            oFillMode = CircuitFill.avLoopFillMode.avLoopFillRoom
            oConstraintVector = oVectors(1).PerpendicularBisector
            Select Case oFillMode
                Case CircuitFill.avLoopFillMode.avLoopFillNoBounds
                    oVectorBoundary = Nothing
                Case CircuitFill.avLoopFillMode.avLoopFillRoom
                    FillBoundary()
            End Select
        End If
        If oDragMode = avVectorDragMode.avVectorDragModeMove Then
            Dim oAngles As List(Of Double) = New List(Of Double)
            oAngles = oVectors.GetDistinctAngles
            ConstraintAngles = New Collection(Of Double)
            For Each dAngle As Object In oAngles
                ' Example: a circuit whose runs all lie at angle 0 gives constraints pi/2 and 0,
                ' so a move snaps to horizontal or vertical.
                ConstraintAngles.Add(dAngle + Math.PI / 2)
                ConstraintAngles.Add(dAngle)
            Next
            oAngles = Nothing
        End If
    End Sub
    Private Sub FillBoundary()
        Dim oPolYCollection As New PolygonCollection
        ' The room is looked up from the start point of the first vector. If none is found, the
        ' boundary stays unset and no trimming is done.
        Dim oRoom As Room = oFloorplan.Rooms.FindRoomAtPoint(oVectors(1).Point1)
        If Not oRoom Is Nothing Then
            oVectorBoundary = New VectorCollection
            Dim oPolygon As Polygon = oRoom.RoomBoundary.Polygon
            ' The trim boundary combines the room outline edges with the edges of the floor
            ' panel's circuit obstacles.
            oPolygon.EdgeVectors.CopyReferencesTo(oVectorBoundary)
            Dim oPolys As PolygonCollection = oRoom.FloorRadiantPanel.GetCircuitObstacles
            oPolys.EdgeVectors.CopyReferencesTo(oVectorBoundary)
            oPolys.CopyReferencesTo(oPolYCollection)
            CirclePanelCheck(oVectorsMoved, oPolygon, oPolYCollection)
        End If
    End Sub
    ''' <summary>
    ''' Set tag property of vectors inside circular panel =1 so they are not moved on offset fill of circuit
    ''' </summary>
    ''' <param name="CircuitVectors"></param>
    ''' <param name="BoundaryPolygon"></param>
    ''' <param name="ObstaclePolygons"></param>
    Private Sub CirclePanelCheck(ByRef CircuitVectors As VectorCollection, ByRef BoundaryPolygon As Polygon, ByRef ObstaclePolygons As PolygonCollection)
        ' Each vector is judged by its midpoint. It is tagged NOCHECK if it lies inside the room
        ' but inside any obstacle, or if it lies outside the room; DragTranslation then skips
        ' trimming for it.
        If Not CircuitVectors Is Nothing Then
            For Each oVector As Vector In CircuitVectors
                Dim Pt As PointG = oVector.GetMidPoint
                If BoundaryPolygon.IsPointInside(Pt) Then
                    For Each oPoly As Polygon In ObstaclePolygons
                        If oPoly.IsPointInside(Pt) Then
                            oVector.Tag = "NOCHECK"
                        End If
                    Next
                Else
                    oVector.Tag = "NOCHECK"
                End If
            Next
        Else
            Err.Raise(Err.Number, Err.Source)
        End If
    End Sub
    Public Sub UpdateDragPoint(ByRef POint As PointG)

        Select Case oDragMode
            Case avVectorDragMode.avVectorDragModeTranslate
                DragTranslation(POint)
            Case avVectorDragMode.avVectorDragModeMove
                DragMovement(POint)
            Case avVectorDragMode.avVectorDragModeNone

        End Select

    End Sub
    ''' <summary>
    '''  Check for previous circuit parallel to the dragged circuit. If any, side shift away as far a possible without crossing the boundary.
    ''' </summary>
    Private Sub DragTranslation(ByRef DragPoint As PointG)
        'oSnapVectors 'combined set of vectors (e.g. occluding panel edges etc.

        Dim oFoundVectorOriginal As Vector = Nothing
        Dim oFoundVectorSnap As Vector = Nothing
        Dim oVectorTranslated As New Vector, oVectorB As New Vector, oCircuitVector As New Vector
        ' The raw drag offset is projected onto the constraint direction, so only its component
        ' perpendicular to the circuit runs counts.
        oCircuitVector.Initialize(oStartPOint, DragPoint)
        oCircuitVector = oCircuitVector.Projection(oConstraintVector)
        Dim dX As Double = oCircuitVector.DeltaX, dY As Double = oCircuitVector.DeltaY
        Dim dToleranceCurrent As Double = 1.0E+99
        Dim pointTranslated As PointG
        ' Finds the single closest pair: each vector's start point, shifted by the projected
        ' offset, is measured against every snap line.
        For Each vectorSearch As Vector In oVectorsMoved
            pointTranslated = vectorSearch.Point1.OffsetPoint(dX, dY)
            For Each boundaryFixed As Vector In oSnapVectors
                Dim dDistance As Double = boundaryFixed.DistancePerpendicularToPoint(pointTranslated)
                If dDistance < dToleranceCurrent Then
                    dToleranceCurrent = dDistance
                    oFoundVectorOriginal = vectorSearch
                    oFoundVectorSnap = boundaryFixed
                End If
            Next
        Next
        oCircuitVector = New Vector
        ' Within a quarter of the snap tolerance, the offset becomes the jump from that vector's
        ' unshifted start point to its perpendicular foot on the snap line, so it lands exactly on
        ' the line; otherwise the projected offset is rebuilt.
        If dToleranceCurrent < dTolerance / 4 And Not oFoundVectorOriginal Is Nothing And Not oFoundVectorSnap Is Nothing Then
            pointTranslated = oFoundVectorSnap.PointPerpendicularToPoint(oFoundVectorOriginal.Point1)
            oCircuitVector.Initialize(oFoundVectorOriginal.Point1, pointTranslated)
        Else
            oCircuitVector.Initialize(oStartPOint, DragPoint)
            oCircuitVector = oCircuitVector.Projection(oConstraintVector)
        End If
        dX = oCircuitVector.DeltaX
        dY = oCircuitVector.DeltaY

        DragVectorsTranslated = New VectorCollection
        DragVectorsTranslatedMoved = New VectorCollection
        For Each oVector As Vector In oVectorsMoved
            ' Two sweep vectors run from each endpoint along the offset; these sweeps are what the
            ' boundary trims.
            oVectorTranslated.InitializeXY(oVector.Point1.X, oVector.Point1.Y, oVector.Point1.X + dX, oVector.Point1.Y + dY)
            oVectorB.InitializeXY(oVector.Point2.X, oVector.Point2.Y, oVector.Point2.X + dX, oVector.Point2.Y + dY)
            If Not oVectorBoundary Is Nothing And Not oVector.Tag = "NOCHECK" Then
                If oVectorBoundary.Count > 0 Then
                    oVectorTranslated.TrimEnd(oVectorBoundary, Vector.avVectorPoint.avMidpoint)
                    oVectorB.TrimEnd(oVectorBoundary, Vector.avVectorPoint.avMidpoint)
                End If
            End If
            Dim oVectorDragged As Vector = oVector.Clone
            ' The shorter sweep limits the move, so whichever endpoint meets the boundary first
            ' stops the whole vector. Example: with offset (0, 10), a start sweep of length 4
            ' after trimming and an end sweep of 10, the vector moves by (0, 4) and the end sweep
            ' is cut back to the moved end point. Equal lengths take the end sweep.
            If oVectorTranslated.Length < oVectorB.Length Then

                oVectorDragged.Translate(oVectorTranslated.DeltaX, oVectorTranslated.DeltaY)

                DragVectorsTranslated.Add(oVectorDragged)
                oVectorB.Point2.SetEqualTo(oVectorDragged.Point2)
            Else
                oVectorDragged.Translate(oVectorB.DeltaX, oVectorB.DeltaY)

                DragVectorsTranslated.Add(oVectorDragged)
                oVectorTranslated.Point2.SetEqualTo(oVectorDragged.Point1)
            End If
            ' Sweeps are added as clones because the same two sweep objects are reinitialised on
            ' the next pass; the dragged vector is new on each pass and is added as it is.
            DragVectorsTranslatedMoved.Add(oVectorTranslated.Clone)
            DragVectorsTranslatedMoved.Add(oVectorDragged)

            DragVectorsTranslatedMoved.Add(oVectorB.Clone)
        Next

    End Sub
    ''' <summary>
    ''' move or rotate the circuit so as to be adjacent to and parallel with the previous circuit
    ''' 1. Find the angle between dragged point and previous circuit.
    ''' 2. Try the same angle and parallel angle and see which angle is closer to the previous circuit angle.
    ''' 3. If closer, rotate circuit to this angle.
    ''' </summary>
    ''' <param name="DragPoint"></param>
    Private Sub DragMovement(ByRef DragPoint As PointG)
        Dim oVectorCircuit As New Vector
        oVectorCircuit.Initialize(oStartPOint, DragPoint)

        ' The copy is snapped so that the raw drag direction remains available for comparison.
        Dim oVectorBest As Vector = oVectorCircuit.Clone
        If Not ConstraintAngles Is Nothing Then
            If ConstraintAngles.Count > 0 Then
                oVectorBest.SnapToAngle(ConstraintAngles)
            End If
        End If
        ' The snapped direction is used only if it lies within pi/18 (10 degrees) of the raw drag
        ' direction. For example, with constraints 0 and pi/2, a drag at 7 degrees becomes
        ' horizontal, while one at 15 degrees is kept as dragged.
        If Vector.MinAngleDiff(oVectorBest.AngleRadians, oVectorCircuit.AngleRadians) < Math.PI / 18 Then
            oVectorCircuit = oVectorBest
        End If
        Dim dX As Double = oVectorCircuit.DeltaX, dY As Double = oVectorCircuit.DeltaY
        DragVectorsTranslated = New VectorCollection
        DragVectorsTranslatedMoved = New VectorCollection
        ' Every vector moves by the same offset with no trimming, and both output collections hold
        ' the same objects, one per source vector.
        For Each oVector As Vector In oVectorsMoved
            Dim oVectorTranslated As Vector = oVector.Clone
            oVectorTranslated.Translate(dX, dY)
            DragVectorsTranslated.Add(oVectorTranslated)
            DragVectorsTranslatedMoved.Add(oVectorTranslated)
        Next
    End Sub

End Class
