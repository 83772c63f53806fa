' Edits a circuit area's polygon in the floorplan and carries the circuit entry and circuits
' inside it along when the area is moved, rotated, mirrored or copied. GetMatrix builds one
' transform from the old and new polygons, and both the live drag preview and OnApply use it, so
' the preview matches the committed result. An area change of more than 0.1 counts as a reshape.
' In move mode a reshape leaves the contents in place; otherwise they are translated, or cloned
' with fresh IDs when copying. The M key flips a mirror flag that persists across drags, and the
' popup menu, snapping and tooltip are tailored to circuit areas.
Imports System.Drawing
Imports System.Windows.Forms
Imports Belderio.CAD
Imports Belderio.Cad.Document
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application
Imports Belderio.Cad.Document.DrawingEntities

Public Class CircuitAreaEditor
    Inherits PolygonObjectEditor

    ''' <summary>
    ''' The area being edited, also handed to the base editor; every circuit lookup, transform and
    ''' menu builder here reads it.
    ''' </summary>
    Private circuitArea As CircuitArea
    ''' <summary>
    ''' Mirror toggle flipped by the M key; nothing in this class resets it, so later drags stay
    ''' mirrored until M is pressed again.
    ''' </summary>
    Private m_mirrorx As Boolean = False

    Public Sub New(ByVal circuitArea As CircuitArea)
        MyBase.New(circuitArea)
        Me.circuitArea = circuitArea
    End Sub

    ''' <summary>
    ''' Runs the base apply inside one named transaction, so the edits it makes commit as a single
    ''' step.
    ''' </summary>
    Public Overrides Sub Apply()
        App.AW.BeginTransaction("Edit Circuit Area")
        MyBase.Apply()
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' Collects the entry's generated circuits plus those the floorplan reports inside the current
    ''' polygon; used for the drag preview and to decide whether Rotate is offered.
    ''' </summary>
    Private Function GetCircuitsInsideCircuitArea() As CircuitsCollection
        Dim circuits As New CircuitsCollection
        Dim CircuitEntry = Me.circuitArea.CircuitEntry
        If CircuitEntry IsNot Nothing Then
            For Each cct In Me.circuitArea.CircuitEntry.GeneratedCircuits
                circuits.Add(cct)
            Next
        End If
        circuits.SafeAddRange(Me.circuitArea.Floorplan.Circuits.CircuitsInsidePolygon(Me.circuitArea.Polygon))
        Return circuits
    End Function

    ''' <summary>
    ''' M flips the mirror flag, but every key, M included, still goes to the base editor, whose
    ''' result is returned.
    ''' </summary>
    Public Overrides Function HandleKeyDown(ByVal KeyCode As System.Windows.Forms.Keys, Shift As Integer) As Boolean
        Select Case KeyCode
            Case Keys.M
                Me.m_mirrorx = Not Me.m_mirrorx
        End Select
        Return MyBase.HandleKeyDown(KeyCode, Shift)
    End Function

    Private ReadOnly Property MirrorX As Boolean
        Get
            Return Me.m_mirrorx
        End Get
    End Property

    ''' <summary>
    ''' Maps the old polygon onto the new one so the contents follow the area; both polygons need at
    ''' least one edge, and their point order must match for the edge 0 angles to give the true
    ''' rotation.
    ''' </summary>
    Private Function GetMatrix(ByVal polygon0 As Polygon, ByVal polygon1 As Polygon) As Drawing2D.Matrix
        Dim newmatrix As New Drawing2D.Matrix

        Dim delta = New Vector(polygon0.Centroid, polygon1.Centroid)
        Dim edge1 = polygon0.EdgeVectors(0)
        Dim edge2 = polygon1.EdgeVectors(0)
        ' Matrix calls prepend by default, so points are first rotated about the old centroid,
        ' then mirrored across the vertical line through the old centroid, then shifted by the centroid
        ' delta. The rotation is the angle change of edge 0, e.g. 0° to 90° gives 90°.
        ' Centroids moving from (0,0) to (10,5) give a shift of (10,5).
        Dim center = polygon0.Centroid.ToPointF
        With newmatrix
            .Translate(delta.DeltaX, delta.DeltaY)
            If Me.MirrorX Then
                .Translate(center.X, center.Y)
                .Scale(-1, 1)
                .Translate(-center.X, -center.Y)
            End If
            .RotateAt(edge2.AngleDegrees - edge1.AngleDegrees, polygon0.Centroid.ToPointF)
        End With
        Return newmatrix

    End Function

    Private Function ClippedCircuitsInsidePolygon(ByVal circuitArea As CircuitArea, ByVal Polygon As Polygon) As CircuitsCollection
        Return circuitArea.Floorplan.Circuits.ClippedCircuitsInsidePolygon(Polygon)
    End Function

    ''' <summary>
    ''' Works like GetCircuitsInsideCircuitArea, but for a given polygon grown by the floorplan's
    ''' wall thickness in world units, so circuits running along or just past the boundary are also
    ''' moved.
    ''' </summary>
    Private Function LeftCircuitsInsidePolygon(ByVal circutArea As CircuitArea, ByVal polygon As Polygon) As CircuitsCollection
        Dim circuits As New CircuitsCollection
        Dim CircuitEntry = circutArea.CircuitEntry
        If CircuitEntry IsNot Nothing Then
            For Each cct In circutArea.CircuitEntry.GeneratedCircuits
                circuits.Add(cct)
            Next
        End If
        Dim width = circutArea.Floorplan.ConvertToWorld(circutArea.Floorplan.Settings.WallThickness)
        Dim inflatedPoly = polygon.InflatePolygon(width)
        circuits.SafeAddRange(circutArea.Floorplan.Circuits.CircuitsInsidePolygon(inflatedPoly))
        Return circuits
    End Function

    Protected Overrides Sub OnApply(ByVal oldPolygon As Polygon, ByVal newPolygon As Polygon)
        ' One transform is computed up front and shared by the entry and every circuit, so all of
        ' them move together.
        Dim matrix = GetMatrix(oldPolygon, newPolygon)
        MyBase.OnApply(oldPolygon, newPolygon)
        Dim ShapeChanged As Boolean = False
        ' Example: areas of 100.00 and 100.05 differ by 0.05, so this counts as a move or
        ' rotation; dragging a vertex that adds 2.0 marks a reshape.
        If Math.Abs(oldPolygon.Area - newPolygon.Area) > 0.1 Then
            ShapeChanged = True
        End If
        ' Displacement of the first vertex, used below to decide whether manifold-connected
        ' circuits keep their connection.
        Dim FirstPointDelta = New Vector(oldPolygon.Points(0), newPolygon.Points(0))
        Dim CircuitEntry = circuitArea.CircuitEntry

        Dim circuits As New CircuitsCollection
        Dim newAreaEntry As CircuitEntry = Nothing
        If CircuitEntry IsNot Nothing Then
            If Me.MakeCopy Then
                ' Copy mode duplicates the entry under a new ID with an empty generated list,
                ' which the loop below refills with the copied circuits; the copy is moved, then
                ' given the room found at its new position.
                newAreaEntry = CType(CircuitEntry.Clone(), CircuitEntry)
                newAreaEntry.ID = Guid.NewGuid
                newAreaEntry.GeneratedCircuits.Clear()
                newAreaEntry.Translate(matrix)
                newAreaEntry.Room = newAreaEntry.FindRoom
                App.AW.CurrentDocument.CurrentDrawing.Entities.Add(newAreaEntry)
            Else
                ' Move mode shifts the existing entry only when the outline kept its area.
                If Not ShapeChanged Then
                    CircuitEntry.OpenForWrite()
                    CircuitEntry.Translate(matrix)
                End If
            End If
            For Each c In CircuitEntry.GeneratedCircuits
                circuits.Add(c)
            Next
        End If

        ' In copy mode the list built above is replaced by the circuits the floorplan clips to the
        ' old polygon; in move mode the circuits near the old outline are added to it.
        If Me.MakeCopy Then
            circuits = ClippedCircuitsInsidePolygon(Me.circuitArea, oldPolygon)
        Else
            circuits.SafeAddRange(LeftCircuitsInsidePolygon(Me.circuitArea, oldPolygon))
        End If

        For Each cct In circuits
            Dim newcct As Circuit = Nothing
            If Me.MakeCopy Then
                Dim copyCct = CType(cct.Clone(), Circuit)
                copyCct.ID = Guid.NewGuid
                copyCct.Label.ID = Guid.NewGuid
                copyCct.Translate(matrix)
                newcct = copyCct
                App.AW.CurrentDocument.CurrentDrawing.Entities.Add(copyCct)
                ' A copy is relinked to the new entry when its source was in the entry's generated
                ' list or carried the entry's ID, so the copied entry owns the copied circuits
                ' rather than the originals.
                If CircuitEntry IsNot Nothing And newAreaEntry IsNot Nothing Then
                    If CircuitEntry.GeneratedCircuits.Contains(cct) Then
                        newAreaEntry.GeneratedCircuits.Add(copyCct)
                        copyCct.GeneratedByID = newAreaEntry.ID
                    ElseIf copyCct.GeneratedByID = CircuitEntry.ID Then
                        copyCct.GeneratedByID = newAreaEntry.ID

                    End If
                End If
            Else
                ' A circuit is moved in place only on a pure move or rotation; after a reshape
                ' newcct stays Nothing and the manifold step is skipped.
                If Not ShapeChanged Then
                    cct.OpenForWrite()
                    cct.Translate(matrix)
                    newcct = cct
                End If
            End If
            If Not ShapeChanged And newcct IsNot Nothing Then
                If cct.IsManifoldConnected AndAlso Not cct.IsVirtualManifold Then
                    ' Example: a first-point shift of (30,0) has length 30, which exceeds 24, so
                    ' the circuit is detached from its manifold. A shift of (10,10) has length
                    ' about 14.1, so the circuit stays connected and both polyline ends are pinned
                    ' back on the manifold point.
                    If FirstPointDelta.Length > 24 Then
                        newcct.DisconnectManifold()
                    Else
                        newcct.Polyline.Points.FirstPoint.SetEqualTo(newcct.Manifold.Point)
                        newcct.Polyline.Points.LastPoint.SetEqualTo(newcct.Manifold.Point)
                    End If
                End If
            End If
        Next
        ' Called last, after every entry and circuit change above has been made.
        CopyMoveCircuitAreaOperation.RemoveEqualCircuitAreas(App.AW.CurrentDocument.CurrentFloorplan, Me.circuitArea)
    End Sub

    Private ReadOnly Property IsShapeEdited As Boolean
        Get
            ' Uses the same 0.1 area test as OnApply, comparing the committed polygon with the
            ' dragged one, so the preview and the commit agree on move versus reshape.
            Return Math.Abs(circuitArea.Polygon.Area - m_dragpolygon.Area) > 0.1
        End Get
    End Property

    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Dim DragEntities = New DragObjectsCollection()
        ' The dragged outline is always drawn; circuit previews are added only for a move or
        ' rotation.
        DragEntities.AddVectors(m_dragpolygon.EdgeVectors.Clone(), 2, Color.Black)
        DragEntities.UseOverlay = True

        'Move circuit(s) within the circuit area.
        If Not Me.IsShapeEdited Then
            Dim circuits As CircuitsCollection = GetCircuitsInsideCircuitArea()

            ' Each circuit's vectors are cloned and moved by the same matrix OnApply uses, giving
            ' a light gray preview of where they will land.
            Dim matrix = GetMatrix(circuitArea.Polygon, m_dragpolygon)
            For Each cct In circuits
                Dim vectors = cct.Polyline.Vectors.Clone
                vectors.Translate(matrix)
                DragEntities.AddVectors(vectors, 1, Color.LightGray)
            Next
            If Me.MakeCopy Then
                DragEntities.Add(New DragText("+ Copy", 12, Me.PointerLocation.OffsetPoint(5, 5)))
            End If

        End If
        Return DragEntities
    End Function

    Public Overrides Sub Delete()
        Me.circuitArea.Delete()
    End Sub

    Public Overrides Sub Render(renderer As ViewRenderer)
        ' Draws a width-3 orange-red outline over a fill of the same color at alpha 25 of 255, so
        ' content underneath stays visible.
        renderer.SetPen(Color.OrangeRed, 3)
        renderer.SetFillColor(Color.FromArgb(25, Color.OrangeRed))
        renderer.FillPolygon(Me.circuitArea.Polygon)
        renderer.DrawPolygon(Me.circuitArea.Polygon)
    End Sub

    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Return MyBase.GripPoints
        End Get
    End Property

    Protected Overrides Function CreatePopup() As MenuItemCollection
        Dim items = MyBase.CreatePopup()
        ' Simplify is offered only while a debugger is attached.
        If System.Diagnostics.Debugger.IsAttached Then
            items.Add(New ButtonCommand("Simplify Polygon", Nothing, AddressOf simplifyPolygon))
        End If

        ' Rotate is offered only when no circuits lie inside the area or were generated by its
        ' entry.
        If GetCircuitsInsideCircuitArea.Count = 0 Then
            items.Add(New ButtonCommand("Rotate", Nothing, AddressOf RotateCircuitArea))
        End If

        items.AddSeparator()
        ' In the circuit step, an area with an entry shows that entry's own menu items, and one
        ' without an entry shows a clear command.
        If TypeOf App.AW.CurrentView Is CircuitStep Then
            If circuitArea.CircuitEntry IsNot Nothing Then
                Dim rep = New RoomEntryEditor(Me.circuitArea.CircuitEntry)
                items.AddRange(rep.PopupMenuItems())
                items.AddSeparator()
            Else
                items.Add(New ClearRoomCircuitsCommand("Clear Circuits"))
            End If
        End If
        items.Add(New StartOperationCommand(New CopyMoveCircuitAreaOperation(MoveCopyMode.Copy), "Copy Circuit Area"))
        items.Add(New StartOperationCommand(New CopyMoveCircuitAreaOperation(MoveCopyMode.Move), "Move Circuit Area"))
        ' Radiant-area commands depend on the area under the last mouse-down point, not on this
        ' circuit area; a Room gets room properties, and any other type gets snow melt properties.
        Dim RadiantArea = Me.circuitArea.Floorplan.RadiantAreas.FindAreaAtPoint(App.AW.CurrentDrawingViewport.LastMouseDownPoint)
        If RadiantArea IsNot Nothing Then
            items.Add(New ShowRoomRadiantPropertiesCommand("Radiant Panel Properties...", RadiantArea))
            If TypeOf RadiantArea Is Room Then
                items.Add(New ShowEntityPropertiesCommand(RadiantArea, "Room Properties"))
            Else
                items.Add(New ShowEntityPropertiesCommand(RadiantArea, "Snow Melt Properties"))
            End If

        End If

        Return items
    End Function

    Protected Overrides ReadOnly Property PropertiesCaption As String
        Get
            Return String.Empty

        End Get
    End Property

    Private Sub RotateCircuitArea()
        App.AW.MainForm.StartDrawingOperation(New RotateRoomObjectOperation(Me.circuitArea, App.AW.CurrentDrawingViewport.LastMouseDownPoint))
    End Sub

    ''' <summary>
    ''' The transaction opens before the prompt and commits even when the input is empty, as when
    ''' the box is cancelled. Val turns non-numeric text into 0. The simplified polygon becomes the
    ''' drag polygon and is committed through Apply.
    ''' </summary>
    Private Sub simplifyPolygon()
        App.AW.BeginTransaction("Simplify Polygon")
        Dim tolerance = InputBox("Enter tolerance", "Simplify", "12")
        If tolerance <> String.Empty Then
            Dim tol = Val(tolerance)
            Me.circuitArea.OpenForWrite()
            Me.m_dragpolygon = Me.circuitArea.Polygon.RecursiveSimplify(tol)
            Me.Apply()
        End If
        App.AW.CommitTransaction()
    End Sub

    Protected Overrides Function GetSnapData() As Snap.SnapData
        Dim snapData = MyBase.GetSnapData()

        ' In wall-centerline mode, walls snap on their edge vectors, and otherwise on their
        ' vectors. Snow melt edges are added in both modes, and the snap vectors also serve as
        ' apparent vectors.
        If App.AW.CurrentDocument.CurrentFloorplan.DrawingMode = FloorplanDrawingMode.WallCenterline Then
            snapData.SnapVectors.Add(App.AW.CurrentDocument.CurrentFloorplan.Walls.EdgeVectors())
            Dim snowMeltEdges = App.AW.CurrentDocument.CurrentFloorplan.SnowMeltEdges
            snapData.SnapVectors.Add(snowMeltEdges.Vectors)
            snapData.ApparentVectors = snapData.SnapVectors
            snapData.SnapPoints.AddPoints(App.AW.CurrentDocument.CurrentFloorplan.Walls.EdgeVectors.Points)
            snapData.SnapPoints.AddPoints(snowMeltEdges.Vectors.Points)
        Else
            snapData.SnapVectors.Add(App.AW.CurrentDocument.CurrentFloorplan.Walls.Vectors)
            Dim snowMeltEdges = App.AW.CurrentDocument.CurrentFloorplan.SnowMeltEdges
            snapData.SnapVectors.Add(snowMeltEdges.Vectors)
            snapData.ApparentVectors = snapData.SnapVectors
            snapData.SnapPoints.AddPoints(App.AW.CurrentDocument.CurrentFloorplan.Walls.Vectors.Points)
            snapData.SnapPoints.AddPoints(snowMeltEdges.Vectors.Points)
        End If

        ' The edges and vertices of every other circuit area are snap targets, so neighbouring
        ' areas can be aligned; this area is skipped so it does not snap to itself.
        For Each cad As CircuitArea In App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(CircuitArea))
            If cad IsNot Me.circuitArea Then
                snapData.SnapVectors.Add(cad.Polygon.EdgeVectors)
                snapData.SnapPoints.AddPoints(cad.Polygon.Points)

            End If
        Next
        snapData.FilterToViewport = True
        Return snapData
    End Function

    Public Overrides ReadOnly Property ToolTipData As UI.ToolTipData
        Get
            Dim tipdata = New UI.ToolTipData()
            With tipdata
                ' An unnamed area falls back to a generic title, and its area value is formatted
                ' with the display template's units.
                If Me.circuitArea.Name = String.Empty Then
                    .Title = "Circuit Area"
                Else
                    .Title = Me.circuitArea.Name
                End If
                .PropertyList.Add("Area", App.AW.MeasureDisplayTemplates.AreaTemplate.ValueUnitsText(Me.circuitArea.Area))
            End With
            Return tipdata
        End Get
    End Property

    Public Overrides Sub StartDrag(startpoint As PointG)
        MyBase.StartDrag(startpoint)
        ' The hint appears only for a body drag, when no grip point was picked.
        If Me.m_GripPoint Is Nothing Then
            RaiseInstructionEvent("Press 'Ctrl' to make a copy, use arrow keys to rotate.")
        End If
    End Sub

End Class
