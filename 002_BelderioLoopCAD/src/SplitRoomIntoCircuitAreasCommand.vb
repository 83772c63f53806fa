' Lets the user draw a shape that either cuts an existing room or circuit area in two or becomes a
' new circuit area. The command only starts SplitRoomIntoCircuitAreasOperation, a DrawPolygon
' tool. After each clicked point, OnPointAdded tries a split; a successful split commits its own
' transaction and cancels the drawing. If no split happens before the shape is closed, Finish
' turns the drawn polygon into a new CircuitArea. SetupSnap and GetDragObjects give the tool snap
' targets and live dimensions, taken from walls, areas and the points placed so far.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Geometry
Imports Belderio.CAD
Imports Belderio.CAD.Document

Public Class SplitRoomIntoCircuitAreasCommand
    Inherits CommandBase

#Region " Overrides "

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Draw Circuit Area / Split Room"
        End Get
    End Property

    Public Overrides Sub Execute()
        ' Each run gets a fresh operation that starts with no defined points.
        App.AW.MainForm.StartDrawingOperation(New SplitRoomIntoCircuitAreasOperation())
    End Sub

#End Region

End Class

Friend Class SplitRoomIntoCircuitAreasOperation : Inherits DrawPolygon

#Region " Constructor "

    Public Sub New()
    End Sub

#End Region

#Region " Overrides "

    Protected Overrides Sub InitAutoCompleteVectors()
        MyBase.InitAutoCompleteVectors()
    End Sub

    Protected Overrides Sub SetupSnap()

        ' add the defined points so we can snap on them
        m_SnapData.Clear()
        ' Snap data is rebuilt from scratch on each call, starting with the points already placed.
        m_SnapData.SnapPoints.AddPoints(m_DefinedPoints)

        Dim vector As Geometry.Vector

        ' Segments between the placed points, with the shape left open (False), become both snap
        ' vectors and apparent vectors.
        m_SnapData.SnapVectors.Add(m_DefinedPoints.SequentialVectorization(False))

        m_SnapData.ApparentVectors.Add(m_SnapData.SnapVectors)
        m_SnapData.FilterToViewport = True

        ' add horizontal and vertical vectors for each of the snap vectors so we get horizontal and vertical snapping.
        For Each vector In m_DefinedPoints.SequentialVectorization(False)
            ' A horizontal and a vertical unit vector through both ends of every segment let the
            ' cursor line up with earlier points.
            m_SnapData.ApparentVectors.Add(New Geometry.Vector(vector.Point1, 0.0, 1.0))       ' we add 1 instead of 0 for vertical so we have some length in the perp vector
            m_SnapData.ApparentVectors.Add(New Geometry.Vector(vector.Point1, 1.0, 0.0))

            m_SnapData.ApparentVectors.Add(New Geometry.Vector(vector.Point2, 0.0, 1.0))       ' we add 1 instead of 0 for vertical so we have some length in the perp vector
            m_SnapData.ApparentVectors.Add(New Geometry.Vector(vector.Point2, 1.0, 0.0))
        Next

        ' The filter on only snapping to the viewport is turned on so this should be fast.

        Dim wall As Document.DrawingEntities.Wall

        ' Wall faces are snap targets except on a snow melt floorplan.
        If Not App.AW.CurrentDocument.CurrentFloorplan.StructureType = HeatLoss.FloorplanStructureType.SnowMelt Then

             ' Both faces of each wall are added, so an area edge can snap to either side of a
             ' wall.
             For Each wall In App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.walls
                m_SnapData.SnapVectors.Add(wall.LeftVectors)
                m_SnapData.SnapVectors.Add(wall.RightVectors)

                m_SnapData.ApparentVectors.Add(wall.LeftVectors)
                m_SnapData.ApparentVectors.Add(wall.RightVectors)
            Next
        End If

        Dim circuitLayoutAreasCollection = App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.CircuitLayoutAreas


        ' The edges of every circuit layout area on the floorplan are snap targets, so a new area
        ' can share edges with existing ones.
        For Each circuitLayoutArea In circuitLayoutAreasCollection
            'Add circuit area edge vectors to snap
            m_SnapData.SnapVectors.Add(circuitLayoutArea.Polygon.EdgeVectors)
            m_SnapData.ApparentVectors.Add(circuitLayoutArea.Polygon.EdgeVectors)
        Next
    End Sub

    Protected Overrides Function GetDragObjects(ByVal pointG As PointG, ByVal snapResult As SnapResult) As DragObjectsCollection
        Dim dragObjects As DragObjectsCollection = MyBase.GetDragObjects(pointG, snapResult)

        Try
            ' Any exception while these extras are built is swallowed, and the drag objects from
            ' the base tool are still returned.
            dragObjects.Add(WallEditor.GetInteriorWallPointDimensionVectors(App.AW.CurrentDocument.CurrentFloorplan, pointG))    ' dim first point of circuit area wrt interior parallel walls

            'Add drag dimensions for the current vector 
            If m_DefinedPoints.Count > 0 Then
                ' The current segment's length is converted from world units to floorplan units
                ' and formatted with the long-length template.
                Dim dimensionTextAndSuffix As String = _
                    App.AW.MeasureDisplayTemplates.LongLengthTemplate.ValueText(App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.ConvertFromWorld(CurrentVector.Length))
                dragObjects.Add(New DragDimension(CurrentVector, dimensionTextAndSuffix, False))
            End If
        Catch ex As Exception

        End Try

        Return dragObjects
    End Function

    Protected Overrides Sub Finish()

        ' The tool works on a clone, so the defined polygon itself is not changed.
        Dim polygon As Geometry.Polygon = DefinedPolygon.Clone

        If Not polygon Is Nothing Then
            ' A clockwise polygon with at least three points is reversed, so every area created
            ' here has the non-clockwise orientation.
            If polygon.points.Count > 2 AndAlso polygon.Orientation = Geometry.Polygon.avLCPolygonOrientation.ANSICLockwise Then
                polygon.ReverseOrientation()
            End If

            ' A zero-area shape creates nothing and opens no transaction.
            If polygon.Area > 0.0 Then
                App.AW.BeginTransaction("Draw Circuit Area")
                polygon.RemoveCollinearPoints()

                Dim circuitArea As New CircuitArea

                circuitArea.Polygon = polygon
                App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.Add(circuitArea)

                ' This call runs in the same transaction as the addition, so both are committed
                ' together.
                CopyMoveCircuitAreaOperation.RemoveEqualCircuitAreas(App.AW.CurrentDocument.CurrentFloorplan, circuitArea)
                App.AW.CommitTransaction()
            End If
        End If
    End Sub

    Public Overrides Sub Paint(ByVal viewRenderer As CAD.ViewRenderer)
        ' The preview is an open blue polyline, 4 wide, through the placed points; it is drawn
        ' once there are at least two points.
        If m_DefinedPoints.Count > 1 Then
            Dim polyline As New Geometry.Polyline(m_DefinedPoints)
            viewRenderer.SetPen(System.Drawing.Color.Blue, 4)
            viewRenderer.DrawVectors(polyline.SequentialVectorization)
        End If
    End Sub

    Public Overrides Sub OnPointAdded(ByVal pointG As PointG)
        MyBase.OnPointAdded(pointG)

        ' try split without including circuit area entities (excluded area)
        Dim circuitLayoutAreaCollection As CircuitLayoutAreaCollection = App.AW.CurrentDocument.CurrentFloorplan.CircuitAreaEntities()

        ' The split is first tried against the CircuitAreaEntities collection. Only if that fails
        ' and the new point lies outside all of that collection's polygons is the
        ' CircuitLayoutAreas collection tried.
        If Not SplitRoomOrCircuitArea(circuitLayoutAreaCollection, m_DefinedPoints.polyline) Then
            Dim polygonCollection As PolygonCollection = circuitLayoutAreaCollection.Polygons
            Dim inside As Boolean = False

            If Not polygonCollection.IsPointInside(pointG, inside) Then
                ' the point was not inside a rectangle so try split including circuit area entities.
                circuitLayoutAreaCollection = App.AW.CurrentDocument.CurrentFloorplan.CircuitLayoutAreas()
                SplitRoomOrCircuitArea(circuitLayoutAreaCollection, m_DefinedPoints.polyline)
            End If
        End If

    End Sub

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Returns True only after a split has been committed. Any failed check, or an exception during
    ''' the split, leaves the result False and the drawing running.
    ''' </summary>
    Private Function SplitRoomOrCircuitArea(ByVal circuitLayoutAreaCollection As CircuitLayoutAreaCollection, ByVal polyline As Polyline) As Boolean
        ' If both ends of the polyline meet edges on the same room then we split it.

        If m_DefinedPoints.Count > 1 Then
            Dim firstPoint As PointG = polyline.Points.FirstPoint
            Dim lastPoint As PointG = polyline.Points.LastPoint

            Dim circuitLayoutAreaFirstPoint As ICircuitLayoutArea = circuitLayoutAreaCollection.FindAreaAtPoint(firstPoint)
            Dim circuitLayoutAreaLastPoint As ICircuitLayoutArea = circuitLayoutAreaCollection.FindAreaAtPoint(lastPoint)

            ' Both references are set from the midpoint of the first segment, so the test below
            ' passes whenever that midpoint lies in an area of the collection.
            circuitLayoutAreaFirstPoint = circuitLayoutAreaCollection.FindAreaAtPoint(polyline.Vectors(0).GetMidPoint())
            circuitLayoutAreaLastPoint = circuitLayoutAreaCollection.FindAreaAtPoint(polyline.Vectors(0).GetMidPoint())

            If Not circuitLayoutAreaFirstPoint Is Nothing And Not circuitLayoutAreaLastPoint Is Nothing AndAlso (circuitLayoutAreaFirstPoint Is circuitLayoutAreaLastPoint And TypeOf circuitLayoutAreaFirstPoint Is ICircuitLayoutArea) Then
                Dim polygon As Geometry.Polygon = circuitLayoutAreaFirstPoint.Polygon

                ' All polyline points must lie within the polygon, and both ends must sit on one
                ' of its edges, before a split is tried.
                If polygon.IsPointsInside(polyline.Points, True) Then
                    Dim firstVector As Geometry.Vector = polygon.EdgeVectors.VectorAtPoint(firstPoint)
                    Dim lastVector As Geometry.Vector = polygon.EdgeVectors.VectorAtPoint(lastPoint)

                    If Not firstVector Is Nothing And Not lastVector Is Nothing Then
                        ' The split is skipped only when both ends lie on the same edge and are
                        ' the same point.
                        If Not firstVector.Equals_Renamed(lastVector) Or Not firstPoint.IsEqualTo(lastPoint, -1.0) Then
                            Try
                                ' Split the polygon (room) using the defined polyline.
                                Dim polygonCollection As PolygonCollection = polygon.Split(polyline)

                                ' A split is applied only when the cut yields exactly two pieces.
                                If polygonCollection.Count = 2 Then
                                    ' Room case: the room itself is left unchanged, and each piece
                                    ' with positive area becomes a new CircuitArea.
                                    If TypeOf circuitLayoutAreaFirstPoint Is IRadiantArea Then    ' room splitting.
                                        App.AW.BeginTransaction("Split Room")

                                        ' The defined polyline may extend beyond the circuit area so do a split to find Excluded areas if any.
                                        Dim excludedAreas As CircuitLayoutAreaCollection
                                        Dim excludedAreasPolygonCollection As PolygonCollection

                                        Try
                                            ' Circuit-area entities that lie inside the room are
                                            ' the excluded areas; if this lookup fails, nothing is
                                            ' excluded.
                                            excludedAreas = App.AW.CurrentDocument.CurrentFloorplan.CircuitAreaEntities.FindAreasInside(polygon)
                                            excludedAreasPolygonCollection = excludedAreas.Polygons
                                        Catch
                                            excludedAreasPolygonCollection = New PolygonCollection
                                        End Try

                                        For Each pg As Geometry.Polygon In polygonCollection
                                            If pg.Area > 0.0 Then
                                                Dim newCircuitArea As CircuitArea = New CircuitArea
                                                Dim largestPg As Geometry.Polygon = Nothing

                                                Try
                                                    ' Subtracting the excluded areas may leave several
                                                    ' parts, and only the largest is kept. If the
                                                    ' subtraction fails or gives nothing, the whole
                                                    ' piece is used.
                                                    largestPg = pg.SubtractPolygons(excludedAreasPolygonCollection).LargestPolygon
                                                Catch
                                                End Try

                                                If largestPg Is Nothing Then largestPg = pg

                                                newCircuitArea.Polygon = largestPg.Clone
                                                App.AW.CurrentDocument.CurrentDrawing.Entities.Add(newCircuitArea)
                                                CopyMoveCircuitAreaOperation.RemoveEqualCircuitAreas(App.AW.CurrentDocument.CurrentFloorplan, newCircuitArea)
                                            End If
                                        Next

                                        App.AW.CommitTransaction()
                                        ' Cancel ends the drawing operation once the split is
                                        ' committed.
                                        Me.Cancel()

                                        Return True
                                    ElseIf TypeOf circuitLayoutAreaFirstPoint Is CircuitArea Then
                                        App.AW.BeginTransaction("Split Circuit Area")
                                        CType(circuitLayoutAreaFirstPoint, Library.IUndoSupport).OpenForWrite()
                                        circuitLayoutAreaFirstPoint.Polygon.Points = polygonCollection(0).points.Clone()

                                        Dim circuitArea As document.CircuitArea = CType(circuitLayoutAreaFirstPoint, document.CircuitArea)
                                        Dim newCircuitArea As document.CircuitArea = CType(circuitArea.Clone(), document.CircuitArea)

                                        ' A new Guid gives the clone its own identity, separate
                                        ' from the area it was copied from.
                                        newCircuitArea.ID = System.Guid.NewGuid() 'Create a new ID for the area
                                        newCircuitArea.Polygon = polygonCollection(1).Clone()
                                        circuitArea.Floorplan.Entities.Add(newCircuitArea)

                                        ' Both pieces are passed to RemoveEqualCircuitAreas inside
                                        ' the same transaction.
                                        CopyMoveCircuitAreaOperation.RemoveEqualCircuitAreas(App.AW.CurrentDocument.CurrentFloorplan, circuitArea)
                                        CopyMoveCircuitAreaOperation.RemoveEqualCircuitAreas(App.AW.CurrentDocument.CurrentFloorplan, newCircuitArea)

                                        App.AW.CommitTransaction()
                                        Me.Cancel()
                                        Return True
                                    End If
                                End If
                            Catch
                            End Try
                        End If
                    End If
                End If
            End If
        End If
    End Function

#End Region

End Class
