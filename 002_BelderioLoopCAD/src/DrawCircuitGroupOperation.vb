''' <summary>
''' Lets the user pick a path and turns it into a group of parallel circuits, each offset from the
''' path and SpacingEach apart, then adds them to the current floorplan inside one transaction. The
''' constructors clamp the count, may override the document's default circuit spacing for the length
''' of the operation (restored in Cancel and after finishing), and prepare exclusion zones and snap
''' data from manifolds, entries, rooms, areas, obstacles and existing circuits. GeneratePolylines
''' is the shared core: CreateLineGroups offsets the path once per circuit, then the end points are
''' pulled onto manifold points or spread along circuit entries. Paint, GetDragObjects and
''' FinishCircuits all call it, so previews match the final circuits. Finish adds each line as its
''' own circuit in alternating colors, while the popup's "Close Circuit Pairs" joins neighbouring
''' lines into pairs.
''' </summary>
Friend Class DrawCircuitGroupOperation
Inherits DrawCircuitOperation

#Region " Private Fields & Constructors "

   ''' <summary>
   ''' Number of parallel circuits in the group. Constructors replace zero or negative values with
   ''' 2. An even count enables pairing and the popup item, and exactly 2 enables _snapLines and the
   ''' gap logic in FinishCircuits.
   ''' </summary>
   Protected _count As Integer
   ''' <summary>
   ''' Manifold points gathered by GeneratePolylineSnapData. A path end that matches one of them
   ''' makes every loop end on that exact point.
   ''' </summary>
   Private _snapStartPoints As CAD.Geometry.PointCollection
   ''' <summary>
   ''' Every CircuitEntry of the current floorplan, filled by GeneratePolylineSnapData. The entry
   ''' adjustment methods DirectCast each item to CircuitEntry.
   ''' </summary>
   Private _entities As CAD.Document.EntityCollection
   ''' <summary>
   ''' Midpoints of every circuit entry, gathered along with the matching snap and termination
   ''' points.
   ''' </summary>
   Private _snapTerminationPoints As CAD.Geometry.PointCollection
   ''' <summary>
   ''' Sequential segments of the circuits already drawn. They are built on the first SetupSnap only
   ''' when _count is 2, and are used for snapping, for the termination test and for trimming loop
   ''' ends in FinishCircuits.
   ''' </summary>
   Protected _snapLines As CAD.Geometry.VectorCollection

   ' Indicates whether the Last point picked should be drawn at the termination vector
   Private _LastPointTerminationDragFill As Boolean = True
   ''' <summary>
   ''' Document spacing saved before a constructor overwrote it. It stays Nothing with the
   ''' count-only constructor, so Cancel and FinishCircuits then leave the document default alone.
   ''' </summary>
   Private _originalSpacing As Units.Measure(Of Units.UnitLength)

   ''' <summary>
   ''' Keeps the document's current circuit spacing, so nothing is restored later.
   ''' </summary>
   Public Sub New(ByVal Count As Integer)
      MyBase.New()
      If Count <= 0 Then Count = 2

      _count = Count

      Me.AllowOverlap = True
      ' CreateOuterPoints and SetupSnap both read SpacingWorld, which depends on _count, so _count
      ' must be assigned before they run.
      CreateOuterPoints()
      SetupSnap()
   End Sub

   Public Sub New(ByVal Count As Integer, ByVal spacing As Units.Measure(Of Units.UnitLength), ByVal startPoint As CAD.Geometry.PointG)
      MyBase.New()
      If Count <= 0 Then Count = 2

      _count = Count

      If startPoint IsNot Nothing Then SetPointStart(startPoint.Clone)
      ' The caller's spacing stays in the document defaults while the operation runs. The saved
      ' value is written back on Cancel and at the end of FinishCircuits.
      _originalSpacing = CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing
      CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing = spacing

      CreateOuterPoints()
      SetupSnap()
   End Sub

   Public Sub New(ByVal Count As Integer, ByVal spacing As Units.Measure(Of Units.UnitLength), ByVal startPoint As CAD.Geometry.PointG, ByVal lastPointTerminationDragFill As Boolean)
      MyBase.New()
      If Count <= 0 Then Count = 2

      _count = Count

      If startPoint IsNot Nothing Then SetPointStart(startPoint.Clone)
      ' When False, points on existing circuit lines no longer count as termination points (see
      ' IsTerminationPoint).
      _LastPointTerminationDragFill = lastPointTerminationDragFill
      _originalSpacing = CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing
      CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing = spacing
      ' Unlike the two-argument overload, this one does not rebuild the exclusion zones.
      SetupSnap()
   End Sub

   Public Overrides Sub Cancel()
      MyBase.Cancel()
      ' Runs after the base cancel, and only when a constructor replaced the spacing.
      If _originalSpacing IsNot Nothing Then CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing = _originalSpacing
   End Sub

#End Region

#Region " Public Overrides Properties "

   ' Indicates whether the termination dialog should automatically pop up when mouse point is double-clicked over a valid vector.
   Protected Overrides Function IsTerminationPoint(ByVal point As CAD.Geometry.PointG) As Boolean
      ' Base termination points come first. Otherwise a point lying on any existing circuit
      ' segment counts, but only when _snapLines exists (count 2) and the drag-fill flag is set.
      If MyBase.IsTerminationPoint(point) Then
         Return True
      ElseIf _snapLines IsNot Nothing AndAlso _LastPointTerminationDragFill Then
         Return _snapLines.IsPointOnVectors(point, True, -1)
      Else
         Return False
      End If
   End Function

#End Region

#Region " Snap Data "

   ''' <summary>
   ''' Rebuilds m_ExlusionZones from three sources: each room boundary shrunk inward and its edges
   ''' lengthened, each room's circuit obstacle edges, and each existing circuit's perimeter edges
   ''' lengthened by 12.
   ''' </summary>
   Private Sub CreateOuterPoints()
      m_ExlusionZones = New CAD.Geometry.VectorCollection
      For Each room As CAD.Document.DrawingEntities.Room In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Rooms
         Dim polygon As CAD.Geometry.Polygon = room.RoomBoundary.Polygon.Clone
         ' The shrink grows with group size. For example, with _count 4 and SpacingEach 6,
         ' SpacingWorld is 24 and the shrink is 3 + 24*3/2 = 39.
         polygon = polygon.ShrinkPolygon(3.0 + (SpacingWorld * (_count - 1) / 2))
         For Each vect As CAD.Geometry.Vector In polygon.EdgeVectors.DeepClone
            vect.SetLength(vect.Length + 36.0)
            m_ExlusionZones.Add(vect)
         Next
         m_ExlusionZones.Add(room.FloorRadiantPanel.GetCircuitObstacles.EdgeVectors)
      Next

      ' Adds already drawn circuits.
      For Each circuit As CAD.Document.DrawingEntities.Circuit In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Circuits
         For Each vect As CAD.Geometry.Vector In circuit.PermimeterPolygon.EdgeVectors
            Dim outerVect As CAD.Geometry.Vector = vect.Clone
            outerVect.SetLength(vect.Length + 12.0)
            m_ExlusionZones.Add(outerVect)
         Next
      Next
   End Sub

   ''' <summary>
   ''' The floorplan scan in GeneratePolylineSnapData runs only while m_SnapDataCache is Nothing.
   ''' Later calls start from a ShallowClone of the cache and add the vectors that depend on the
   ''' current path.
   ''' </summary>
   Protected Overrides Sub SetupSnap()
      ' Guard for an empty group. The constructors never leave _count at 0.
      If _count = 0 Then Exit Sub

      If m_SnapDataCache Is Nothing Then m_SnapDataCache = GeneratePolylineSnapData()
      m_SnapData = m_SnapDataCache.ShallowClone
      m_SnapData.FilterToViewport = True

      ' Adds points.
      If m_DefinedPoints.Count > 1 Then
         Dim polyline As New CAD.Geometry.Polyline
         polyline.Points.AddPoints(m_DefinedPoints)

         ' Adds parallel vectors.
         Dim sequentialVectorization As CAD.Geometry.VectorCollection = polyline.SequentialVectorization
         m_SnapData.ApparentVectors.Add(sequentialVectorization)

         ' Adds perpindicular vector at start point.
         Dim perpVector As New CAD.Geometry.Vector(m_DefinedPoints.Item(0).Clone, m_DefinedPoints.Item(1).Clone)
         ' Point2 is replaced with a point one unit from the start, turned 90 degrees from the
         ' first segment. For a first segment along +X from (x0, y0), Point2 becomes (x0, y0 + 1).
         perpVector.Point2 = m_DefinedPoints.Item(0).OffsetPolar(1, perpVector.AngleRadians + Math.PI / 2)
         m_SnapData.ApparentVectors.Add(perpVector)

         Dim perimeterPolygon As CAD.Geometry.Polygon = polyline.PerimeterPolygon(SpacingWorld)
         If perimeterPolygon IsNot Nothing Then m_SnapData.ApparentVectors.Add(perimeterPolygon.EdgeVectors)

         ' Any failure while mitering or extending the offsets is swallowed. Secondary vectors may
         ' then be partly added or absent, and snap setup carries on.
         Try
            Dim pairPolyLine1 As New CAD.Geometry.Polyline(polyline.MiterPolylinePoints(SpacingWorld, CAD.Geometry.Vector.avVectorSide.TurnRightSide))
            Dim pairPolyLine2 As New CAD.Geometry.Polyline(polyline.MiterPolylinePoints(SpacingWorld, CAD.Geometry.Vector.avVectorSide.TurnLeftSide))
            For Each vect As CAD.Geometry.Vector In pairPolyLine1.SequentialVectorization
               Dim newvector = vect.Clone
               ' Each offset segment is lengthened by SpacingWorld before it is added as a
               ' secondary snap vector.
               newvector.SetLength(vect.Length + SpacingWorld)
               m_SnapData.SecondaryVectors.Add(newvector)
            Next
            For Each vect As CAD.Geometry.Vector In pairPolyLine2.SequentialVectorization
               Dim newvector = vect.Clone
               newvector.SetLength(vect.Length + SpacingWorld)
               m_SnapData.SecondaryVectors.Add(newvector)
            Next
         Catch
         End Try
      End If

      ' Built once, on the first call with a pair count. Later calls reuse the same collection, so
      ' circuits drawn during this operation are not added.
      If _count = 2 And _snapLines Is Nothing Then
         ' Add all vectors of the existing circuits.
         _snapLines = New CAD.Geometry.VectorCollection
         For Each circuit As CAD.Document.DrawingEntities.Circuit In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Circuits
            Dim vectors As CAD.Geometry.VectorCollection = circuit.Polyline.SequentialVectorization
            _snapLines.Add(vectors)
         Next
      End If

      If _snapLines IsNot Nothing Then
         m_SnapData.SnapVectors.Add(_snapLines)
      End If
   End Sub

#End Region

#Region " Finish "

   ''' <summary>
   ''' A normal finish never pairs. Pairing is reached only through ClosePairs.
   ''' </summary>
   Protected Overrides Sub Finish()
      FinishCircuits(False)
   End Sub

   ''' <summary>
   ''' All edits happen in one transaction, and any exception cancels it. The exception is not
   ''' rethrown, so spacing restore and the Done event still run. newCircuits collects the unpaired
   ''' circuits and the results of InsertGap.
   ''' </summary>
   Protected Overridable Sub FinishCircuits(pairCircuits As Boolean)
      Dim newCircuits As New CAD.Document.CircuitsCollection

      Try

         CAD.Application.App.ApplicationWorkspace.BeginTransaction("Draw Circuits")

         If m_DefinedPoints.Count > 1 Then

            ' One polyline per circuit, index 0 to _count - 1, in the offset order set by
            ' CreateLineGroups.
            Dim loops As CAD.Geometry.PolylineCollection = GeneratePolylines(New CAD.Geometry.Polyline(m_DefinedPoints))

            If _count = 2 Then

#Region "Close Circuit"

               ' Adjusts the circuit outside the "First-Last" line to not cross the circuit perpindicular to this line. 
               Dim snapVector As CAD.Geometry.Vector
               ' _snapLines always exists here because every constructor calls SetupSnap with
               ' _count 2. If the path starts on an existing circuit segment, both loop starts
               ' move to where their first segments meet that segment's line.
               snapVector = _snapLines.VectorAtPoint(m_DefinedPoints.FirstPoint)
               If snapVector IsNot Nothing Then loops(0).Points.FirstPoint.SetEqualTo(snapVector.LineIntersection(loops(0).StartVector))
               If snapVector IsNot Nothing Then loops(1).Points.FirstPoint.SetEqualTo(snapVector.LineIntersection(loops(1).StartVector))

               Dim circuits As CAD.Document.CircuitsCollection = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Circuits.FindCircuitsAtPoint(m_DefinedPoints.FirstPoint)
               If Not circuits Is Nothing Then
                  ' The existing circuit is cut only when exactly one circuit is found at the
                  ' point. The gap spans from the start of loop 0 to the start of loop 1.
                  If circuits.Count = 1 Then
                     newCircuits.SafeAddRange(circuits(0).InsertGap(New CAD.Geometry.Vector(loops(0).StartPoint, loops(1).StartPoint)))
                  End If
               End If

               ' The same trimming and gap cut, applied at the path's last point with the loops'
               ' end segments.
               snapVector = _snapLines.VectorAtPoint(m_DefinedPoints.LastPoint)
               If snapVector IsNot Nothing Then loops(0).Points.LastPoint.SetEqualTo(snapVector.LineIntersection(loops(0).EndVector))
               If snapVector IsNot Nothing Then loops(1).Points.LastPoint.SetEqualTo(snapVector.LineIntersection(loops(1).EndVector))

               circuits = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Circuits.FindCircuitsAtPoint(m_DefinedPoints.LastPoint)
               If Not circuits Is Nothing Then
                  If circuits.Count = 1 Then
                     newCircuits.SafeAddRange(circuits(0).InsertGap(New CAD.Geometry.Vector(loops(0).EndPoint, loops(1).EndPoint)))
                  End If
               End If
#End Region

            End If

            ' Both operands are evaluated. For example, with _count 4, j = 0 joins loops 0 and 1
            ' and j = 2 joins loops 2 and 3. Each circuit runs out along one line and back along
            ' its neighbour.
            If _count Mod 2 = 0 And pairCircuits Then

#Region " Let's pair these circuits! "
               For j As Integer = 0 To _count - 1 Step 2
                  Dim minipolyline As CAD.Geometry.Polyline = loops(j)
                  ' Changes loops(j) in place by adding the reversed points of loops(j + 1) after
                  ' its own.
                  minipolyline.Points.AddPoints(loops(j + 1).ReversePoints.Points)
                  Dim circuit As New CAD.Document.DrawingEntities.Circuit(minipolyline.Points)
                  CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.Add(circuit)
               Next
#End Region

            Else

#Region " No Pairing "

               ' The index gives alternating colors: even indexes are red and odd ones blue,
               ' matching the preview in Paint.
               Dim i As Integer = 0
               For Each poly In loops
                  Dim circuit As New CAD.Document.DrawingEntities.Circuit(poly.Points)
                  If i Mod 2 = 0 Then
                     circuit.Color = Drawing.Color.Red
                  Else
                     circuit.Color = Drawing.Color.Blue
                  End If

                  i += 1
                  CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.Add(circuit)
                  newCircuits.Add(circuit)
               Next
#End Region

            End If

            ' Tweaks the loops when they overlap the tubes by a few inches.
            EditorFunctions.CreateCircuitsFromDisconnectedCircuitsInCircuitsCollection(CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Circuits)

         End If

         ' Invalidate all Circuit Segments on Radiant Heating System
         CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.InvalidateCircuitSegments()

         ' Reached only when every step above succeeded.
         CAD.Application.App.ApplicationWorkspace.CommitTransaction()

      Catch
         ' Any failure undoes the whole transaction.
         CAD.Application.App.ApplicationWorkspace.CancelTransaction()
      End Try

      ' Kept in its own Try so a failed restore cannot stop RaiseEventDone.
      Try
         If _originalSpacing IsNot Nothing Then CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing = _originalSpacing
      Catch
      End Try

      RaiseEventDone()
   End Sub

#End Region

#Region " Paint "

   ''' <summary>
   ''' Works out to SpacingEach * _count. For example, 4 circuits at 6 give 24: the 18 between the
   ''' outermost lines plus one more spacing.
   ''' </summary>
   Protected Overrides ReadOnly Property SpacingWorld() As Double
      Get
         Return SpacingEach * (_count - 1) + SpacingEach
      End Get
   End Property

   ''' <summary>
   ''' Passes the base spacing through unchanged while still letting subclasses override it.
   ''' </summary>
   Protected Overrides ReadOnly Property SpacingEach() As Double
      Get
         Return MyBase.SpacingEach
      End Get
   End Property

   ''' <summary>
   ''' Previews only the tail of the path: the last one or two defined points plus the current drag
   ''' points, offset with GeneratePolylines. If anything throws, the base drag objects are used
   ''' instead.
   ''' </summary>
   Protected Overrides Function GetDragObjects(ByVal point As CAD.Geometry.PointG, ByVal snapResult As CAD.Application.Snap.SnapResult) As CAD.Application.DragObjectsCollection
      Dim dragObjects As New CAD.Application.DragObjectsCollection
      Try
         If m_DefinedPoints.Count > 0 Then
            Dim polyline As New CAD.Geometry.Polyline
            ' With three or more points, the point before the last is included, so the offsets
            ' near the last point are computed with the preceding segment.
            If m_DefinedPoints.Count > 2 Then polyline.Points.Add(m_DefinedPoints.Item(m_DefinedPoints.Count - 2))
            polyline.Points.Add(m_DefinedPoints.LastPoint)
            polyline.Points.AddPoints(Me.m_DragEntities.Points)
            ' Removes repeated points where drag points coincide with the last defined point, so
            ' no zero-length segment reaches the offsetting.
            polyline.RemoveSequentialDuplicatePoints()

            Dim polylines As CAD.Geometry.PolylineCollection = GeneratePolylines(polyline)

            ' Adds vectors to drag objects collection.
            For Each polyline In polylines
               Dim vectors As CAD.Geometry.VectorCollection = polyline.SequentialVectorization

               ' Both operands are evaluated. The second-to-last segment is redrawn only while
               ' there is more than one drag entity.
               If Me.m_DragEntities.Count > 1 And vectors.Count > 1 Then
                  dragObjects.AddVector(vectors(vectors.Count - 2))
               End If

               If vectors.Count > 0 Then
                  dragObjects.AddVector(vectors.LastVector)
               End If
            Next

            ' The circle's radius is half the distance between the outermost lines. For example, 4
            ' circuits at 6 give LineSpacing 18 and radius 9, matching offsets of plus and minus
            ' 9.
            dragObjects.Add(New CAD.Application.DragCircle(point, LineSpacing() / 2, Drawing.Color.DarkGray, 2))
         Else
            dragObjects.Add(New CAD.Application.DragCircle(point, LineSpacing() / 2, Drawing.Color.DarkGray, 2))
         End If
      Catch
         dragObjects = MyBase.GetDragObjects(point, snapResult)
      End Try

      Return dragObjects
   End Function

   ''' <summary>
   ''' Draws the full group for the defined points, in the same red/blue alternation as
   ''' FinishCircuits. It relies on GeneratePolylines returning exactly _count polylines.
   ''' </summary>
   Public Overrides Sub Paint(ByVal renderer As CAD.ViewRenderer)
      If m_DefinedPoints.Count > 1 Then
         Dim polyline As New CAD.Geometry.Polyline(m_DefinedPoints)
         Dim polylines As CAD.Geometry.PolylineCollection = GeneratePolylines(polyline)

         For i As Integer = 0 To _count - 1
            Dim currentPolyline As CAD.Geometry.Polyline = polylines(i)
            Dim vectors As CAD.Geometry.VectorCollection = currentPolyline.SequentialVectorization

            If i Mod 2 = 0 Then
               renderer.SetPen(Drawing.Color.Red, 2)
            Else
               renderer.SetPen(Drawing.Color.Blue, 2)
            End If

            renderer.DrawVectors(vectors)
         Next
      End If


      ' Holding Shift with a debugger attached also draws the apparent snap vectors in purple.
      If Debugger.IsAttached Then
         If My.Computer.Keyboard.ShiftKeyDown Then
            renderer.SetPen(Drawing.Color.Purple, 1)
            renderer.DrawVectors(m_SnapData.ApparentVectors)

         End If
      End If

   End Sub

#End Region

#Region " Popup "

   Protected Overrides Function GetPopupItems() As CAD.Application.MenuItemCollection
      Dim menuItems As CAD.Application.MenuItemCollection = MyBase.GetPopupItems()

      ' Pairing needs every line to have a partner, so the item is offered only for even counts.
      If _count Mod 2 = 0 Then
         menuItems.Insert(0, New CAD.Application.ButtonCommand("Close Circuit Pairs", Nothing, New CAD.Application.ButtonCommand.CommandExecute(AddressOf ClosePairs)))
      End If

      Return menuItems
   End Function


#End Region

#Region "Draw"

   ''' <summary>
   ''' Delegates to PointAlongVector on the vector from Point0 to point, with point as the reference
   ''' position.
   ''' </summary>
   Private Function LineFromPreviousPoint(ByVal Distance As Double, ByVal Point0 As CAD.Geometry.PointG, ByVal point As CAD.Geometry.PointG) As CAD.Geometry.PointG
      Dim v As New CAD.Geometry.Vector(Point0, point)
      Return v.PointAlongVector(Distance, point)
   End Function

   ''' <summary>
   ''' Half the distance between the outermost lines, which is the offset of the outermost circuit
   ''' from the path. For example, 4 circuits at 6 give 9.
   ''' </summary>
   Private ReadOnly Property SnapDelta() As Double
      Get
         Return Me.SpacingEach * (_count - 1) / 2
      End Get
   End Property

   ''' <summary>
   ''' When the base's IsLastPointDragFill is set, recomputes the last defined point along the final
   ''' segment's line at distance SnapDelta. A final segment of zero length has no direction, so it
   ''' is skipped.
   ''' </summary>
   Protected Sub AddLastPointDragFill()
      If m_DefinedPoints.Count > 1 Then
         If IsLastPointDragFill Then
            Dim point0 As CAD.Geometry.PointG = m_DefinedPoints.PreviousPoint(m_DefinedPoints.LastPoint)
            If Not m_DefinedPoints.LastPoint.IsEqualTo(point0, -1) Then
               m_DefinedPoints.Item(m_DefinedPoints.Count - 1) = LineFromPreviousPoint(SnapDelta, point0, m_DefinedPoints.LastPoint)
            End If
         End If
      End If
   End Sub

   Protected Overridable Sub ClosePairs()
      ' Repeats the even-count check because this method is overridable and callable apart from
      ' the popup.
      If _count Mod 2 = 0 Then
         AddLastPointDragFill()
         FinishCircuits(True)
      End If
   End Sub

#End Region

#Region "Drawing Outer Boundaries"

   ''' <summary>
   ''' Distance between the outermost lines: (_count - 1) * SpacingEach.
   ''' </summary>
   Private Function LineSpacing() As Double
      Return (_count - 1) * SpacingEach
   End Function

   ' Creates the line groups.
   Protected Overridable Function CreateLineGroups(ByVal polyline As CAD.Geometry.Polyline) As CAD.Geometry.PolylineCollection
      Dim loops As New CAD.Geometry.PolylineCollection

      For i As Integer = 0 To _count - 1 Step 1

         ' "/" is floating-point division here, so the offsets sit symmetrically around the picked
         ' path, SpacingEach apart. 4 circuits at 6 give -9, -3, 3, 9 and 3 circuits give -6, 0, 6,
         ' so only odd counts put a circuit on the path itself.
         Dim loop_polyline = New CAD.Geometry.Polyline(polyline.MiterPolylinePoints2((-(_count - 1) / 2 + i) * SpacingEach, CAD.Geometry.Vector.avVectorSide.TurnRightSide))

         loops.Add(loop_polyline)

      Next

      Return loops

   End Function

   ''' <summary>
   ''' If the path starts on a manifold point (default tolerance), every loop's first point
   ''' collapses onto it, so all circuits start at the manifold. _snapStartPoints must already be
   ''' filled by GeneratePolylineSnapData.
   ''' </summary>
   Protected Overridable Sub SnapFirstPointsToStart(ByVal polyline As CAD.Geometry.Polyline, ByVal loops As CAD.Geometry.PolylineCollection)
      If _snapStartPoints.Includes(polyline.Points.FirstPoint, -1) Then
         For Each p As CAD.Geometry.Polyline In loops
            If p.Points.Count > 0 Then
               p.Points.FirstPoint.SetEqualTo(polyline.Points.FirstPoint)
            End If
         Next
      End If
   End Sub

   ''' <summary>
   ''' The mirror of SnapFirstPointsToStart for the last point. It needs at least two path points,
   ''' so a single point is not treated as both start and end.
   ''' </summary>
   Protected Overridable Sub SnapLastPointsToStart(ByVal polyline As CAD.Geometry.Polyline, ByVal loops As CAD.Geometry.PolylineCollection)
      If Not _snapStartPoints Is Nothing Then
         If (_snapStartPoints.Includes(polyline.Points.LastPoint, -1) And polyline.Points.Count > 1) Then
            For Each p As CAD.Geometry.Polyline In loops
               p.Points.LastPoint.SetEqualTo(polyline.Points.LastPoint)
            Next
         End If
      End If
   End Sub

   ''' <summary>
   ''' If the path starts at an entry's midpoint, the loops' first points are spread along the entry
   ''' at its own spacing, converted to world units. The direction along the entry flips with the
   ''' side on which the second path point lies. At least two path points are needed.
   ''' </summary>
   Protected Overridable Sub AdjustFirstPointsAtEntries(ByVal polyline As CAD.Geometry.Polyline, ByVal loops As CAD.Geometry.PolylineCollection)
      For Each entity As CAD.Document.DrawingEntities.CADEntity In _entities
         Dim entry As CAD.Document.CircuitEntry = DirectCast(entity, CAD.Document.CircuitEntry)
         If entry.Vector.GetMidPoint.IsEqualTo(polyline.Points.FirstPoint, -1) Then
            'calculate the actual segment spacing, then create multiple points along the line.
            Dim segmentSpacing As Double = entry.Floorplan.ConvertToWorld(entry.EntrySpacing)
            Dim points As CAD.Geometry.PointCollection

            If entry.Vector.IsLeftTurn(polyline.Points.Item(1)) Then
               ' PointsAlongVectorOld returns 2 * _count points. Only the first _count are
               ' assigned, one per loop.
               points = PointsAlongVectorOld(entry.Vector, _count, segmentSpacing).Clone
            Else
               points = PointsAlongVectorOld(entry.Vector.ReverseVector, _count, segmentSpacing).Clone
            End If

            For i As Integer = 0 To _count - 1
               loops(i).Points.FirstPoint.SetEqualTo(points.Item(i))
            Next
         End If
      Next

   End Sub

   ''' <summary>
   ''' The same spreading at the path's last point. The direction choice is mirrored relative to the
   ''' start because the path arrives at the entry instead of leaving it.
   ''' </summary>
   Protected Overridable Sub AdjustLastPointsAtEntries(ByVal polyline As CAD.Geometry.Polyline, ByVal loops As CAD.Geometry.PolylineCollection)
      For Each entity As CAD.Document.DrawingEntities.CADEntity In _entities
         Dim entry As CAD.Document.CircuitEntry = DirectCast(entity, CAD.Document.CircuitEntry)
         If entry.Vector.GetMidPoint.IsEqualTo(polyline.Points.LastPoint, -1) Then
            'calculate the actual segment spacing, then create multiple points along the line.
            Dim segmentSpacing As Double = entry.Floorplan.ConvertToWorld(entry.EntrySpacing)
            Dim points As CAD.Geometry.PointCollection

            ' Reads the second-to-last path point, so it needs at least two points. Any failure is
            ' passed on by GeneratePolylines.
            If entry.Vector.IsLeftTurn(polyline.Points.Item(polyline.Points.Count - 2)) Then
               points = PointsAlongVectorOld(entry.Vector.ReverseVector, _count, segmentSpacing)
            Else
               points = PointsAlongVectorOld(entry.Vector, _count, segmentSpacing)
            End If

            For i As Integer = 0 To _count - 1
               loops(i).Points.LastPoint.SetEqualTo(points.Item(i))
            Next
         End If

      Next
   End Sub


   ''' <summary>
   ''' Returns _count offset polylines with adjusted end points, for example 3 polylines offset by
   ''' -6, 0 and 6 when SpacingEach is 6.
   ''' </summary>
   Protected Overloads Overridable Function GeneratePolylines(ByVal polyline As CAD.Geometry.Polyline) As CAD.Geometry.PolylineCollection
      ' these are the circuits
      Dim rps As New CAD.Geometry.PolylineCollection

      Try
         ' Order matters, because each step overwrites end points set by the one before. At the
         ' last point the entry spacing runs after the manifold snap and wins. At the first point
         ' the manifold snap runs last and wins. Any failure is passed on to the caller.
         rps = CreateLineGroups(polyline)
         SnapLastPointsToStart(polyline, rps)
         AdjustLastPointsAtEntries(polyline, rps)
         AdjustFirstPointsAtEntries(polyline, rps)
         SnapFirstPointsToStart(polyline, rps)

      Catch
         ' Rethrows unchanged. GetDragObjects falls back to base drag objects, and FinishCircuits
         ' cancels its transaction.
         Throw
      End Try

      Return rps
   End Function

   ''' <summary>
   ''' Produces evenly spaced points starting at the vector's first point, in the vector's
   ''' direction.
   ''' </summary>
   Private Function PointsAlongVectorOld(vector As CAD.Geometry.Vector, pointCount As Integer, spacing As Double) As CAD.Geometry.PointCollection
      Dim pointSet As New CAD.Geometry.PointCollection
      Dim pX As Double
      Dim pY As Double
      Dim _vector As CAD.Geometry.Vector = vector.Clone
      ' For example, 3 points at spacing 6 along +X from (0,0) give a length of 12 and a step of
      ' 12/2 = 6.
      Dim length = spacing * (pointCount - 1)
      _vector.SetLength(length)

      Dim dx = _vector.Point2.X - _vector.Point1.X
      Dim dy = _vector.Point2.Y - _vector.Point1.Y

      ' Runs twice the requested count. The example above yields x = 0, 6, 12, 18, 24, 30.
      For i = 0 To (pointCount * 2) - 1
         pX = (i * dx / (pointCount - 1))
         pY = (i * dy / (pointCount - 1))

         pointSet.AddNew(_vector.Point1.X + pX, _vector.Point1.Y + pY, "")
      Next i

      Return pointSet
   End Function

#End Region

#Region "Snap"

   ''' <summary>
   ''' Builds the snap data that does not depend on the picked path, and resets m_SnapCircuits,
   ''' _snapStartPoints, m_Manifolds and m_Rooms on the way. SetupSnap caches the result, so this
   ''' runs once per instance.
   ''' </summary>
   Protected Overridable Function GeneratePolylineSnapData() As CAD.Application.Snap.SnapData

      If _count = 0 Then Return Nothing

      Dim snapData As New CAD.Application.Snap.SnapData

      ' The path must stay half the group width further in than the required wall offset so the
      ' outermost circuit keeps that offset. With 4 circuits at 6 this is 9, so a wall offset of 6
      ' shrinks boundaries by 15.
      Dim halfCircuitSpacing As Double = SpacingEach * (_count - 1) / 2.0

      snapData.Clear()
      m_SnapCircuits = New CAD.Geometry.PointCollection
      _snapStartPoints = New CAD.Geometry.PointCollection
      m_Manifolds = New CAD.Document.ManifoldCollection

      ' Adds every Point of every manifold.
      For Each manifold As CAD.Document.DrawingEntities.Manifold In CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Manifolds
         m_SnapCircuits.Add(manifold.Point)
         m_Manifolds.Add(manifold)
         _snapStartPoints.Add(manifold.Point)

         ' A region around each manifold: the manifold vector's bounding polygon, inflated by 3.
         Dim snapItem As New CAD.Application.Snap.SnapRegion(manifold.Vector.BoundingPolygon(1).InflatePolygon(3))
         snapData.SnapItems.Add(snapItem)
      Next manifold

      ' Adds every point and vector at every existing circuit.
      m_Circuits = CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Circuits

      ' Adds the midpoint of every circuit entry.
      _snapTerminationPoints = New CAD.Geometry.PointCollection
      _entities = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(CAD.Document.CircuitEntry))
      For Each entity As CAD.Document.DrawingEntities.CADEntity In _entities
         Dim entry As CAD.Document.CircuitEntry = DirectCast(entity, CAD.Document.CircuitEntry)
         ' Each entry midpoint serves as a snap point and as a termination point.
         _snapTerminationPoints.Add(entry.Vector.GetMidPoint)
         snapData.SnapPoints.Add(entry.Vector.GetMidPoint)
         snapData.TerminationPoints.Add(entry.Vector.GetMidPoint)
      Next

#Region "Snap Points and Vectors from Zones "
      ' Generate list of snap points and vectors from zones/regions/panels

      Dim joistAreas As CAD.Document.DrawingEntities.JoistAreaCollection = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.JoistAreas
      m_Rooms = New CAD.Geometry.VectorCollection

      For Each room As CAD.Document.DrawingEntities.Room In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Rooms
         Dim zoneOffset As Double = room.Floorplan.ConvertToWorld(room.LayoutSettings.OffsetFromWalls)

         ' Rooms with tubing in joists add no boundary snaps. A joist area at the room centroid
         ' skips the room, and the branch adds nothing otherwise either.
         If room.FloorRadiantPanel.RadiantPanel.IsTubingInJoists Then

            ' Is the radiant panel joist loops layout.
            Dim joistArea As CAD.Document.DrawingEntities.JoistArea = joistAreas.FindJoistAreaAtPoint(room.RoomBoundary.Polygon.Centroid)
            If Not joistArea Is Nothing Then Continue For

         Else

            ' Is not the radiant panel serpentine layout.
            Try
               ' Rooms with area 1 or less are skipped. A failed shrink skips only that room.
               If room.RoomBoundary.Polygon.Area > 1 Then
                  Dim exclusionPolygon As CAD.Geometry.Polygon = room.RoomBoundary.Polygon.ShrinkPolygon(zoneOffset + halfCircuitSpacing)
                  snapData.SnapPoints.AddPoints(exclusionPolygon.Points)
                  snapData.SnapVectors.Add(exclusionPolygon.EdgeVectors)
               End If
            Catch
            End Try


         End If
      Next

      ' Generates snapData based on circuit areas.
      For Each area As CAD.Document.CircuitArea In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.CircuitAreaEntities
         ' Circuit areas get the same offset boundary as rooms, with no area check. A failure
         ' skips only that area.
         Try
            Dim loopOffset As Double = area.Floorplan.ConvertToWorld(area.LayoutSettings.OffsetFromWalls)
            Dim exclusionPolygon As CAD.Geometry.Polygon = area.Polygon.ShrinkPolygon(loopOffset + halfCircuitSpacing)
            snapData.SnapPoints.AddPoints(exclusionPolygon.Points)
            snapData.SnapVectors.Add(exclusionPolygon.EdgeVectors)
         Catch
         End Try
      Next area

      ' Generates snapData and borders based on snowmelt area polygon.
      For Each area As CAD.Document.DrawingEntities.SnowMeltArea In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.SnowMeltAreas
         Dim loopOffset As Double = area.Floorplan.ConvertToWorld(area.LayoutSettings.OffsetFromWalls)
         Try
            ' Snow-melt areas get the same offset boundary as rooms, also limited to areas larger
            ' than 1.
            If area.Polygon.Area > 1 Then
               Dim exclusionPolygon As CAD.Geometry.Polygon = area.Polygon.ShrinkPolygon(loopOffset + halfCircuitSpacing)
               snapData.SnapPoints.AddPoints(exclusionPolygon.Points)
               snapData.SnapVectors.Add(exclusionPolygon.EdgeVectors)
            End If
         Catch
         End Try
      Next area

      ' Generates snapData based on room objects.
      For Each obstacle As CAD.Document.DrawingEntities.RoomObject In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.RoomObjects

         Try
            ' Only obstacles that forbid circuits below and have at least three points count.
            ' Their polygon is inflated outward, and only its edges become snap vectors.
            If obstacle.AllowCircuitsBelow = False And obstacle.Polygon.Points.Count > 2 Then
               Dim circuitOffset As Double = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.ConvertToWorld(obstacle.CircuitOffset)
               Dim exclusionPolygon As CAD.Geometry.Polygon = obstacle.Polygon.InflatePolygon(circuitOffset + halfCircuitSpacing)

               snapData.SnapVectors.Add(exclusionPolygon.EdgeVectors)
            End If
         Catch
         End Try
      Next

#End Region

#Region " Snap Vectors from circuit Loops "

      ' Adds every existing vector.

      Dim circleOffset As Double = SpacingEach + halfCircuitSpacing - 12

      ' circleOffset can be negative. For example, 2 circuits at 6 give 6 + 3 - 12 = -3.
      For Each circuit As CAD.Document.DrawingEntities.Circuit In m_Circuits
         Try
            Dim circuitPermimterPolygon = circuit.PermimeterPolygon

            Dim vectors As CAD.Geometry.VectorCollection
            If circuitPermimterPolygon IsNot Nothing AndAlso circuitPermimterPolygon.Points.Count > 2 Then
               ' Offsets this close to zero use the perimeter edges as they are. For example, 2
               ' circuits at 8 give 8 + 4 - 12 = 0.
               If Math.Abs(circleOffset) >= 0.001 Then
                  vectors = circuitPermimterPolygon.InflatePolygon(circleOffset).EdgeVectors
               Else
                  vectors = circuitPermimterPolygon.EdgeVectors.ShallowClone
               End If

               ' Edges shorter than 3 are dropped. The rest go into both apparent and secondary
               ' vectors.
               vectors.RemoveShortVectors(3)
               snapData.ApparentVectors.Add(vectors)

               snapData.SecondaryVectors.Add(vectors) ' This allows a pair to be joined.
            End If

         Catch
         End Try

         Dim polylineVectors As CAD.Geometry.VectorCollection = circuit.Polyline.SequentialVectorization

         ' Both operands are evaluated. Manifold-connected circuits drop their first and last
         ' segments from the apparent vectors.
         If circuit.IsManifoldConnected And circuit.Polyline.Points.Count > 2 Then
            polylineVectors.RemoveAt(0)
            polylineVectors.RemoveAt(polylineVectors.Count - 1)
         ElseIf circuit.Polyline.Points.Count > 1 Then

            ' Evaluated left to right, this reduces to SpacingEach / 2. For example, spacing 6
            ' puts snap points 3 to each side of both circuit ends.
            Dim segmentSpacing As Double = Me.SpacingWorld / _count / 2

            Dim FirstPoint As CAD.Geometry.Vector = circuit.Polyline.SequentialVectorization(0)
            Dim LastPoint As CAD.Geometry.Vector = circuit.Polyline.SequentialVectorization.LastVector

            snapData.SnapPoints.Add(FirstPoint.Point1.OffsetPolar(segmentSpacing, FirstPoint.AngleRadians + Math.PI / 2))
            snapData.SnapPoints.Add(FirstPoint.Point1.OffsetPolar(segmentSpacing, FirstPoint.AngleRadians - Math.PI / 2))
            snapData.SnapPoints.Add(LastPoint.Point2.OffsetPolar(segmentSpacing, LastPoint.AngleRadians + Math.PI / 2))
            snapData.SnapPoints.Add(LastPoint.Point2.OffsetPolar(segmentSpacing, LastPoint.AngleRadians - Math.PI / 2))

         End If

         ' Drops segments shorter than SpacingWorld - 1. For example, 2 circuits at 6 give
         ' SpacingWorld 12, so segments under 11 are dropped.
         polylineVectors.RemoveShortVectors(SpacingWorld - 1)
         snapData.ApparentVectors.Add(polylineVectors)

      Next circuit

#End Region

      Return snapData

   End Function

#End Region

End Class
