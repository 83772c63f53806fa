Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units
Imports System.Collections.ObjectModel

Friend Class TubingAreaCalculator
	''' <summary>
	''' These are grid spacings in drawing units. The fine spacing is for per-point assignment, and
	''' the coarse spacing is for rooms over 1000 ft².
	''' </summary>
	Public Shared ReadOnly Property FineGridPointSize As Double = 5.0
	Public Shared ReadOnly Property UnheatedGridPointSize As Double = 24.0
	Public Event Progress As EventHandler(Of TubingAreaCalculatorProgressArgs)

	Friend Shared Sub SplitCircuitSegments(floorplanDrawing As FloorplanDrawing)
		Dim radiantAreas As New RadiantAreaCollection
		Dim vectors As New VectorCollection
		Dim polygons As New PolygonCollection
		If Not floorplanDrawing.Settings.IsCircuitSegmentsValid Then
			radiantAreas.AddRange(floorplanDrawing.Rooms)
			radiantAreas.AddRange(floorplanDrawing.SnowMeltAreas)
			For Each radiantArea As IRadiantArea In radiantAreas
				vectors.Add(radiantArea.Polygon.EdgeVectors)
				' The panels are cleared first because SplitSegments adds each new segment to the
				' panel of the area it falls in.
				radiantArea.RadiantPanel.CircuitSegments.Clear()
			Next
			For Each room As RoomObject In floorplanDrawing.RoomObjects
				'Create a vector collection to contain all room section edges, so that when used to parse circuits, 
				'they will end/start where room sections interesect
				If room.ObjectType <> RoomObjectType.FloorNotHeated Then
					vectors.Add(room.Polygon.EdgeVectors)
					polygons.Add(room.Polygon)
				End If
			Next
			Dim circuitEntities As EntityCollection = floorplanDrawing.Entities.EntitiesByType(GetType(Circuit))
			For Each circuit As Circuit In circuitEntities
				TubingAreaCalculator.SplitSegments(circuit, vectors, radiantAreas, polygons)
				circuit.TubingAreas.Clear()
				' New segments make any earlier areas out of date.
				floorplanDrawing.Settings.InvalidateCircuitAreas()
			Next
			floorplanDrawing.Settings.IsCircuitSegmentsValid = True
		End If
	End Sub

	Friend Shared Sub SplitSegments(circuit As Circuit, vectorCollection As VectorCollection,
									radiantAreaCollection As RadiantAreaCollection, polygonCollection As PolygonCollection)
		Dim areaVectors As New VectorCollection
		If circuit.Polyline.Points.Count() > 1 Then
			areaVectors.Add(circuit.Polyline.SequentialVectorization)
			Dim polyline As New Polyline
			polyline.Points.Add(areaVectors(0).Point1)
			Dim circuitSegments As New CircuitSegmentCollection
			Dim previousVector As Vector = Nothing
			' A new segment begins wherever a vector's end D differs from the previous vector's
			' end D. Further splits are made where a vector crosses a room or room object edge.
			For Each vector As Vector In areaVectors
				'See if this vector contains 1 ft and if so see if it is inside the loop area
				If previousVector Is Nothing OrElse vector.Point2.D = previousVector.Point2.D Then
					'Nothing to do
				Else
					'Create a new segment
					Dim radiantArea As IRadiantArea = radiantAreaCollection.FindAreaAtPoint((New Vector(polyline.Points(0), polyline.Points(1))).GetMidPoint)
					' The area and cover are taken at the midpoint of the first edge of the
					' polyline. The polyline always has at least two points here, because each
					' earlier vector added its end point.
					Dim segmentIsCovered As Boolean = polygonCollection.IsPointInside((New Vector(polyline.Points(0), polyline.Points(1))).GetMidPoint, False)
					Dim newCircuitSegment As New CircuitSegment(circuit, polyline, radiantArea)
					newCircuitSegment.Polyline.RemoveSequentialDuplicatePoints()
					newCircuitSegment.IsCovered = segmentIsCovered
					' The finished segment was built from earlier vectors, so its below flag comes
					' from previousVector and not from this vector.
					newCircuitSegment.IsBelow = previousVector.Point2.D < 0.0
					circuitSegments.Add(newCircuitSegment)
					If radiantArea IsNot Nothing Then radiantArea.RadiantPanel.CircuitSegments.Add(newCircuitSegment)
					'Start a new circuit segment point
					polyline = New Polyline
					polyline.Points.Add(vector.Point1)
				End If
				Dim collection As New PointCollection
				For Each v As Vector In vectorCollection
					If v.CanVectorsIntersect(vector) AndAlso Not vector.IsParallelToVector(v) Then
						Dim ip As PointG = vector.IntersectPoint(v, True)
						If ip IsNot Nothing Then collection.Add(ip)
					End If
				Next
				If collection.Count > 0 Then
					' The crossings are sorted from the vector's start so that the split pieces
					' follow the tube's direction.
					collection = collection.SortByDistanceFromPoint(vector.Point1)
					For Each ip As PointG In collection
						polyline.AddPoint(ip)
						Dim radiantArea As IRadiantArea = radiantAreaCollection.FindAreaAtPoint((New Vector(polyline.Points(0), polyline.Points(1))).GetMidPoint)
						Dim segmentIsCovered As Boolean = polygonCollection.IsPointInside((New Vector(polyline.Points(0), polyline.Points(1))).GetMidPoint, False)
						' A two-point piece shorter than one foot, outside every radiant area, is
						' merged into the previous segment and does not become a segment of its
						' own. This happens only once a segment exists.
						Dim lessThanOneFoot As Boolean = ((radiantArea Is Nothing) And (polyline.Points.Count = 2) And (circuit.Floorplan.ConvertFromWorld(polyline.Length) < 1.0 * UnitLength.Feet) And (circuitSegments.Count > 0))
						If lessThanOneFoot Then
							' The split point is appended to the last segment. The new polyline
							' below still starts at this point.
							circuitSegments(circuitSegments.Count - 1).Polyline.Points.Add(ip)
						Else
							Dim newFloorplanSegment As New CircuitSegment(circuit, polyline, radiantArea)
							newFloorplanSegment.Polyline.RemoveSequentialDuplicatePoints()
							newFloorplanSegment.IsCovered = segmentIsCovered
							newFloorplanSegment.IsBelow = vector.Point2.D < 0.0
							circuitSegments.Add(newFloorplanSegment)
							If radiantArea IsNot Nothing Then radiantArea.RadiantPanel.CircuitSegments.Add(newFloorplanSegment)
						End If
						'Start a new circuit segment Point
						polyline = New Polyline
						polyline.Points.Add(ip)
					Next
					' Whatever lies past the last crossing starts the next piece.
					polyline.Points.Add(vector.Point2)
				Else
					polyline.Points.Add(vector.Point2)
				End If
				previousVector = vector
			Next
			' The last open polyline is closed as a segment. Its area, cover and below flag are
			' worked out as above.
			If polyline.Points.Count > 1 Then
				'Finish the last segment
				Dim radiantArea As IRadiantArea = radiantAreaCollection.FindAreaAtPoint((New Vector(polyline.Points(0), polyline.Points(1))).GetMidPoint)
				Dim segmentIsCovered As Boolean = polygonCollection.IsPointInside((New Vector(polyline.Points(0), polyline.Points(1))).GetMidPoint, False)
				Dim newFloorplanSegment As New CircuitSegment(circuit, polyline, radiantArea)
				newFloorplanSegment.Polyline.RemoveSequentialDuplicatePoints()
				newFloorplanSegment.IsCovered = segmentIsCovered
				newFloorplanSegment.IsBelow = previousVector.Point2.D < 0.0
				circuitSegments.Add(newFloorplanSegment)
				If radiantArea IsNot Nothing Then radiantArea.RadiantPanel.CircuitSegments.Add(newFloorplanSegment)
			End If
			circuit.Segments = circuitSegments
		Else
			' A circuit with fewer than two points gets no segments.
			circuit.Segments = New CircuitSegmentCollection
		End If
	End Sub

	Friend Sub CalculateCircuitAreas(floorplanDrawing As FloorplanDrawing)
		For Each circuit As Circuit In floorplanDrawing.Circuits
			circuit.TubingAreas.Clear()
		Next

		For Each room As Room In floorplanDrawing.Rooms
			CreateTubingAreasForEntities(floorplanDrawing, room)
		Next

		For Each snowMeltArea As SnowMeltArea In floorplanDrawing.SnowMeltAreas
			CreateTubingAreasForEntities(floorplanDrawing, snowMeltArea)
		Next

		For Each circuit As Circuit In floorplanDrawing.Circuits
			Try
				' A circuit with no primary area from its rooms gets its largest area marked
				' primary.
				If Not circuit.TubingAreas.HasPrimaryHeatingArea Then
					Dim largerstTubingArea As RadiantTubingArea = circuit.TubingAreas.LargestArea
					If largerstTubingArea IsNot Nothing Then largerstTubingArea.IsPrimaryHeatingArea = True
				End If
			Catch
			End Try
		Next
	End Sub

	Public Sub CalculateCircuitAreasTwo(floorplanDrawing As FloorplanDrawing)
		Dim i As Integer = 1
		Dim iCount As Integer = floorplanDrawing.Rooms.Count
		floorplanDrawing.Document.RadiantHeatingSystem.InvalidateRadiantDesign()
		' This must come before SplitCircuitSegments. Without it, the guard there would skip the
		' re-split.
		floorplanDrawing.Settings.InvalidateCircuitSegments()
		For Each room As Room In floorplanDrawing.Entities.EntitiesByType(GetType(Room))
			room.FloorRadiantPanel.RadiantTubingAreas.Clear()
			room.FloorRadiantPanel.CircuitSegments.Clear()
		Next
		SplitCircuitSegments(floorplanDrawing)
		Dim sw As New Stopwatch
		sw.Start()
		' Each room is handled on a worker thread. Progress handlers therefore run off the UI
		' thread.
		Parallel.ForEach(floorplanDrawing.Rooms,
				   Sub(room)
					   room.FloorRadiantPanel.RadiantTubingAreas.Clear()
					   CalculateUnheatedPointGridTime(room)
					   ' The segments are cloned after their areas are set, so the next run can
					   ' reuse the grid points when nothing has changed.
					   room.CachedCircuitSegments = room.FloorRadiantPanel.CircuitSegments.Clone
					   ' i is read before it is incremented, and other threads race on it. As a
					   ' result, reported percents can repeat or arrive out of order. With 4 rooms
					   ' the values are near 25, 50, 75 and 100.
					   RaiseEvent Progress(Me, New TubingAreaCalculatorProgressArgs(floorplanDrawing, room, (i / iCount) * 100.0))
					   Threading.Interlocked.Increment(i)
				   End Sub)
		sw.Stop()
		' Once this is set, CreateTubingAreasForEntities takes its area from the summed segment
		' areas and no longer prorates by length.
		floorplanDrawing.Settings.IsCircuitAreasValid = True

	End Sub
	''' <summary>
	''' Determines if the center of a square contained in two x, y (left, bottom) and (right, top) values
	''' ... is within distance of the line bounded by two x, y points (x1, y1) and (x2, y2)
	''' </summary>
	''' <param name="centerOfSquare">X coordinate of the point you want to see if the point represented by x1, y1 is within the distance</param>
	''' <param name="square1">The right or top edge of the square</param>
	''' <param name="square2">The left or bottom edge of the square</param>
	''' <param name="distance">Distance both bounds will be inflated by</param>
	Private Function IsWithinVectorBounds(centerOfSquare As Double, square1 As Double, square2 As Double, distance As Double) As Boolean
		' Returns True when the centre lies between the two bounds, in either order, widened by
		' distance on both sides, with strict limits. Bounds 10 and 20 with distance 3 accept 7 <
		' c < 23. An infinite distance accepts every value.
		If centerOfSquare > (square1 - distance) AndAlso centerOfSquare < square2 + distance Then Return True
		If centerOfSquare > (square2 - distance) AndAlso centerOfSquare < square1 + distance Then Return True
		Return False
	End Function

	Private Sub CreateTubingAreasForEntities(floorplanDrawing As FloorplanDrawing, radiantArea As IRadiantArea)
		' This is always True, so the branch at 209 depends only on IsCircuitAreasValid.
		Dim strictLowerBounds As Boolean = True
		radiantArea.RadiantPanel.TubingAreas.Clear()
		Dim totalSegmentLength As Double = radiantArea.RadiantPanel.CircuitSegments.TotalHeatingLength
		Dim uniqueCircuits As Collection(Of Circuit) = radiantArea.RadiantPanel.CircuitSegments.GetUniqueCircuits

		For Each circuit As Circuit In uniqueCircuits
			Dim totalCircuitLen As Double = circuit.Polyline.FilletedLength
			Dim totalLineLen As Double = circuit.Polyline.Length 'For calculating length to area size
			Dim minimumLength As Double = Math.Min(circuit.Segments.TotalHeatingLength, totalCircuitLen)
			Dim tmpSegmentCollection As CircuitSegmentCollection = radiantArea.RadiantPanel.CircuitSegments.HeatingSegments.FilterbyCircuit(circuit)
			Dim totalTubingAreaLength As Double = tmpSegmentCollection.TotalHeatingLength
			Dim newTubingArea As New RadiantTubingArea With {
							.CircuitSegments = tmpSegmentCollection,
							.Circuit = circuit
						}
			If TypeOf radiantArea Is Room Then newTubingArea.Room = radiantArea
			newTubingArea.RadiantArea = radiantArea
			If TypeOf radiantArea Is SnowMeltArea Then
				Dim snowMeltArea As SnowMeltArea = radiantArea
				' The area is prorated by this circuit's share of heating length. For example, 200
				' ft² with 300 of 600 length gives 100 ft².
				newTubingArea.Area = snowMeltArea.SnowMeltPanel.EstimatedHeatedArea * totalTubingAreaLength / radiantArea.RadiantPanel.CircuitSegments.TotalHeatingLength
				newTubingArea.SnowMelt = snowMeltArea
			ElseIf (floorplanDrawing.Settings.IsCircuitAreasValid = True) And strictLowerBounds Then
				newTubingArea.Area = floorplanDrawing.ConvertAreaFromWorld(tmpSegmentCollection.TotalCalculatedArea)
			Else
#Region "Floor tube areas"
				'Set the tubing area based on the room's floor estimated heated area and the segment length
				Dim totalHeatingLength As Double = radiantArea.RadiantPanel.CircuitSegments.TotalHeatingLength
				If totalHeatingLength > 0 Then
					' The room area is prorated the same way. When no heating length exists, the
					' area is set to zero.
					newTubingArea.Area = newTubingArea.Room.FloorRadiantPanel.EstimatedHeatedArea * totalTubingAreaLength / totalHeatingLength
				Else
					newTubingArea.Area = UnitArea.Zero
				End If
#End Region
			End If
			' The filleted length is scaled by this area's share of the straight polyline length.
			' For example, 480 filleted, 500 straight and 100 in the area gives 96.
			newTubingArea.TubingLength = floorplanDrawing.ConvertFromWorld(totalCircuitLen * totalTubingAreaLength / totalLineLen)
			'We need to localize which circuit gets tagged as primary based on segments in room, not on an overall project basis
			If _
				((totalTubingAreaLength > totalSegmentLength * 0.2 And totalTubingAreaLength > circuit.Polyline.Length * 0.6) Or (totalTubingAreaLength > totalSegmentLength * 0.85) Or
				(totalTubingAreaLength > minimumLength * 0.85)) And radiantArea IsNot Nothing And radiantArea.IsRadiantConditioned Then
				' A circuit is primary here when the area is radiant conditioned and one of three
				' tests holds. The first is over 20% of the area's heating length plus over 60% of
				' the circuit polyline. The second is over 85% of the area's heating length. The
				' third is over 85% of the smaller of the circuit's heating and filleted lengths.
				newTubingArea.IsPrimaryHeatingArea = True
			Else
				newTubingArea.IsPrimaryHeatingArea = False
			End If
			' Areas with zero tubing length or zero area are added neither to the circuit nor to
			' the panel.
			If newTubingArea.TubingLength > UnitLength.Zero And newTubingArea.Area > UnitArea.Zero Then
				circuit.TubingAreas.Add(newTubingArea)
				radiantArea.RadiantPanel.TubingAreas.Add(newTubingArea)
			End If
		Next

	End Sub
#Region "Unheated Gridpoints"
	''' <summary>
	'''  Determine if the the grid points are closer to wall or circuit or else based on proximity add it the appropriate cache.
	'''  Then calc the areas
	''' </summary>
	''' <param name="room">Room</param>
	''' <remarks>Takes a long time</remarks>
	Friend Sub CalculateUnheatedPointGridTime(room As Room)
		' Rooms over 1000 ft² use the coarse 24-step sampling, which is prorated by length, in
		' place of the per-point assignment.
		If room.InteriorArea > 1000.0 * UnitArea.Feet2 Then
			AssignPointsToCircuitSegmentsbyVector(room)
			Exit Sub
		End If
		room.FloorRadiantPanel.CachedUnheatedGridPoints.Clear()
		room.FloorRadiantPanel.CachedHeatedGridPoints.Clear()
		' Rooms of area 1.0 or less in drawing units are skipped.
		If room.Polygon.Area > 1.0 Then
			CalculateHiResUnheatedPointGridTime(room)
		End If
	End Sub
	''' <summary>
	'''  Determine if the the grid points are closer to wall or circuit or else based on proximity add it the appropriate cache.
	'''  Then calc the areas
	''' </summary>
	''' <param name="room">Room</param>
	Friend Sub AssignPointsToCircuitSegmentsbyVector(room As Room)
		If room.FloorRadiantPanel.CircuitSegments.Count = 0 Then Exit Sub
		Dim loopArea As GeneralPolygon = room.LoopArea
		' The cache is reused only when the segments match and the loop area is the same size.
		' Values are copied by index, so both collections must hold segments in the same order.
		If room.CachedCircuitSegments IsNot Nothing And room.CachedLoopArea IsNot Nothing Then
			If room.CachedCircuitSegments.IsEqualTo(room.FloorRadiantPanel.CircuitSegments) AndAlso room.CachedLoopArea.Area = loopArea.Area Then
				Dim i As Integer = 0
				For Each segment In room.FloorRadiantPanel.CircuitSegments
					Dim cachedSegment As CircuitSegment = room.CachedCircuitSegments(i)
					segment.SetGridPoints(cachedSegment.GridPoints)
					segment.Area = cachedSegment.Area
					i += 1
				Next
				Exit Sub
			End If
		End If
		room.CachedLoopArea = loopArea
		Dim coveredAreas As PolygonCollection = room.FloorRadiantPanel.GetCoveredAreas
		Dim totalLength As Double = room.FloorRadiantPanel.CircuitSegments.TotalHeatingLength
		' A 24 grid with cells of 240 means 10 grid steps per cell.
		Dim totalUnheatedArea As Double = CalcUnheatedPointGridLite(room, UnheatedGridPointSize, 10.0 * 24.0, coveredAreas)
		'Get the cicuit covered area so the unheated areas can be calculated by subtracting out all of the heated areas that touch it
		Dim heatedArea As Double = room.FloorRadiantPanel.EstimatedHeatedArea(coveredAreas).ConvertTo(UnitArea.Inches2) - totalUnheatedArea
		For Each circuitSegment In room.FloorRadiantPanel.CircuitSegments.HeatingSegments
			circuitSegment.Area = heatedArea * circuitSegment.Length / totalLength
		Next
	End Sub


	Private Function CalcUnheatedPointGridLite(room As Room, gridPointSize As Double, sampleSize As Double, coveredAreas As PolygonCollection) As Double
		Dim searchDistance As Double = gridPointSize / 2
		Dim filteredVectorSegmentPairs(,) As VectorSegmentPairCollection = GetVectorSegmentPairs(room, sampleSize)
		Dim iCount As Integer = 0
		If room.FloorRadiantPanel.CircuitSegments.Count = 0 Then Return 0.0
		Dim bounds As RectangleG = room.RoomBoundary.Polygon.BoundingRectangle
		Dim generalPolygon As New GeneralPolygon(room.RoomBoundary.Polygon, coveredAreas)
		generalPolygon.CropHoles()
		Dim tmpArea As Double = generalPolygon.Area
		' If cropping gives a negative area or one larger than the boundary, the full boundary
		' area is used instead.
		If tmpArea < 0 Or tmpArea > room.RoomBoundary.Polygon.Area Then tmpArea = room.RoomBoundary.Polygon.Area
		Dim vectors As VectorCollection = room.RoomBoundary.Polygon.EdgeVectors
		' Double divided by Double and stored in an Integer is rounded. The loops run from 0 To
		' count inclusive, so a width of 100 with a step of 5 gives 21 columns, from 0 to 100.
		Dim widthCount As Integer = bounds.Width / gridPointSize
		Dim heightCount As Integer = bounds.Height / gridPointSize
		Dim unmaskedPoints As New PointCollection
		Dim maskedPoints As New PointCollection
		Dim gridPoint As PointG
		Dim bKeeper As Boolean
		For i As Integer = 0 To widthCount
			For j As Integer = 0 To heightCount
				gridPoint = New PointG(bounds.LeftX + i * gridPointSize, bounds.BottomY + j * gridPointSize)
				bKeeper = False
				If Polygon.FastIsXYInside(gridPoint.X, gridPoint.Y, vectors) Then
					If Not coveredAreas.FastIsPointInside(gridPoint) Then
						iCount += 1
						'Look for closest vector
						Dim lowestDistance As Double = Double.PositiveInfinity
						' The Double index is rounded to the nearest whole number (ties to even),
						' so each fine point reads the pairs of the nearest coarse cell point.
						' With a step of 24 and cells of 240, i = 14 gives 1.4 and cell 1, and i =
						' 15 gives 1.5 and cell 2.
						Dim filteredPairs As VectorSegmentPairCollection = filteredVectorSegmentPairs(i * gridPointSize / sampleSize, j * gridPointSize / sampleSize)
						For Each vectorPair As VectorSegmentPair In filteredPairs
							Dim vector As Vector = vectorPair.Vector
#Region "Remove Bounds Check......which should be done at time of pair creation as would reduce scope of smallest vector inside routine...can sum list"
							' lowestDistance stays infinite here, so this bounds test always
							' passes. The loop stops at the first vector within half a grid step,
							' and that marks the point as heated.
							If IsWithinVectorBounds(gridPoint.X, vector.X1, vector.X2, lowestDistance) AndAlso
			   IsWithinVectorBounds(gridPoint.Y, vector.Y1, vector.Y2, lowestDistance) Then
#End Region
								Dim distance As Double = vector.DistanceToXYLine(gridPoint.X, gridPoint.Y)
								If distance < searchDistance Then
									distance = vector.DistanceToPoint(gridPoint)
									If distance < searchDistance Then
										bKeeper = True
										Exit For
									End If
								End If
							End If
						Next
						If bKeeper = False Then
							unmaskedPoints.Add(gridPoint)
						Else
							maskedPoints.Add(gridPoint)
						End If
					End If
				End If
			Next
		Next
		' This is the unmasked share of the uncovered inside points, times the cropped area.
		' For example, 30 of 200 points over 14400 gives 2160.
		Dim area As Double = If(iCount > 0, unmaskedPoints.Count / iCount * tmpArea, 0.0)
		room.FloorRadiantPanel.CachedUnheatedGridPoints = unmaskedPoints
		room.FloorRadiantPanel.CachedHeatedGridPoints = maskedPoints
		Return area
	End Function
	Private Function GetVectorSegmentPairs(room As Room, sampleSize As Double) As VectorSegmentPairCollection(,)
		Dim gridSize As Double = sampleSize
		' This is half the diagonal of a sample cell, the radius of the circle around the cell's
		' square. For 48 it is about 33.9, and for 240 about 169.7.
		Dim searchDistance As Double = Math.Sqrt(2 * ((sampleSize / 2) ^ 2))
		' Pairs are kept out to twice this radius, so a fine point anywhere in the cell still
		' finds every tube within its own search radius, up to the cell radius.
		Dim pairDistance As Double = 2 * searchDistance
		Dim bounds As RectangleG = room.RoomBoundary.Polygon.BoundingRectangle
		Dim vectors As VectorCollection = room.RoomBoundary.Polygon.EdgeVectors
		Dim coveredAreas As PolygonCollection = room.FloorRadiantPanel.GetCoveredAreas
		Dim boundaryPolygon As Polygon = room.RoomBoundary.Polygon
		' The boundary is inflated by the same radius so that cells whose square reaches just past
		' the wall still collect pairs. Fine points near the wall round to those cells.
		boundaryPolygon = boundaryPolygon.InflatePolygon(searchDistance)
		Dim expandedHeatedVectors As VectorCollection = boundaryPolygon.EdgeVectors
		Dim widthCount As Integer = bounds.Width / gridSize
		Dim heightCount As Integer = bounds.Height / gridSize
		Dim vectorSegmentPairs(widthCount, heightCount) As VectorSegmentPairCollection

		For i As Integer = 0 To widthCount
			For j As Integer = 0 To heightCount
				Dim gridPoint As New PointG(bounds.LeftX + i * gridSize, bounds.BottomY + j * gridSize)
				Dim filteredVectorSegmentPairs As New VectorSegmentPairCollection
				vectorSegmentPairs(i, j) = filteredVectorSegmentPairs
				Dim surroundingPoints As PointCollection = gridPoint.SurroundingSquare(gridSize / 2).Points
				If (Polygon.FastIsAnyInside(surroundingPoints, expandedHeatedVectors) OrElse Polygon.FastIsAnyInside(surroundingPoints, vectors)) Then
					Dim lowestDistance As Double = Double.PositiveInfinity

					For Each circuitSegment As CircuitSegment In room.FloorRadiantPanel.CircuitSegments
						If circuitSegment.IsCovered Or circuitSegment.IsBelow Then Continue For
						For Each vector As Vector In circuitSegment.Vectors
							If IsWithinVectorBounds(gridPoint.X, vector.X1, vector.X2, lowestDistance) AndAlso
					   IsWithinVectorBounds(gridPoint.Y, vector.Y1, vector.Y2, lowestDistance) Then
								Dim distance As Double = vector.DistanceToXYLine(gridPoint.X, gridPoint.Y)
								If distance < pairDistance Then
									distance = vector.DistanceToPoint(gridPoint)
									' lowestDistance is never lowered in this method. The bounds
									' test therefore always passes, and every vector within
									' pairDistance of the cell point is kept, not only the
									' nearest one.
									If distance < lowestDistance Then
										filteredVectorSegmentPairs.Add(New VectorSegmentPair(vector, circuitSegment))
									End If
								End If
							End If

						Next
					Next
				End If
			Next
		Next
		Return vectorSegmentPairs
	End Function
	''' <summary>
	''' This method produces the same assignment as CalculateHiResUnheatedPointGridTime, but it
	''' tests every vector of every segment for each point, without the coarse pair lookup.
	''' </summary>
	Friend Sub CalculateHiResUnheatedPointGridTime2(room As Room)
		'Create a new rectangle gridded by 12 inches. 5 by 5 should
		'Generate less data (maybe 5000 points)and don't test points that are within 12
		' inches of another. Need to geneate circels that are 12 inches wide and if the rectangle is touching its not insode/
		Dim gridPointSize As Double = FineGridPointSize
		Dim searchDistance As Double = 12.0
		Dim onesPlace As Integer = 0

		''Attempt to make area unheated skinnier to screen points even sooner and have
		''Make the grid points be closer together

		''Make are search distance change from room to room, then figure a scale that makes the area
		''searched do a 1(or one half inch) radius and  2 inch as 'close, .5 moderate for bathrooms. Then if still empty, run
		''son multiple resolutions until things get quick....maybe use lower res in bedroom type
		''rooms

		If room.FloorRadiantPanel.CircuitSegments.Count = 0 Then Exit Sub
		Dim loopArea As GeneralPolygon = room.LoopArea
		'Compare grid points that don't change to loop area and circuitSegments. Must of the time they will be the same, then saves no new work
		If room.CachedCircuitSegments IsNot Nothing And room.CachedLoopArea IsNot Nothing Then
			If room.CachedCircuitSegments.IsEqualTo(room.FloorRadiantPanel.CircuitSegments) AndAlso room.CachedLoopArea.Area = loopArea.Area Then
				Dim i As Integer = 0
				For Each segment In room.FloorRadiantPanel.CircuitSegments
					Dim cachedSegment As CircuitSegment = room.CachedCircuitSegments(i)
					segment.SetGridPoints(cachedSegment.GridPoints)
					segment.Area = cachedSegment.Area
					i += 1
				Next
				Exit Sub
			End If
		End If
		room.CachedLoopArea = loopArea
		' Assign the unheated grid points to the circuit segments (nearest neighbor style)
		' An element exists within the gridpoints collection so it can be modified on the fly by 
		' creating a gridpoint (subset of vector) and selecting the closest vector
		Dim bounds As RectangleG = room.RoomBoundary.Polygon.BoundingRectangle 'Fit bounds around room interior boundary
		Dim coveredGeneralArea As PolygonCollection = room.FloorRadiantPanel.GetCoveredAreas
		Dim vectors As VectorCollection = room.RoomBoundary.Polygon.EdgeVectors
		Dim pointsPerX As Integer = bounds.Width / gridPointSize
		Dim pointsPerY As Integer = bounds.Height / gridPointSize
		For i As Integer = 0 To pointsPerX
			For j As Integer = 0 To pointsPerY
				Dim ptAtGrid As New PointG(bounds.LeftX + i * gridPointSize, bounds.BottomY + j * gridPointSize)
				If Polygon.FastIsXYInside(ptAtGrid.X, ptAtGrid.Y, vectors) AndAlso Not coveredGeneralArea.FastIsPointInside(ptAtGrid) Then
					onesPlace += 1 'So rather then assign points based on percentages
					'Make a smaller rectangle
					Dim lowestDistance As Double = Double.PositiveInfinity
					Dim closestCircuitSegment As CircuitSegment = Nothing

					For Each circuitSegment As CircuitSegment In room.FloorRadiantPanel.CircuitSegments
						If circuitSegment.IsCovered Or circuitSegment.IsBelow Then Continue For
						For Each vector As Vector In circuitSegment.Vectors
							If IsWithinVectorBounds(ptAtGrid.X, vector.X1, vector.X2, lowestDistance) AndAlso
							  IsWithinVectorBounds(ptAtGrid.Y, vector.Y1, vector.Y2, lowestDistance) Then
								Dim distance As Double = vector.DistanceToXYLine(ptAtGrid.X, ptAtGrid.Y)
								If distance < searchDistance Then
									distance = vector.DistanceToPoint(ptAtGrid)
									If distance < lowestDistance Then
										lowestDistance = distance
										closestCircuitSegment = circuitSegment
									End If
								End If
							End If
						Next
					Next
					If lowestDistance < searchDistance AndAlso closestCircuitSegment IsNot Nothing Then
						closestCircuitSegment.GridPoints.Add(ptAtGrid)
					End If
				End If
			Next
		Next
		Dim totalUnheatedArea As Double = room.FloorRadiantPanel.EstimatedHeatedArea(coveredGeneralArea).ConvertTo(UnitArea.Inches2)
		If onesPlace > 0 Then
			For Each circuitSegment As CircuitSegment In room.FloorRadiantPanel.CircuitSegments
				Dim pointsByCircuitSegment As Integer = circuitSegment.GridPoints.Count 'Assigned to the circuit object
				circuitSegment.Area = pointsByCircuitSegment / onesPlace * totalUnheatedArea
			Next
		Else 'No area of coverage
			For Each circuitSegment As CircuitSegment In room.FloorRadiantPanel.CircuitSegments
				circuitSegment.Area = 0.0
			Next
		End If
	End Sub
	Friend Sub CalculateHiResUnheatedPointGridTime(room As Room)
		'Create a new rectangle gridded by 12 inches. 5 by 5 should
		'Generate less data (maybe 5000 points)and don't test points that are within 12
		' inches of another. Need to geneate circels that are 12 inches wide and if the rectangle is touching its not insode/
		Dim gridPointSize As Double = FineGridPointSize
		Dim searchDistance As Double = 12.0
		Dim onesPlace As Integer = 0
		' An empty cache is stored, so the clone step afterwards has a defined value.
		If room.FloorRadiantPanel.CircuitSegments.Count = 0 Then
			room.CachedCircuitSegments = New CircuitSegmentCollection
			Exit Sub
		End If
		Dim loopArea As GeneralPolygon = room.LoopArea

		If room.CachedCircuitSegments IsNot Nothing And room.CachedLoopArea IsNot Nothing Then
			If room.CachedCircuitSegments.IsEqualTo(room.FloorRadiantPanel.CircuitSegments) AndAlso room.CachedLoopArea.Area = loopArea.Area Then
				Dim i As Integer = 0
				For Each segment In room.FloorRadiantPanel.CircuitSegments
					Dim cachedSegment As CircuitSegment = room.CachedCircuitSegments(i)
					segment.SetGridPoints(cachedSegment.GridPoints)
					segment.Area = cachedSegment.Area
					i += 1
				Next
				Exit Sub
			End If
		End If
		Dim vectorSearchSize As Double = 48.0
		Dim filteredVectorSegmentPairs(,) As VectorSegmentPairCollection = GetVectorSegmentPairs(room, vectorSearchSize)
		' The loop area is cached before the grid work, for the comparison on the next run.
		room.CachedLoopArea = loopArea
		Dim bounds As RectangleG = room.RoomBoundary.Polygon.BoundingRectangle 'Fit bounds around room interior boundary
		Dim coveredGeneralArea As PolygonCollection = room.FloorRadiantPanel.GetCoveredAreas
		Dim vectors As VectorCollection = room.RoomBoundary.Polygon.EdgeVectors
		'Loop through each grid point in the room
		Dim pointsPerX As Integer = bounds.Width / gridPointSize
		Dim pointsPerY As Integer = bounds.Height / gridPointSize
		' Assign the unheated grid points to the circuit segments (nearest neighbor style)
		' An element exists within the gridpoints collection so it can be modified on the fly by 
		' creating a gridpoint (subset of vector) and selecting the closest vector
		For i As Integer = 0 To pointsPerX
			For j As Integer = 0 To pointsPerY
				Dim ptAtGrid As New PointG(bounds.LeftX + i * gridPointSize, bounds.BottomY + j * gridPointSize)
				If Polygon.FastIsXYInside(ptAtGrid.X, ptAtGrid.Y, vectors) AndAlso Not coveredGeneralArea.FastIsPointInside(ptAtGrid) Then
					onesPlace += 1 'So rather then assign points based on percentages
					'Make a smaller rectangle
					Dim lowestDistance As Double = Double.PositiveInfinity
					Dim closestCircuitSegment As CircuitSegment = Nothing
					' The index is rounded the same way. With a step of 5 and cells of 48, i = 10
					' gives 1.04 and cell 1, and i = 15 gives 1.56 and cell 2.
					Dim filteredPairs As VectorSegmentPairCollection = filteredVectorSegmentPairs(i * gridPointSize / vectorSearchSize, j * gridPointSize / vectorSearchSize)
					For Each vectorPair As VectorSegmentPair In filteredPairs
						Dim vector As Vector = vectorPair.Vector
						Dim circuitSegment As CircuitSegment = vectorPair.Segment
#Region "Remove Bounds Check......which should be done at time of pair creation as would reduce scope of smallest vector inside routine...can sum list"
						If Not circuitSegment.IsCovered And Not circuitSegment.IsBelow AndAlso
						   IsWithinVectorBounds(ptAtGrid.X, vector.X1, vector.X2, lowestDistance) AndAlso
						  IsWithinVectorBounds(ptAtGrid.Y, vector.Y1, vector.Y2, lowestDistance) Then
#End Region
							Dim distance As Double = vector.DistanceToXYLine(ptAtGrid.X, ptAtGrid.Y)
							If distance < searchDistance Then
								distance = vector.DistanceToPoint(ptAtGrid)
								If distance < lowestDistance Then
									lowestDistance = distance
									closestCircuitSegment = circuitSegment
								End If
							End If
						End If
					Next
					' Only points within 12 of some uncovered, non-below segment are assigned.
					' Unassigned points still count in onesPlace, so segment areas can sum to less
					' than the total.
					If lowestDistance < searchDistance AndAlso closestCircuitSegment IsNot Nothing Then
						closestCircuitSegment.GridPoints.Add(ptAtGrid)
					End If
				End If
			Next
		Next
		Dim totalUnheatedArea As Double = room.FloorRadiantPanel.EstimatedHeatedArea(coveredGeneralArea).ConvertTo(UnitArea.Inches2)
		If onesPlace > 0 Then
			For Each circuitSegment As CircuitSegment In room.FloorRadiantPanel.CircuitSegments
				Dim pointsByCircuitSegment As Integer = circuitSegment.GridPoints.Count 'Assigned to the circuit object
				' Each segment's area is its share of the counted points. For example, 150 of 1000
				' points over 14400 gives 2160.
				circuitSegment.Area = pointsByCircuitSegment / onesPlace * totalUnheatedArea
			Next
		Else 'No area of coverage
			For Each circuitSegment As CircuitSegment In room.FloorRadiantPanel.CircuitSegments
				circuitSegment.Area = 0.0
			Next
		End If
	End Sub

#End Region

	Friend Class TubingAreaCalculatorProgressArgs
		Inherits EventArgs
		Private _floorplanDrawing As FloorplanDrawing
		Private _radiantArea As IRadiantArea
		Private _percentDone As Double

		Public ReadOnly Property Floorplan As FloorplanDrawing
			Get
				Return _floorplanDrawing
			End Get
		End Property

		Public ReadOnly Property RadiantArea As IRadiantArea
			Get
				Return _radiantArea
			End Get
		End Property

		Public ReadOnly Property PercentDone As Double
			Get
				Return _percentDone
			End Get
		End Property

		Public Sub New(floorplanDrawing As FloorplanDrawing, radiantArea As IRadiantArea, percentDone As Double)
			_floorplanDrawing = floorplanDrawing
			_radiantArea = radiantArea
			_percentDone = percentDone
		End Sub

	End Class
	Friend Class VectorSegmentPairCollection
		Inherits Collection(Of VectorSegmentPair)

	End Class

	''' <summary>
	''' This links an edge vector to its segment, so the nearest-vector search can return the
	''' segment.
	''' </summary>
	Friend Class VectorSegmentPair
		Public Property Vector As Vector
		Public Property Segment As CircuitSegment
		Public Sub New(pairVector As Vector, pairSegment As CircuitSegment)
			Me.Vector = pairVector
			Me.Segment = pairSegment

		End Sub
	End Class

End Class
