' Implements an interactive polyline tool that routes radiant tubing circuits on the current
' floorplan. MouseDown records the press, and MouseMove snaps the cursor and builds preview
' vectors through GetVectorToPoint, or a CircuitFill path while the left button is dragged.
' MouseUp commits points through SetPointStart or AddPoints until a termination point triggers
' Finish. GetSnap collects snap geometry from manifolds, circuits, rooms, snow melt areas, room
' objects and circuit areas into a cached SnapData, and SetupSnap copies that cache and adds
' offsets of the path drawn so far. Finish either extends the circuit the path started from or
' adds a new circuit, and the splice commands first cut gaps into neighbouring circuits.
Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.Library
Imports Belderio.Units

''' <summary>
''' Class used for drawing circuits.
''' </summary>
Friend Class DrawCircuitOperation
    Inherits DrawPolyline

    ''' <summary>
    ''' Starting GUI point of the operation.
    ''' </summary>
    Private m_ptStart As Point
    ''' <summary>
    ''' Starting being object.
    ''' </summary>
    Private m_ptgBegin As PointG

    ''' <summary>
    ''' Preview vectors from the latest GetVectorToPoint call, replaced on every mouse move and
    ''' mouse up; LastVector.Point2 is the previewed end of the path.
    ''' </summary>
    Protected Shadows m_DragEntities As New VectorCollection
    ''' <summary>
    ''' Points that end the drawing when clicked: manifold points, free ends of circuits not
    ''' connected to a manifold, and circuit entry points. GetSnap rebuilds it, and
    ''' IsTerminationPoint reads it, so GetSnap must have run before a point is committed.
    ''' </summary>
    Protected m_SnapCircuits As PointCollection
    ''' <summary>
    ''' SnapData built once by GetSnap and reused by every SetupSnap call until ResetSnap sets it
    ''' back to Nothing.
    ''' </summary>
    Protected m_SnapDataCache As SnapData
    ''' <summary>
    ''' The floorplan's circuit collection, assigned in GetSnap; Finish adds new circuits to it, and
    ''' SetPointStart, GetPopupItems and the splice code query it.
    ''' </summary>
    Protected m_Circuits As CircuitsCollection
    ''' <summary>
    ''' Manifolds collected in GetSnap; SetPointStart checks it so that a path started on a manifold
    ''' never extends an existing circuit.
    ''' </summary>
    Protected m_Manifolds As ManifoldCollection
    ''' <summary>
    ''' Joist-area snap vectors collected in GetSnap for rooms whose tubing runs in joists.
    ''' </summary>
    Protected m_Rooms As VectorCollection

    ''' <summary>
    ''' Holds a value only while a left-button drag fill is in progress: MouseMove creates it, and
    ''' MouseUp either appends its points or discards it.
    ''' </summary>
    Private m_circuitFill As CircuitFill
    ''' <summary>
    ''' Pen colour for Paint; it starts red and takes the colour of the circuit being extended once
    ''' one is found in SetPointStart.
    ''' </summary>
    Private m_rgbColour As Color = Color.Red
    ''' <summary>
    ''' True when the last MouseUp committed points from a drag fill, false when it committed
    ''' clicked points.
    ''' </summary>
    Private m_LastPointDragFill As Boolean = False

    ''' <summary>
    ''' The existing circuit whose free end the path started on; when set, Finish appends the new
    ''' points to it instead of creating a circuit.
    ''' </summary>
    Private m_PreviousCircuit As Circuit


    ''' <summary>
    ''' Obstacle vectors filled by GetObstacles; while it is Nothing, GetFollowVectors returns
    ''' Nothing and GetVectorToPoint falls back to GetNextVectors.
    ''' </summary>
    Protected m_ExlusionZones As VectorCollection
    ''' <summary>
    ''' Chooses the routing in GetVectorToPoint: None uses snapped auto-return vectors, Left or
    ''' Right follows obstacles on that side. SetPointStart resets it to None on every committed
    ''' point.
    ''' </summary>
    Protected Shadows m_AllowedVectorSide As Vector.avVectorSide = Vector.avVectorSide.None

    ''' <summary>
    ''' Declared WithEvents so that a change of the document's circuit draw spacing rebuilds the
    ''' cached snap data.
    ''' </summary>
    Private WithEvents m_RadiantSettings As RadiantDesignDefaults
    Private m_SnapToGrid As Boolean

    ''' <summary>
    ''' Determines the nature fo teh circuit draw mode
    ''' </summary>
    Public Property DrawMode As CircuitDrawMode = CircuitDrawMode.InPanel

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        Me.AllowOverlap = True
        ' Takes the defaults of the document that is current at construction, so the
        ' spacing-change handler listens to that document.
        m_RadiantSettings = CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults

        Try

        Catch

        End Try
        ' Grid snapping state captured once at construction.
        m_SnapToGrid = CAD.Application.App.AW.Settings.SnapSettings.SnapToGrid
    End Sub


    ''' <summary>
    ''' Instantiator that accepts a starting point
    ''' </summary>
    ''' <param name="ptg">The starting point.</param>
    Public Sub New(ByVal ptg As PointG)
        Me.AllowOverlap = True
        m_SnapToGrid = CAD.Application.App.AW.Settings.SnapSettings.SnapToGrid
        m_RadiantSettings = CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults
        ' Without a starting point the operation begins with no defined points, and the first
        ' MouseUp sets the start.
        If Not (ptg Is Nothing) Then
            Me.SetPointStart(ptg.Clone)
        End If
    End Sub


    ''' <summary>
    ''' Gets the extended menu items used in DrawCircuit operation
    ''' </summary>
    Protected Overrides Function GetPopupItems() As MenuItemCollection
        Dim menuItems As New MenuItemCollection
        ' The spacing menu comes first, followed by the inherited items.
        menuItems.Add(New CircuitDrawingSpacingMenu)
        menuItems.AddRange(MyBase.GetPopupItems())

        ' Splice commands are offered only when the path has at least two points and either end
        ' lies on exactly one circuit, which is the single-match case that the vector overload of
        ' SplicePath handles.
        If Me.m_DefinedPoints.Count > 1 AndAlso (Me.m_Circuits.FindCircuitsAtPoint(Me.m_DefinedPoints.LastPoint).Count = 1 Or Me.m_Circuits.FindCircuitsAtPoint(Me.m_DefinedPoints.FirstPoint).Count = 1) Then
            menuItems.Add(New CommandRouter("Splice Left", AddressOf SpliceLeft))
            menuItems.Add(New CommandRouter("Splice Right", AddressOf SpliceRight))
        End If

        Return menuItems
    End Function

    ''' <summary>
    ''' Handles splicing of the circuit object
    ''' </summary>
    ''' <param name="VectorFromPath"></param>
    ''' <param name="d"></param>
    Private Function SplicePath(ByVal VectorFromPath As Vector, ByVal d As Double) As VectorCollection
        ' Only a single circuit through Point1 is spliced; with zero or several matches both stubs
        ' stay Nothing.
        Dim dc As CircuitsCollection = m_Circuits.FindCircuitsAtPoint(VectorFromPath.Point1)

        Dim PathVectorR As Vector = Nothing
        Dim PathVectorL As Vector = Nothing

        Dim LastPoint As PointG, LastVector As Vector, splitVectors As VectorCollection
        If dc.Count = 1 Then
            LastPoint = VectorFromPath.Point1
            LastVector = dc(0).Polyline.Vectors.VectorAtPoint(LastPoint)
            If Not (LastVector Is Nothing) Then
                ' Splits the circuit segment under the point into the pieces on either side of it,
                ' each examined below.
                splitVectors = LastVector.SplitAtPoint(LastPoint)
                If splitVectors.Count > 0 AndAlso splitVectors(0).Length > 0.0 Then
                    ' Orients the piece so Point1 is the splice point, then sets its length to d
                    ' measured from there. For example, a 40-unit piece with d = 12 becomes a
                    ' 12-unit stub starting at the splice point.
                    If Not (splitVectors(0).Point1.IsEqualTo(LastPoint)) Then
                        splitVectors(0).SwapPoints()
                    End If
                    splitVectors(0).SetLengthFromEndPoint(splitVectors(0).Point1, d)
                    ' The stub whose far end is a left turn from the path vector becomes
                    ' PathVectorR and the other becomes PathVectorL; if both pieces fall on the
                    ' same side, the second overwrites the first.
                    If VectorFromPath.IsLeftTurn(splitVectors(0).Point2) Then
                        PathVectorR = splitVectors(0)
                    Else
                        PathVectorL = splitVectors(0)
                    End If
                End If
                If splitVectors.Count > 1 AndAlso splitVectors(1).Length > 0.0 Then
                    If Not (splitVectors(1).Point1.IsEqualTo(LastPoint)) Then
                        splitVectors(1).SwapPoints()
                    End If
                    splitVectors(1).SetLengthFromEndPoint(splitVectors(1).Point1, d)
                    If VectorFromPath.IsLeftTurn(splitVectors(1).Point2) Then
                        PathVectorR = splitVectors(1)
                    Else
                        PathVectorL = splitVectors(1)
                    End If
                End If
            End If
        End If
        ' The result always has two entries, index 0 for PathVectorR and index 1 for PathVectorL,
        ' and either may be Nothing; callers read them by position.
        Dim seg As New VectorCollection
        seg.Add(PathVectorR)
        seg.Add(PathVectorL)

        ' The tag carries the owning circuit so the caller can open it for writing.
        If PathVectorR IsNot Nothing Then PathVectorR.Tag = dc(0)
        If PathVectorL IsNot Nothing Then PathVectorL.Tag = dc(0)

        Return seg
    End Function
    ''' <summary>
    ''' Splice path to theleft of the vector
    ''' </summary>
    Private Sub SpliceLeft()
        ' The gap cut into the neighbouring circuit has the current drawing spacing as its length.
        SplicePath(Vector.avVectorSide.Left, SpacingWorld)
    End Sub
    ''' <summary>
    ''' Splice path to the right of the vector
    ''' </summary>
    Private Sub SpliceRight()
        SplicePath(Vector.avVectorSide.Right, SpacingWorld)
    End Sub

    ''' <summary>
    ''' Splices at both ends of the drawn path, inserts the gaps, then finishes the circuit.
    ''' </summary>
    Private Sub SplicePath(sideToSplice As Vector.avVectorSide, d As Double)
        'splice the previous object
        Dim pathline As New Polyline(Me.m_DefinedPoints)
        ' Reversing for Right swaps which physical end is treated as the start, which flips the
        ' side taken at each end.
        If sideToSplice = Vector.avVectorSide.Right Then
            pathline.Points.ReverseOrder()
        End If

        ' Both vectors start at a path end, because the end vector is reversed, and Point1 is
        ' where the vector overload splices.
        Dim PathVectorL As Vector = pathline.StartVector
        Dim PathVectorR As Vector = pathline.EndVector.ReverseVector

        Dim vLeft = SplicePath(PathVectorL, d)
        Dim vRight = SplicePath(PathVectorR, d)

        ' The gap insertions, Finish and the tubing update all run between this BeginTransaction
        ' and the CommitTransaction below.
        CAD.Application.App.AW.BeginTransaction("Splice Circuit")
        ' The start end uses its left stub (index 1) and the other end uses its right stub (index
        ' 0). Each circuit is opened for writing before InsertGap and regenerated afterwards.
        If vLeft(1) IsNot Nothing Then
            Dim c As Circuit = CType(vLeft(1).Tag, Circuit)
            c.OpenForWrite()
            c.InsertGap(vLeft(1))
            c.Regen()
        End If
        If vRight(0) IsNot Nothing Then
            Dim c As Circuit = CType(vRight(0).Tag, Circuit)
            c.OpenForWrite()
            c.InsertGap(vRight(0))
            c.Regen()
        End If

        'updates the position of the previous circuit
        If m_Circuits IsNot Nothing Then
            ' The gaps change circuit geometry, so the circuit ending at the first defined point
            ' is looked up again; Finish then extends that circuit instead of creating a new one.
            Me.m_PreviousCircuit = Me.m_Circuits.FindCircuitAtEndPoint(Me.m_DefinedPoints(0))
        End If

        Finish()
        ' Tubing is recomputed for every circuit on the floorplan because the gaps split existing
        ' circuits.
        EditorFunctions.UpdateCircuitTubing(CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Circuits)
        CAD.Application.App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' Builds m_ExlusionZones from room loop areas, radiant panel obstacles and circuit perimeters,
    ''' for use by the follow routing.
    ''' </summary>
    Private Sub GetObstacles()
        m_ExlusionZones = New VectorCollection
        Dim roomEnumerator As System.Collections.Generic.IEnumerator(Of Room)
        Dim room As Room
        Dim boundary As Polygon
        Dim offset As Double
        roomEnumerator = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Rooms.GetEnumerator
        Do While roomEnumerator.MoveNext
            room = roomEnumerator.Current
            boundary = room.RoomBoundary.Polygon.Clone()
            ' The room's wall offset is in document units and is converted to world units before
            ' shrinking.
            offset = room.Floorplan.ConvertToWorld(room.LayoutSettings.OffsetFromWalls)
            ' Shrinking the boundary by the wall offset gives the area where loops may run.
            boundary = boundary.ShrinkPolygon(offset) ' Get Loop Area
            Dim v As Vector = Nothing
            For Each v In boundary.EdgeVectors.DeepClone
                ' Each loop-area edge is lengthened by 36 world units before it is stored.
                v.SetLength(v.Length + 36.0#)
                m_ExlusionZones.Add(v)
            Next
            ' Panel obstacle edges are added at their own length.
            m_ExlusionZones.Add(room.FloorRadiantPanel.GetCircuitObstacles.EdgeVectors)
        Loop

        Dim circuitEnumerator As System.Collections.Generic.IEnumerator(Of Circuit)
        Dim circuit As Circuit
        circuitEnumerator = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Circuits.GetEnumerator
        Do While circuitEnumerator.MoveNext
            circuit = circuitEnumerator.Current
            ' Circuit perimeter edges are lengthened by 12 world units.
            For Each vector As Vector In circuit.PermimeterPolygon.EdgeVectors
                Dim v As Vector = vector.Clone
                v.SetLength(vector.Length + 12.0#)
                m_ExlusionZones.Add(v)
            Next
        Loop
    End Sub

    ''' <summary>
    ''' The document's circuit draw spacing converted to world units. It is read fresh on every
    ''' access, so a spacing change applies at once; it serves as snap radius, offset distance and
    ''' splice gap length.
    ''' </summary>
    Protected Overridable ReadOnly Property SpacingWorld As Double
        Get
            Return CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.ConvertToWorld(CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing)
        End Get
    End Property

    ''' <summary>
    ''' Same conversion as SpacingWorld but overridable on its own; it feeds the half-spacing point
    ''' tags and the fill width.
    ''' </summary>
    Protected Overridable ReadOnly Property SpacingEach As Double
        Get
            Return CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.ConvertToWorld(CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing)
        End Get
    End Property


    ''' <summary>
    ''' Ignores both arguments and returns the current preview vectors.
    ''' </summary>
    Protected Overrides Function GetDragObjects(ByVal ptg As PointG, ByVal snap As SnapResult) As DragObjectsCollection
        Dim d_objects As New DragObjectsCollection
        d_objects.AddVectors(Me.m_DragEntities)
        Return d_objects
    End Function

    ''' <summary>
    ''' Returns the snap data for the snaps
    ''' </summary>
    Protected Overridable Function GetSnap() As SnapData
        Dim snapData As New SnapData
        snapData.Clear()

        ' Both collections are recreated on each call, so manifolds and circuit ends from earlier
        ' builds drop out.
        m_SnapCircuits = New PointCollection
        m_Manifolds = New ManifoldCollection
        For Each manifold As Manifold In CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Manifolds
            m_SnapCircuits.Add(manifold.Point)
            m_Manifolds.Add(manifold)
            ' A manifold is reached through a snap region around its bounding polygon, inflated by
            ' 3 units.
            snapData.SnapItems.Add(New SnapRegion(manifold.Vector.BoundingPolygon(1.0#).InflatePolygon(3.0#)))
        Next

        m_Circuits = CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Circuits
        For Each circuit As Circuit In m_Circuits
            ' Only circuits not connected to a manifold contribute their two ends as snap and
            ' termination points.
            If circuit.IsManifoldConnected = False Then
                m_SnapCircuits.Add(circuit.Polyline.Points.FirstPoint)
                m_SnapCircuits.Add(circuit.Polyline.Points.LastPoint)
                snapData.SnapPoints.Add(circuit.Polyline.Points.FirstPoint)
                snapData.SnapPoints.Add(circuit.Polyline.Points.LastPoint)
                snapData.TerminationPoints.Add(circuit.Polyline.Points.FirstPoint)
                snapData.TerminationPoints.Add(circuit.Polyline.Points.LastPoint)
            End If
        Next

        ' Entry points become snap points and, through m_SnapCircuits, termination points.
        For Each entry As CircuitEntry In CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(CircuitEntry))
            Me.m_SnapCircuits.AddPoints(entry.GetEntryPoints)
            snapData.SnapPoints.AddPoints(entry.GetEntryPoints)
        Next
        ' Seeds the apparent vectors with the path that existed when the cache was built.
        snapData.ApparentVectors = m_DefinedPoints.SequentialVectorization
        Dim jas As JoistAreaCollection = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.JoistAreas
        m_Rooms = New VectorCollection
        Dim vectors As JoistAreaCollection
        Dim jarea As JoistArea
        For Each room As Room In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Rooms()
            Dim _offset As Double = room.Floorplan.ConvertToWorld(room.LayoutSettings.OffsetFromWalls)
            ' Rooms with tubing in joists snap to joist-area vectors offset from the walls; other
            ' rooms snap to their boundary shrunk by the wall offset. Errors are swallowed per
            ' room, so one room that fails does not stop the others.
            If room.FloorRadiantPanel.RadiantPanel.IsTubingInJoists Then
                Try
                    vectors = jas.FindJoistAreasInPolygon(room.Polygon)
                    For Each jarea In vectors
                        If jarea Is Nothing = False Then
                            m_Rooms.Add(jarea.SnapVectors(_offset))
                            snapData.SnapVectors.Add(jarea.SnapVectors(_offset))
                        End If
                    Next
                Catch

                End Try
            Else
                Try
                    ' Boundaries with an area of 1 or less are skipped before shrinking.
                    If room.RoomBoundary.Polygon.Area > 1.0# Then
                        Dim boun As Polygon = room.RoomBoundary.Polygon.ShrinkPolygon(_offset)
                        snapData.SnapPoints.AddPoints(boun.Points)
                        snapData.SnapVectors.Add(boun.EdgeVectors)
                    End If
                Catch

                End Try
            End If
        Next

        ' Snow melt areas contribute their polygon shrunk by the wall offset, in the same way as
        ' ordinary rooms.
        For Each area As SnowMeltArea In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.SnowMeltAreas
            Dim _offset As Double = area.Floorplan.ConvertToWorld(area.LayoutSettings.OffsetFromWalls)
            Try
                If area.Polygon.Area > 1.0# Then
                    Dim boun As Polygon = area.Polygon.ShrinkPolygon(_offset)
                    snapData.SnapPoints.AddPoints(boun.Points)
                    snapData.SnapVectors.Add(boun.EdgeVectors)
                End If
            Catch

            End Try
        Next

        For Each RoomObject As RoomObject In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.RoomObjects
            Try
                ' Only room objects that forbid circuits below them and have at least three points
                ' contribute, inflated by their circuit offset.
                If RoomObject.AllowCircuitsBelow = False And RoomObject.Polygon.Points.Count > 2 Then
                    Dim _offset = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.ConvertToWorld(RoomObject.CircuitOffset)
                    Dim boun As Polygon = RoomObject.Polygon.InflatePolygon(_offset)
                    snapData.SnapVectors.Add(boun.EdgeVectors)
                End If
            Catch

            End Try
        Next

        For Each _area As ICircuitLayoutArea In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.CircuitAreaEntities
            ' Every entry of CircuitAreaEntities must be a CircuitArea, because DirectCast throws
            ' otherwise and this loop has no Try.
            Dim area As CircuitArea = DirectCast(_area, CircuitArea)
            Dim boun As GeneralPolygon = area.LoopArea
            snapData.SnapPoints.AddPoints(boun.OuterPolygon.Points)
            snapData.SnapVectors.Add(boun.OuterPolygon.EdgeVectors)
        Next

        ' The inflation applied to circuit perimeters is the spacing less 12. For example, a
        ' spacing of 18 inflates perimeters by 6, and a spacing of 12 gives 0, so the raw edges
        ' are used.
        Dim _offset_circuit As Double = SpacingWorld - 12
        For Each processCircuit As Circuit In CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Circuits
            Try
                Dim _circuitPerimiter As Polygon = processCircuit.PermimeterPolygon
                If (_circuitPerimiter Is Nothing = False) AndAlso (_circuitPerimiter.Points.Count > 2) Then
                    Dim circuitVectors As VectorCollection
                    If Math.Abs(_offset_circuit) >= 0.001 Then
                        circuitVectors = _circuitPerimiter.InflatePolygon(_offset_circuit).EdgeVectors
                    Else
                        circuitVectors = _circuitPerimiter.EdgeVectors.ShallowClone
                    End If
                    ' Edges shorter than 3 units are dropped from the perimeter guides.
                    circuitVectors.RemoveShortVectors(3.0#)
                    snapData.ApparentVectors.Add(circuitVectors)
                    snapData.SecondaryVectors.Add(circuitVectors)

                End If
            Catch

            End Try

            Dim vectors2 As VectorCollection = processCircuit.Polyline.SequentialVectorization
            ' For manifold-connected circuits with at least two points, the first segment and, if
            ' any remain, the last segment are removed before the rest serve as apparent vectors.
            If (processCircuit.IsManifoldConnected And (processCircuit.Polyline.Points.Count > 1)) Then
                vectors2.RemoveAt(0)
                If (vectors2.Count > 0) Then
                    vectors2.RemoveAt((vectors2.Count - 1))
                End If
            End If
            ' Segments shorter than the spacing less 1 are dropped; with a spacing of 12, segments
            ' under 11 units are removed.
            vectors2.RemoveShortVectors((Me.SpacingWorld - 1.0#))
            snapData.ApparentVectors.Add(vectors2)
        Next

        Return snapData
    End Function
    ''' <summary>
    ''' Discards the cached snap data and rebuilds it immediately, for example after the spacing
    ''' changes.
    ''' </summary>
    Public Sub ResetSnap()
        m_SnapDataCache = Nothing
        Me.SetupSnap()
    End Sub

    ''' <summary>
    ''' Sets up the snap points getting termination points and apparent vectors
    ''' </summary>
    Protected Overrides Sub SetupSnap()
        ' The expensive floorplan scan runs only when no cache exists.
        If m_SnapDataCache Is Nothing Then
            m_SnapDataCache = GetSnap()
        End If

        Dim clipDistance As Double = SpacingWorld - 12.0#

        ' Works on a shallow clone of the cache, and the path-specific vectors below are added to
        ' that working copy.
        m_SnapData = m_SnapDataCache.ShallowClone

        m_SnapData.FilterToViewport = True

        ' Path offsets exist only once at least two points are defined.
        If Me.m_DefinedPoints.Count > 1 Then
            Dim circuitMainPath As New Polyline
            circuitMainPath.Points.AddPoints(Me.m_DefinedPoints)
            ' A perimeter at one spacing around the drawn path gives secondary guides.
            m_SnapData.SecondaryVectors.Add(circuitMainPath.PerimeterPolygon(Me.SpacingWorld).EdgeVectors)
            Dim circuitPath As VectorCollection = circuitMainPath.SequentialVectorization
            m_SnapData.ApparentVectors.Add(circuitPath)

            ' Builds a 1-unit vector from the first point, perpendicular to the first segment. For
            ' a first segment at angle 0, Point2 is the first point offset by 1 at π/2.
            Dim projectionLine As New Vector(Me.m_DefinedPoints(0).Clone, Me.m_DefinedPoints(1).Clone)
            projectionLine.Point2 = Me.m_DefinedPoints(0).OffsetPolar(1.0#, projectionLine.AngleRadians + (Math.PI / 2))

            Me.m_SnapData.ApparentVectors.Add(projectionLine)
            Dim primaryOffset As Polygon = circuitMainPath.PerimeterPolygon(Me.SpacingWorld)

            If Not (primaryOffset Is Nothing) Then
                m_SnapData.SecondaryVectors.Add(primaryOffset.EdgeVectors)
                m_SnapData.ApparentVectors.Add(primaryOffset.EdgeVectors)
            End If

            Try

                ' Mitred offsets of the path at one spacing on each side; each offset segment is
                ' lengthened by one spacing, so with a spacing of 12 a 48-unit segment becomes 60.
                ' Failures are swallowed and only skip these guides.
                Dim a As New Polyline(circuitMainPath.MiterPolylinePoints(Me.SpacingWorld, Vector.avVectorSide.Right))
                Dim b As New Polyline(circuitMainPath.MiterPolylinePoints(Me.SpacingWorld, Vector.avVectorSide.Left))
                Dim _offsetVector As Vector
                For Each v As Vector In a.SequentialVectorization

                    _offsetVector = v.Clone
                    _offsetVector.SetLength(v.Length + Me.SpacingWorld)
                    m_SnapData.SecondaryVectors.Add(_offsetVector)
                Next

                For Each v As Vector In b.SequentialVectorization

                    _offsetVector = v.Clone
                    _offsetVector.SetLength(v.Length + Me.SpacingWorld)
                    m_SnapData.SecondaryVectors.Add(_offsetVector)
                Next
            Catch

            End Try
        End If

    End Sub
    ''' <summary>
    ''' A point ends the drawing when it matches one collected in m_SnapCircuits.
    ''' </summary>
    Protected Overrides Function IsTerminationPoint(ByVal ptg As PointG) As Boolean
        Return Me.m_SnapCircuits.Includes(ptg)
    End Function

    ''' <summary>
    ''' In below-panel mode, finds the single circuit at the midpoint of the path's first segment;
    ''' for each path segment, the circuit segment at that segment's midpoint gets -1 as the D value
    ''' of its Point2. Nothing happens when no circuit or several circuits match.
    ''' </summary>
    Private Sub DrillHole(ByVal pline As Polyline)
        If pline.Points.Count > 1 Then
            Dim circuits As CircuitsCollection = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Circuits.FindCircuitsAtPoint(pline.SequentialVectorization(0).GetMidPoint())

            If circuits.Count = 1 Then
                Dim circuit As Circuit = circuits(0)
                For Each v As Vector In pline.SequentialVectorization
                    Dim vector As Vector = circuit.Polyline.SequentialVectorization.VectorAtPoint(v.GetMidPoint)
                    If Not vector Is Nothing Then
                        vector.Point2.D = -1.0#
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Commits the circuit and sets up the circuit layout region
    ''' </summary>
    Protected Overrides Sub Finish()
        ' The new circuit is created up front but added to the floorplan only when no previous
        ' circuit is being extended.
        Dim cCircuit As New Circuit
        Try
            CAD.Application.App.ApplicationWorkspace.BeginTransaction("Draw Circuit")
            If Me.m_DefinedPoints.Count > 1 Then
                ' The path is copied for DrillHole before m_DefinedPoints is trimmed or reversed
                ' below.
                Dim drillPoly As New Polyline(Me.m_DefinedPoints.Clone)
                If Not (Me.m_PreviousCircuit Is Nothing) Then
                    ' The first point is the end of the previous circuit already, so it is removed
                    ' before the remaining points are joined.
                    Dim ptg As PointG = Me.m_DefinedPoints(0)
                    Me.m_DefinedPoints.RemoveAt(0)
                    Me.m_PreviousCircuit.OpenForWrite()

                    ' If the path starts at the previous circuit's first point, the remaining
                    ' points are reversed and prepended. For example, circuit A-B-C with path
                    ' A-X-Y becomes Y-X-A-B-C; otherwise they are appended after the last point.
                    If (Me.m_PreviousCircuit.Polyline.Points.FirstPoint.IsEqualTo(ptg)) Then
                        Me.m_DefinedPoints.ReverseOrder()
                        Me.m_PreviousCircuit.Polyline.Points.PrependPoints(Me.m_DefinedPoints)
                    Else
                        Me.m_PreviousCircuit.Polyline.Points.AddPoints(Me.m_DefinedPoints)
                    End If

                    Me.m_PreviousCircuit.Regen()
                Else
                    cCircuit.Polyline.Init(Me.m_DefinedPoints.Clone)
                    CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.Add(cCircuit)
                    Me.m_Circuits.Add(cCircuit)
                End If
                EditorFunctions.UpdateCircuitTubing(Me.m_Circuits)
                If DrawMode = CircuitDrawMode.BelowPanel Then
                    DrillHole(drillPoly)
                End If
            End If
            ' Circuit segments are invalidated even when fewer than two points were defined.
            CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.InvalidateCircuitSegments()
            CAD.Application.App.ApplicationWorkspace.CommitTransaction()
        Catch
            CAD.Application.App.ApplicationWorkspace.CancelTransaction()
        End Try
        Me.RaiseEventDone()
    End Sub

    ''' <summary>
    ''' Captures the initial mouse point
    ''' </summary>
    ''' <param name="mouseButtons"></param>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    Public Overrides Sub MouseDown(ByVal mouseButtons As System.Windows.Forms.MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wX As Double, ByVal wY As Double)
        ' The screen position serves as the drag threshold in MouseMove, and the world position
        ' replaces the release point in MouseUp when no point is defined yet.
        Me.m_ptStart = New Point(x, y)
        Me.m_ptgBegin = New PointG(wX, wY)
    End Sub
    ''' <summary>
    ''' Sets up orthoagonal mode and limits the valid vectors
    ''' </summary>
    Private Function GetVectorToPoint(ByRef ptgTarget As PointG, Optional ByRef ptgRaw As PointG = Nothing) As VectorCollection
        Dim vectors As VectorCollection = Nothing
        ' Follow routing is tried only for Left or Right; if it yields Nothing, the auto-return
        ' vectors are used instead.
        Select Case Me.m_AllowedVectorSide
            Case Vector.avVectorSide.None
                vectors = GetNextVectors(ptgTarget, ptgRaw)
            Case Vector.avVectorSide.Left, Vector.avVectorSide.Right
                vectors = GetFollowVectors(Me.m_AllowedVectorSide, ptgTarget)
        End Select

        If vectors Is Nothing Then
            vectors = GetNextVectors(ptgTarget, ptgRaw)
        End If
        For Each v As Vector In vectors
            ' Each end is tagged with half of SpacingEach as a string, so a spacing of 12 gives
            ' "6".
            v.Point1.Tag = CStr(Me.SpacingEach / 2.0)
            v.Point2.Tag = CStr(Me.SpacingEach / 2.0)
        Next
        Return vectors
    End Function


    Private Function GetNextVectors(ByRef ptgTarget As PointG, Optional ByRef ptgRaw As PointG = Nothing) As VectorCollection
        Dim vectors As VectorCollection = Nothing

        Dim radius As Double
        ' Holding Alt sets the radius to 0, which skips auto-return and gives a single straight
        ' vector from the last point. With no defined points, that case returns an empty
        ' collection.
        If My.Computer.Keyboard.AltKeyDown Then
            radius = 0
        Else
            radius = Me.SpacingWorld

        End If
        If Not (radius < 1) Then
            ' Auto-return uses an angle of 135 degrees, converted to radians as 3π/4.
            vectors = SnapCalculator.SnapAutoReturnPolyline(Me.m_DefinedPoints, ptgTarget, (135.0F / 180.0F) * Math.PI, radius, ptgRaw)

        ElseIf (Me.m_DefinedPoints.Count > 0) Then
            vectors = New VectorCollection
            vectors.Add(New Vector(Me.m_DefinedPoints(Me.m_DefinedPoints.Count - 1), ptgTarget))
        End If


        If vectors Is Nothing Then
            vectors = New VectorCollection
        End If

        Return vectors
    End Function

    ''' <summary>
    ''' Sets the first point of the operation.
    ''' </summary>
    ''' <param name="value">First Point of Poly Object.</param>
    Protected Overridable Sub SetPointStart(ByVal value As PointG)
        ' Each committed point resets the routing side, and ValidatePoint can reject the point
        ' entirely.
        Me.m_AllowedVectorSide = Vector.avVectorSide.None
        If Me.ValidatePoint(value) Then
            MyBase.m_DefinedPoints.Add(value)
            value.Tag = CStr(Me.SpacingEach / 2.0)
            ' Only the first point decides what Finish does: a start on a manifold gives a new
            ' circuit, while a start on a free circuit end extends that circuit and adopts its
            ' colour.
            If Me.m_DefinedPoints.Count = 1 Then
                Dim _circuit As Circuit = Nothing

                If Not (Me.m_Manifolds Is Nothing) AndAlso Not (Me.m_Manifolds.ManifoldAtPoint(value) Is Nothing) Then
                    Me.m_PreviousCircuit = Nothing
                Else
                    If Not (Me.m_Circuits Is Nothing) Then
                        _circuit = Me.m_Circuits.FindCircuitAtEndPoint(value)
                    End If

                    If Not (_circuit Is Nothing) Then
                        Me.m_rgbColour = _circuit.Color
                        Me.m_PreviousCircuit = _circuit
                    Else
                        Me.m_PreviousCircuit = Nothing
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Appends points without validation or tagging; MouseUp uses it for drag-fill points.
    ''' </summary>
    Protected Overridable Sub AddPoints(value As PointCollection)
        Me.m_DefinedPoints.AddPoints(value)
    End Sub

    Public Overrides Sub KeyDown(ByVal key As System.Windows.Forms.Keys, ByVal modifiers As Integer)
        ' A Static local in an instance method keeps one toggle state per operation instance.
        Static capsLockState As Boolean = False
        MyBase.KeyDown(key, modifiers)

        Try

            ' G toggles grid snapping. When turning it on with points defined, the grid origin
            ' moves to the last point and the grid spacing becomes the circuit draw spacing.
            ' Errors are swallowed.
            If key = Keys.G Then
                If Not capsLockState Then
                    If Me.m_DefinedPoints.Count > 0 Then
                        CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Grid.OffsetX = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.ConvertFromWorld(Me.m_DefinedPoints.LastPoint.X)
                        CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Grid.Offsety = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.ConvertFromWorld(Me.m_DefinedPoints.LastPoint.Y)
                        CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Grid.Spacing = CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing
                    End If
                    CAD.Application.App.AW.Settings.SnapSettings.SnapToGrid = True
                    CAD.Application.App.AW.MainForm.UpdateUI()
                    CAD.Application.App.AW.MainForm.CurrentView.RefreshView()
                    capsLockState = True
                Else
                    CAD.Application.App.AW.Settings.SnapSettings.SnapToGrid = False
                    CAD.Application.App.AW.MainForm.UpdateUI()
                    capsLockState = False
                End If

            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Routes along GetShortestJoistRoute from the path to the target on the given side; it returns
    ''' Nothing when there are no exclusion zones or no route, which makes the caller fall back.
    ''' </summary>
    Private Function GetFollowVectors(ByVal side As Vector.avVectorSide, ByVal ptgTarget As PointG) As VectorCollection
        Dim cPoly As New Polyline(Me.m_DefinedPoints)
        If Me.m_ExlusionZones Is Nothing Then
            Return Nothing
        End If
        Dim cEx As VectorCollection = Me.m_ExlusionZones.DeepClone

        Dim pathline As New Polyline(Me.m_DefinedPoints)
        If pathline.Points.Count > 1 Then
            cEx.Add(pathline.PerimeterPolygon(Me.SpacingWorld).EdgeVectors)
        End If


        Dim vectors As VectorCollection = Me.GetShortestJoistRoute()
        Dim cc As Polyline = cPoly.FindPathToPoint(vectors, ptgTarget.Clone, side)
        If cc IsNot Nothing Then
            Return cc.SequentialVectorization
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the measurement of teh length of the latest vector
    ''' </summary>
    Protected Overridable Function GetVectorLengthText() As String
        ' Length of the last preview vector, formatted with the long-length template; empty when
        ' there is no preview.
        If Not Me.m_DragEntities Is Nothing Then
            If Me.m_DragEntities.Count >= 1 Then
                Dim vector As Vector = Me.m_DragEntities.LastVector
                Dim measure As Measure(Of UnitLength) = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.ConvertFromWorld(vector.Length)
                Return CAD.Application.App.AW.MeasureDisplayTemplates.LongLengthTemplate.ValueText(measure)
            End If
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Gets the length of the circuit as it is in the dragging state
    ''' </summary>
    Protected Overridable Function GetCircuitLengthText() As String


        ' Returns empty when there is neither a circuit being extended nor a segment yet.
        If Me.m_PreviousCircuit Is Nothing And Me.m_DefinedPoints.Count <= 1 Then
            Return ""
        End If

        ' The total is the previous circuit's filleted length, plus the defined path, plus either
        ' the fill polyline or the preview vectors. For example, 100 + 30 + 10 gives 140 world
        ' units before conversion.
        Dim dimLength As Double
        If Not (Me.m_PreviousCircuit Is Nothing) Then
            dimLength = Me.m_PreviousCircuit.Polyline.FilletedLength
        End If


        dimLength += Me.m_DefinedPoints.SequentialLength


        If Not (Me.m_circuitFill Is Nothing) Then
            If Not (Me.m_circuitFill.polyline Is Nothing) Then
                dimLength += Me.m_circuitFill.polyline.Length
            End If
        Else
            dimLength += Me.m_DragEntities.TotalLength()
        End If

        Dim measure As Measure(Of UnitLength) = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.ConvertFromWorld(dimLength)

        Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(measure)
    End Function

    Public Overrides Sub MouseMove(ByVal mouseButtons As System.Windows.Forms.MouseButtons, ByVal ix As Long, ByVal iy As Long, ByVal wMx As Double, ByVal wMy As Double)
        Dim drawObjects As New DragObjectsCollection
        Dim ptgRaw As New PointG(wMx, wMy)

        Dim s As SnapResult = Me.SnapPoint(ptgRaw)
        Dim ptgTarget As PointG
        If s Is Nothing Then
            ptgTarget = ptgRaw
        Else
            ptgTarget = s.SnappedLocation
        End If

        Me.m_DragEntities = Me.GetVectorToPoint(ptgTarget, ptgRaw)
        ' When the route has several vectors, intersection snaps are dropped and the snap marker
        ' moves to the real end of the route.
        If Me.m_DragEntities.Count > 1 Then
            If s IsNot Nothing AndAlso s.SnapType = avSnapPointType.IntersectionPoint Then
                s = Nothing
            End If
            If Not (s Is Nothing) Then
                s.SnappedLocation = Me.m_DragEntities.LastVector.Point2.Clone
            End If
        End If

        If SystemTools.IsLeftMouseButtonDown Then

            ' A fill starts only after the pointer moves more than 1 pixel in either axis with the
            ' left button down and at least one point defined.
            If (Math.Abs(Me.m_ptStart.X - ix) > 1 Or Math.Abs(Me.m_ptStart.Y - iy) > 1) Then
                If (Me.m_DefinedPoints.Count > 0) Then

                    ' On the first drag frame, the preview is recomputed from the press position
                    ' so the fill starts there. If the route has several vectors, the first
                    ' vector's end is committed before the fill is initialised.
                    If Me.m_circuitFill Is Nothing Then
                        Me.m_circuitFill = New CircuitFill(Me.SpacingWorld, SpacingEach)
                        If Me.m_ptgBegin IsNot Nothing Then
                            s = Me.SnapPoint(Me.m_ptgBegin)
                            If Not (s Is Nothing) Then
                                ptgTarget = s.SnappedLocation
                            Else
                                ptgTarget = Me.m_ptgBegin
                            End If
                            Me.m_DragEntities = Me.GetVectorToPoint(ptgTarget, Me.m_ptgBegin)
                        End If

                        If (Me.m_DragEntities.Count > 1) Then
                            Me.SetPointStart(Me.m_DragEntities(0).Point2)
                        End If
                        With CAD.Application.App.ApplicationWorkspace.CurrentDocument
                            Dim f As FloorplanDrawing = .CurrentFloorplan
                            Me.m_circuitFill.Init(f, Me.m_DefinedPoints, Me.m_DragEntities.LastVector)

                            .CurrentFloorplan = f
                        End With
                    Else
                        ' Later drag frames move the fill's end and draw its polyline.
                        Me.m_circuitFill.UpdatePoint(ptgTarget)
                        drawObjects.Add(New DragPolyline(Me.m_circuitFill.polyline))
                    End If
                End If
            End If
        End If

        ' Three cases: normal preview with length texts (Shift hides them), fill mode showing only
        ' the circuit length, or no points yet, showing just the snapped cursor.
        If Me.m_DefinedPoints.Count > 0 And Me.m_circuitFill Is Nothing Then
            drawObjects.Add(Me.GetDragObjects(Me.m_DragEntities.LastVector.Point2, s))
            If Not My.Computer.Keyboard.ShiftKeyDown Then
                Dim lengthText As String = Me.GetVectorLengthText()
                If lengthText <> String.Empty Then
                    drawObjects.Add(New DragText(lengthText, 12.0#, Me.m_DragEntities.LastVector.GetMidPoint()))
                End If

                Try
                    ' The circuit length text sits 50 pixels, converted to world units, beyond the
                    ' preview end along its direction.
                    Dim dDis As Double = CAD.Application.App.AW.CurrentDrawingViewport.LenghtInWorld(50)
                    Dim circuitText As String = Me.GetCircuitLengthText
                    If circuitText <> String.Empty Then
                        drawObjects.Add(New DragText(circuitText, 12.0#, Me.m_DragEntities.LastVector.Point2.OffsetPolar(dDis, Me.m_DragEntities.LastVector.AngleRadians), False))
                    End If
                Catch

                End Try
            End If
        ElseIf Me.m_DefinedPoints.Count > 0 And Not Me.m_circuitFill Is Nothing Then
            drawObjects.Add(New DragText(Me.GetCircuitLengthText(), 12.0#, Me.m_DragEntities.LastVector.GetMidPoint))
        Else
            drawObjects.Add(Me.GetDragObjects(ptgTarget, s))
        End If
        drawObjects.Add(New DragSnapPoint(s))
        If Me.m_DragEntities.Count > 0 Then
            drawObjects.LastDrawPoint = Me.m_Workspace.WorldToWindow(Me.m_DragEntities.LastVector.Point2.ToPointF)
        Else
            drawObjects.LastDrawPoint = Me.m_Workspace.WorldToWindow(ptgTarget.ToPointF)
        End If

        ' The old drag objects are erased and the new ones drawn only when they differ, and they
        ' are then kept as the old set for the next move.
        Using render As CAD.ViewRenderer = Me.m_Workspace.GetRender()
            Try
                Dim lastPtg As Point
                If (Not (Me.m_OldDragEntities Is Nothing)) Then
                    lastPtg = Me.m_OldDragEntities.LastDrawPoint
                    If (drawObjects.SameAs(Me.m_OldDragEntities) = False) Then
                        Me.m_OldDragEntities.EraseObjects(render)
                    End If
                Else
                    lastPtg = Nothing
                End If
                If (drawObjects.SameAs(Me.m_OldDragEntities) = False) Then
                    drawObjects.Draw(render)
                    Me.m_OldDragEntities = drawObjects
                End If
            Catch
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Once a point exists, snapping is computed relative to the last defined point.
    ''' </summary>
    Protected Overrides Function SnapPoint(ByVal ptgRaw As PointG) As SnapResult
        If Me.m_DefinedPoints.Count > 0 Then
            Return SnapCalculator.SnapPolylineDraw(Me.m_SnapData, Me.m_DefinedPoints.LastPoint, ptgRaw)
        Else
            Return SnapCalculator.SnapPoint(Me.m_SnapData, ptgRaw)
        End If
    End Function

    Public ReadOnly Property IsLastPointDragFill As Boolean
        Get
            Return Me.m_LastPointDragFill
        End Get
    End Property

    Public Overrides Sub MouseUp(ByVal mouseButtons As System.Windows.Forms.MouseButtons, ByVal ix As Long, ByVal iy As Long, ByVal wMx As Double, ByVal wMy As Double)
        If mouseButtons = MouseButtons.Left Then

            ' With no points yet, the press position replaces the release position, so a first
            ' drag anchors at the press.
            If Me.m_DefinedPoints.Count = 0 AndAlso Not Me.m_ptgBegin Is Nothing Then
                wMx = Me.m_ptgBegin.X
                wMy = Me.m_ptgBegin.Y
                ix = Me.m_ptStart.X
                iy = Me.m_ptStart.Y
            End If

            Dim pointRaw As New PointG(wMx, wMy)

            Dim snapResult As SnapResult = Me.SnapPoint(pointRaw)
            Dim ptgTarget As PointG

            If (snapResult Is Nothing) Then
                ptgTarget = pointRaw
            Else
                ptgTarget = snapResult.SnappedLocation.Clone()
            End If

            Me.m_DragEntities = Me.GetVectorToPoint(ptgTarget, pointRaw)

            ' A fill with fewer than two points, or with no polyline, is discarded and the release
            ' is handled as a click.
            If Not (Me.m_circuitFill Is Nothing) Then
                If (Me.m_circuitFill.polyline Is Nothing = False) Then
                    If Me.m_circuitFill.polyline.Points.Count < 2 Then
                        Me.m_circuitFill = Nothing
                    End If
                Else
                    Me.m_circuitFill = Nothing
                End If
            End If


            If Me.m_circuitFill Is Nothing Then
                m_LastPointDragFill = False
                If (Me.m_DragEntities.Count > 1) Then
                    ' Every end of a multi-vector route is committed in order and tagged with half
                    ' the spacing.
                    For Each v As Vector In Me.m_DragEntities
                        Me.SetPointStart(v.Point2)
                        v.Point2.Tag = CStr(Me.SpacingEach / 2.0)
                    Next
                Else
                    Me.SetPointStart(ptgTarget)
                End If
            Else
                ' The fill's first point is removed and the remaining points are appended.
                Me.m_circuitFill.polyline.Points.RemoveAt(0)
                Me.AddPoints(Me.m_circuitFill.polyline.Points)
                m_circuitFill = Nothing
                m_LastPointDragFill = True

            End If

            ' The drawing finishes on a termination point once at least two points exist;
            ' otherwise snap data is rebuilt to include the longer path.
            If Me.IsTerminationPoint(ptgTarget) And Me.m_DefinedPoints.Count > 1 Then
                Me.Finish()
            Else
                Me.SetupSnap()
            End If
            ' Clearing the stored drag set makes the next MouseMove draw afresh after the refresh.
            m_OldDragEntities = Nothing
            Me.m_Workspace.Refresh()
        End If
    End Sub

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Define Circuit"
        End Get
    End Property

    ''' <summary>
    ''' Paints in the operation
    ''' </summary>
    ''' <param name="renderer"></param>
    Public Overrides Sub Paint(ByVal renderer As CAD.ViewRenderer)
        Dim ptg As New PointCollection
        If Me.m_DefinedPoints.Count > 1 Then
            Dim v As VectorCollection = Me.m_DefinedPoints.SequentialVectorization
            ' Below-panel paths are painted dashed so they read differently from in-panel paths.
            If Me.DrawMode = CircuitDrawMode.BelowPanel Then
                renderer.SetPen(Me.m_rgbColour, 2, DashStyle.Dash)
            Else
                renderer.SetPen(Me.m_rgbColour, 2)
            End If

            renderer.DrawVectors(v)
        End If
        ' With a debugger attached and Shift held, the apparent and secondary snap vectors are
        ' painted in purple.
        If System.Diagnostics.Debugger.IsAttached And My.Computer.Keyboard.ShiftKeyDown Then
            renderer.SetPen(Color.Purple, 1)
            renderer.DrawVectors(Me.m_SnapData.ApparentVectors)
            renderer.DrawVectors(Me.m_SnapData.SecondaryVectors)
        End If
    End Sub

    ''' <summary>
    ''' Gets the shortest routing area around the snapping joist areas and manifolds.
    ''' </summary>
    Private Function GetShortestJoistRoute() As VectorCollection
        ' Requires m_ExlusionZones to be set, which GetFollowVectors checks first. SplitVectors is
        ' applied five times in succession to a deep clone of the zones.
        Dim v As VectorCollection = Me.m_ExlusionZones.DeepClone
        v = v.SplitVectors
        v = v.SplitVectors
        v = v.SplitVectors
        v = v.SplitVectors
        v = v.SplitVectors

        For Each circuit As Circuit In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Circuits
            ' Iterates a shallow clone so that pieces can be removed from v during the loop;
            ' pieces whose midpoint lies inside any circuit perimeter are removed.
            For Each vector As Vector In v.ShallowClone
                If circuit.PermimeterPolygon.IsPointInside(vector.GetMidPoint) Then
                    v.Remove(vector)
                End If
            Next

        Next
        ' The remaining pieces, split once more, form a PointNodeCollection; its edges after
        ' TrimLeaves are the routing graph.
        Dim w As New PointNodeCollection(v.DeepClone.SplitVectors)
        w.TrimLeaves()
        Return w.EdgeVectors

    End Function

    ''' <summary>
    ''' Painting Routine when in 3D view
    ''' </summary>
    Public Overrides Sub Paint3D()
    End Sub

    ''' <summary>
    ''' A spacing change makes the cached snap geometry stale, so it is rebuilt.
    ''' </summary>
    Private Sub m_RadiantSettings_CircuitDrawSpacingChanged(sender As Object, e As EventArgs) Handles m_RadiantSettings.CircuitDrawSpacingChanged
        Me.ResetSnap()
    End Sub
End Class
