' An interactive two-point operation that moves or copies the selected circuit areas, together
' with their circuit entries and circuits. Start collects the selected areas and builds an outline
' from their edges and circuit polylines. After the base point is picked, GetDragObjects draws
' that outline around the base point using RotationAngle, ScaleX and ScaleY, placed at the cursor.
' Finish applies the same transform to each area, its entry and its circuits through
' CloneStyleEntities inside one transaction, then reattaches circuit ends to manifolds or entry
' points. Key presses and the private rotate/flip helpers change the shared transform state
' between the two picks.
Imports Belderio.CAD.Geometry.PointG
Imports Belderio.CAD
Imports Belderio.CAD.Application

Public Class CopyMoveCircuitAreaOperation
	Inherits CAD.Application.PickTwoPointOperation

#Region " Fields "
	''' <summary>
	''' Outline built in Start from the edges of every selected area plus the circuit polyline
	''' vectors. GetDragObjects deep-clones it each frame, so the stored copy stays in its original
	''' coordinates.
	''' </summary>
	Dim ConstrainVectors As CAD.Geometry.VectorCollection
	Dim CircuitLayoutAreas As CAD.Document.CircuitLayoutAreaCollection
	''' <summary>
	''' Rotation about the base point, in radians; it is converted to degrees wherever it is fed to
	''' Matrix.Rotate.
	''' </summary>
	Dim RotationAngle As Double = 0
	''' <summary>
	''' Only ever multiplied by -1, so ScaleX and ScaleY stay at 1 or -1 and act as mirror flags.
	''' </summary>
	Dim ScaleX As Double = 1
	Dim ScaleY As Double = 1
	''' <summary>
	''' Decides whether Finish creates new entities with fresh IDs or edits the originals in place.
	''' </summary>
	Dim Copy As Boolean = False
#End Region

#Region " Constructors "
	Public Sub New(ByVal mode As CAD.Application.MoveCopyMode)
		MyBase.New()
		Copy = mode = CAD.Application.MoveCopyMode.Copy
	End Sub
#End Region

#Region " Methods "

	Public Overrides ReadOnly Property OperationText() As String
		Get
			Return "Copy/Move Circuit Area"
		End Get
	End Property

	Public Overrides Sub KeyDown(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Integer)
		' The step is Pi/60 (3 degrees) normally and Pi/360 (0.5 degree) with any modifier. For
		' example, three Left presses with Shift add 3*Pi/360, which is 1.5 degrees.
		Dim d As Double = 60
		If Shift <> 0 Then
			d = 360
		End If
		If KeyCode = Windows.Forms.Keys.Right Then RotationAngle -= Math.PI / d
		If KeyCode = Windows.Forms.Keys.Left Then RotationAngle += Math.PI / d

		MyBase.KeyDown(KeyCode, Shift)
	End Sub

	Private Sub SnapPerpendicular()
		RaiseEventNewOperation(New CAD.Application.SelectConstraintOperation(CAD.Application.SnapConstraintType.Perpendicular, Me.m_SnapData))
	End Sub

	Private Sub SnapAlign()
		RaiseEventNewOperation(New CAD.Application.SelectConstraintOperation(CAD.Application.SnapConstraintType.Aligned, Me.m_SnapData))
	End Sub

	Public Overrides Sub OnPointAdded(ByVal Point As CAD.Geometry.PointG)
		MyBase.OnPointAdded(Point)
        ' Snap data is prepared once, when the base point is added, so the second pick can snap to
        ' snow-melt edges, circuit-area edges and manifold points.
        If SelectedPoints.Count = 1 Then
            SetupSnap()
        End If


    End Sub

	Private Sub ZTranslate()
		' Clearing the constraint vector drops any perpendicular or aligned constraint before the
		' view is redrawn.
		m_SnapData.ConstraintVector = Nothing
		Workspace.Refresh()
	End Sub

	Private Sub RotateCCW()
		' Quarter turn; RefreshDrag redraws the preview at once so the new orientation is visible
		' before the second pick.
		RotationAngle -= Math.PI / 2
		RefreshDrag()
	End Sub

	Private Sub RotateCW()
		RotationAngle += Math.PI / 2
		RefreshDrag()
	End Sub

	Private Sub FlipHorizontal()
		' Because Matrix.Scale prepends, the mirror is applied to points before the rotation, in
		' the frame centred on the base point.
		ScaleX *= -1
		RefreshDrag()
	End Sub

	Private Sub FlipVertical()
		ScaleY *= -1
		RefreshDrag()
	End Sub

	Protected Overrides Function GetDragObjects(ByVal point As CAD.Geometry.PointG, ByVal SnapResults As CAD.Application.Snap.SnapResult) As CAD.Application.DragObjectsCollection
		Dim RetVal As CAD.Application.DragObjectsCollection = MyBase.GetDragObjects(point, SnapResults)
		If SelectedPoints.Count = 0 Then
			' Before any pick, only a prompt is shown, 10 units to the right of the cursor.
			RetVal.Add(New CAD.Application.DragText("Pick Base Point", 8, point.OffsetPoint(10, 0)))
		End If
		If SelectedPoints.Count = 1 Then
			Dim p As CAD.Geometry.Vector = New CAD.Geometry.Vector(SelectedPoints(0), point)
			Dim measureDisplayTemplate As CAD.Application.IMeasureDisplayTemplate = CAD.Application.App.AW.MeasureDisplayTemplates.LongLengthTemplate
			Dim displaytext As String = measureDisplayTemplate.ValueText(CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.ConvertFromWorld(p.Length))
			RetVal.Add(New CAD.Application.DragVector(p, Color.Black, 2))

			' Three matrices: move the base point to the origin, then scale and rotate, then move
			' the origin to the cursor. For example, with base (10,0), vertex (12,0), angle Pi/2
			' and cursor (50,50), the vertex goes (2,0) -> (0,2) -> (50,52).
			Dim VectorCollection2 As CAD.Geometry.VectorCollection = ConstrainVectors.DeepClone
			Dim m As System.Drawing.Drawing2D.Matrix
			m = New System.Drawing.Drawing2D.Matrix
			m.Translate(-SelectedPoints(0).X, -SelectedPoints(0).Y)
			VectorCollection2.Translate(m)
			m = New System.Drawing.Drawing2D.Matrix
			m.Rotate(RotationAngle / Math.PI * 180)
			m.Scale(ScaleX, ScaleY)
			VectorCollection2.Translate(m)
			m = New System.Drawing.Drawing2D.Matrix
			m.Translate(point.X, point.Y)
			VectorCollection2.Translate(m)
			RetVal.AddVectors(VectorCollection2)
		End If

		Return RetVal
	End Function

	Public Overrides Sub Start()
		Me.ConstrainVectors = New CAD.Geometry.VectorCollection
		Dim circuitLayoutAreaCollection As New CAD.Document.CircuitLayoutAreaCollection
		' Only CircuitArea entities in the selection take part; other selected objects are
		' ignored.
		For Each obj As CAD.Document.DrawingEntities.CADEntity In CAD.Application.App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CAD.Document.CircuitArea))
			circuitLayoutAreaCollection.Add(CType(obj, CAD.Document.CircuitArea))
		Next
		Me.CircuitLayoutAreas = circuitLayoutAreaCollection
		' The preview outline is the area edges plus the polylines of the circuits that
		' GetCircuitsWithinCircuitArea finds for each area.
		Me.ConstrainVectors = Me.CircuitLayoutAreas.Polygons.EdgeVectors.Clone
		Me.ConstrainVectors.Add(GetCircuitsWithinCircuitLayoutAreas(Me.CircuitLayoutAreas).Polylines.VEctors)

		MyBase.Start()
	End Sub

	''' <summary>
	''' Has no body, so this operation paints nothing itself; its preview comes through
	''' GetDragObjects.
	''' </summary>
	Public Overrides Sub Paint(ByVal Render As CAD.ViewRenderer)
	End Sub

	Public Overrides Sub Paint3D()
	End Sub

	''' <summary>
	''' Used by Finish when copying: it takes ClippedCircuitsInsidePolygon on the area's exact
	''' polygon, unlike the move path, which uses the entry's circuits and an inflated polygon.
	''' </summary>
	Private Function GetILayoutCircuitsWithinAreas(ByVal circuitArea As CAD.Document.CircuitArea) As CAD.Document.CircuitsCollection
		Dim ilayoutCircuits As CAD.Document.CircuitsCollection
		ilayoutCircuits = circuitArea.Floorplan.Circuits.ClippedCircuitsInsidePolygon(circuitArea.Polygon)
		Return ilayoutCircuits

	End Function

	Private Function GetCircuitsWithinCircuitLayoutAreas(ByVal circuitLayoutAreasColl As CAD.Document.CircuitLayoutAreaCollection) As CAD.Document.CircuitsCollection
		Dim circuitColl As New CAD.Document.CircuitsCollection

		For Each circuitarea As CAD.Document.CircuitArea In circuitLayoutAreasColl
			circuitColl.AddRange(GetCircuitsWithinCircuitArea(circuitarea))
		Next

		Return circuitColl
	End Function

	Private Function GetCircuitsWithinCircuitArea(ByVal circuitArea As CAD.Document.CircuitArea) As CAD.Document.CircuitsCollection
		Dim circuitColl As New CAD.Document.CircuitsCollection
		' Circuits generated by the area's entry are included whether or not they lie inside the
		' polygon.
		Dim circuitEntry As CAD.Document.CircuitEntry = circuitArea.CircuitEntry

		If Not circuitEntry Is Nothing Then
			For Each CircuitInEntry As CAD.Document.DrawingEntities.Circuit In circuitEntry.GeneratedCircuits
				circuitColl.Add(CircuitInEntry)
			Next
		End If

		' The polygon is grown by the wall thickness, converted to world units, so circuits on or
		' just beyond the boundary are also picked up.
		Dim clipOffset As Double = circuitArea.Floorplan.ConvertToWorld(circuitArea.Floorplan.Settings.WallThickness)
		Dim newPolygon As CAD.Geometry.Polygon = circuitArea.Polygon.InflatePolygon(clipOffset)
		Dim circuitsInsideCircuitArea As CAD.Document.CircuitsCollection
		circuitsInsideCircuitArea = circuitArea.Floorplan.Circuits.CircuitsInsidePolygon(newPolygon)
		circuitColl.SafeAddRange(circuitsInsideCircuitArea)
		Return circuitColl
	End Function

	''' <summary>
	''' Same three-step transform as the preview, but it ends at the second pick instead of the
	''' cursor, so the result matches what was shown; two points must already be selected. In move
	''' mode the entity is already in the floorplan, so only copies are added.
	''' </summary>
	Private Sub CloneStyleEntities(ByVal clone As CAD.Document.DrawingEntities.CADEntity)
		Dim mxf As New System.Drawing.Drawing2D.Matrix
		mxf.Translate(-SelectedPoints(0).X, -SelectedPoints(0).Y)
		clone.Transform(mxf)

		mxf = New System.Drawing.Drawing2D.Matrix
		mxf.Rotate(RotationAngle / Math.PI * 180)
		mxf.Scale(ScaleX, ScaleY)
		clone.Transform(mxf)

		mxf = New System.Drawing.Drawing2D.Matrix
		mxf.Translate(SelectedPoints(1).X, SelectedPoints(1).Y)
		clone.Transform(mxf)
		If Copy Then App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(clone)
	End Sub

	''' <summary>
	''' Deletes every other circuit area on fp whose polygon equals testArea's, in its own
	''' transaction. Both arguments must be non-null. Any exception while scanning is swallowed, and
	''' whatever was collected before it is still deleted.
	''' </summary>
	Public Shared Sub RemoveEqualCircuitAreas(fp As CAD.Document.FloorplanDrawing, testArea As CAD.Document.CircuitArea)
		Dim removeList As New CAD.Document.EntityCollection
		If fp IsNot Nothing And testArea IsNot Nothing Then

			Try
				For Each cla As CAD.Document.CircuitArea In fp.CircuitAreaEntities
					' A reference comparison, so testArea itself is never removed.
					If cla Is testArea = False Then
						If cla.Polygon.IsEqualTo(testArea.Polygon) Then
							removeList.Add(cla)
						End If
					End If
				Next
			Catch
			End Try

			If removeList.Count > 0 Then
				fp.Document.BeginTransaction("Remove Duplicate Circuit Areas")
				For Each obj As CAD.Document.CircuitArea In removeList
					obj.Delete()
				Next
				fp.Document.CommitTransaction()
			End If
		End If


	End Sub

	Protected Overrides Sub Finish()

		Dim v As New CAD.Geometry.Vector
		v = New CAD.Geometry.Vector(SelectedPoints(0), SelectedPoints(1)).Clone
		' Nothing changes when there is no translation and the rotation and flips are back at
		' their defaults; for example, flipping twice restores ScaleX to 1.
		If v.Length > 0 Or RotationAngle <> 0 Or ScaleX <> 1 Or ScaleY <> 1 Then
			If Copy Then
				App.AW.BeginTransaction("Copy Circuit Area")
			Else
				App.AW.BeginTransaction("Move Circuit Area")
			End If
			For Each circuitArea As CAD.Document.CircuitArea In CircuitLayoutAreas
				Dim ilayoutCircuits As CAD.Document.CircuitsCollection
				If Copy Then
					ilayoutCircuits = GetILayoutCircuitsWithinAreas(circuitArea)
				Else
					ilayoutCircuits = GetCircuitsWithinCircuitArea(circuitArea)
				End If

				Dim circuitAreaClone As CAD.Document.CircuitArea
				If Copy Then
					' A new Guid keeps the copy distinct from its source. In move mode the
					' original is opened for write and transformed in place.
					circuitAreaClone = circuitArea.Clone
					circuitAreaClone.ID = System.Guid.NewGuid
				Else
                    circuitArea.OpenForWrite()
                    circuitAreaClone = circuitArea
				End If
				Me.CloneStyleEntities(circuitAreaClone)
				' After the transform, an existing area with exactly the same polygon is removed,
				' so placing onto an identical area leaves only the moved or copied one.
				RemoveEqualCircuitAreas(App.AW.CurrentDocument.CurrentFloorplan, circuitAreaClone)

				Dim clonecircuitEntry As CAD.Document.CircuitEntry = Nothing
				If circuitArea.CircuitEntry IsNot Nothing Then
					If Copy Then
						clonecircuitEntry = circuitArea.CircuitEntry.Clone
						clonecircuitEntry.ID = System.Guid.NewGuid
					Else
                        clonecircuitEntry = circuitArea.CircuitEntry
                        clonecircuitEntry.OpenForWrite()
                    End If
                    Me.CloneStyleEntities(clonecircuitEntry)
                    If Copy Then
						' Only a copied entry has its room reference updated; a moved entry keeps
						' its own.
						clonecircuitEntry.UpdateRoomRef
					End If
				End If

				For Each circuit As CAD.Document.DrawingEntities.Circuit In ilayoutCircuits
					Dim PolylineClone As CAD.Document.DrawingEntities.Circuit
					If Copy Then
						PolylineClone = circuit.Clone
						PolylineClone.ID = System.Guid.NewGuid
						PolylineClone.Label.ID = System.Guid.NewGuid
						' Copied circuits that were generated by the source entry are relinked to
						' the cloned entry; all other copies get Guid.Empty as their generator.
						If (Not clonecircuitEntry Is Nothing) AndAlso circuit.GeneratedByID = circuitArea.CircuitEntry.ID Then
							PolylineClone.GeneratedByID = clonecircuitEntry.ID
						Else
							PolylineClone.GeneratedByID = System.Guid.Empty
						End If
					Else
                        PolylineClone = circuit
                        PolylineClone.OpenForWrite()
                    End If

                    Me.CloneStyleEntities(PolylineClone)
                    If PolylineClone.IsManifoldConnected Then
                        ' In move mode, a move shorter than 24 world units pins both ends back
                        ' onto the manifold point, so the circuit stays attached. Longer moves,
                        ' and every copy, disconnect the circuit from its manifold.
                        If v.Length < 24 And Not Copy Then ' clicklenght is 24 closed circuit stay closed
                            PolylineClone.Polyline.Points.FirstPoint.SetEqualTo(PolylineClone.Manifold.Point)
                            PolylineClone.Polyline.Points.LastPoint.SetEqualTo(PolylineClone.Manifold.Point)
                        Else
                            Dim man = PolylineClone.Manifold
                            PolylineClone.DisconnectManifold()
                        End If


                    End If
                    ' IF THERE IS A CIRCUITENTRY CHECK IF CIRCUIT NEEDS TO BE CONNECT to it
                    Try
                        If Not clonecircuitEntry Is Nothing Then
                            If Not PolylineClone.IsManifoldConnected Then
                                ' A free end lying within 0.01 of an entry point of the entry is
                                ' snapped exactly onto it. Any error in this step is ignored.
                                Dim newstartpoint As CAD.Geometry.PointG = clonecircuitEntry.GetEntryPoints.NearestPOint(PolylineClone.Polyline.StartPoint)
                                If Not newstartpoint Is Nothing Then
                                    If newstartpoint.DistancePointToPoint(PolylineClone.Polyline.StartPoint) < 0.01 Then
                                        PolylineClone.Polyline.StartPoint.SetEqualTo(newstartpoint)
                                    End If
                                End If
                                Dim newEndPoint As CAD.Geometry.PointG = clonecircuitEntry.GetEntryPoints.NearestPOint(PolylineClone.Polyline.EndPoint)
                                If Not newEndPoint Is Nothing Then
                                    If newEndPoint.DistancePointToPoint(PolylineClone.Polyline.EndPoint) < 0.01 Then
                                        PolylineClone.Polyline.EndPoint.SetEqualTo(newEndPoint)
                                    End If
                                End If
                            End If
                        End If
                    Catch
                    End Try
					' CONNECT CIRCUIT WITH MANIFOLD IF START OF CIRCUIT IS CONNECTED TO EXISTING MANIFOLD
					If PolylineClone.Polyline.IsLoop Then
						Dim FloorPlanManifold As CAD.Document.DrawingEntities.Manifold = Nothing
						For Each man As CAD.Document.DrawingEntities.Manifold In App.AW.CurrentDocument.CurrentFloorplan.Manifolds
							If man.Point.IsEqualTo(PolylineClone.Polyline.Points.FirstPoint) Then
								FloorPlanManifold = man
								Exit For
							End If
						Next

						If FloorPlanManifold Is Nothing Then
							PolylineClone.Polyline.Points.RemoveFirst()
							PolylineClone.Polyline.Points.RemoveLast()
						Else
							PolylineClone.Polyline.Points.FirstPoint.SetEqualTo(FloorPlanManifold.Point)
							PolylineClone.Polyline.Points.LastPoint.SetEqualTo(FloorPlanManifold.Point)
						End If
					End If
					' Regen runs after all endpoint edits so the circuit's derived data reflects
					' its final geometry.
					PolylineClone.Regen()
				Next

			Next


			' Start points are recreated for every circuit on the floorplan, not just the affected
			' ones, before the transaction commits.
			EditorFunctions.CreateStartPoints(App.AW.CurrentDocument.CurrentFloorplan.Circuits)

			App.AW.CommitTransaction()
		End If

	End Sub

	Protected Overrides Sub SetupSnap()
        ' Snow-melt edges serve as snap vectors, and their points as snap points.
        Me.m_SnapData.SnapVectors.Add(CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.SnowMeltEdges().Vectors)
		Me.m_SnapData.SnapPoints.AddPoints(CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.SnowMeltEdges().Vectors.Points)
		Dim entities As CAD.Document.EntityCollection
		entities = CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(CAD.Document.CircuitArea))
		For Each obj As CAD.Document.DrawingEntities.CADEntity In entities
			Dim circuitLayout As CAD.Document.CircuitArea
			circuitLayout = CType(obj, CAD.Document.CircuitArea)
			' Edges of every circuit area on the floorplan, including the ones being moved, become
			' both snap and apparent vectors.
			Me.m_SnapData.SnapVectors.Add(circuitLayout.Polygon.EdgeVectors)
			Me.m_SnapData.ApparentVectors.Add(circuitLayout.Polygon.EdgeVectors)
		Next

        For Each obj As CAD.Document.DrawingEntities.Manifold In App.AW.CurrentDocument.CurrentFloorplan.Manifolds
            m_SnapData.SnapPoints.Add(obj.Point)
        Next
        ' Snapping is limited to what lies in the viewport.
        m_SnapData.FilterToViewport = True
	End Sub

	''' <summary>
	''' Every point is accepted as a pick.
	''' </summary>
	Protected Overrides Function ValidatePoint(ByVal point As CAD.Geometry.PointG) As Boolean
		Return True
	End Function
#End Region

End Class
