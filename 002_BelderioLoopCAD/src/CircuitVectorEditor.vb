' Lets the user edit one segment of a circuit polyline by dragging its end grips, or by moving it
' whole, and commits the result to the drawing. Drag calls such as MoveGripPoint, Translate and
' GetDragEntities only change the working copy NewVector. Apply then copies NewVector into the
' real segment inside a transaction, regenerates the circuit, and for a single-segment edit cleans
' up the polyline. Snap targets are collected once in the constructor and shared by the snap
' methods. The class also builds the segment's context menu and several circuit-level commands.
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.UI
Imports Belderio.CAD.Application.Snap

Public Class CircuitVectorEditor
    Inherits CAD.Application.EntityEditor

    ''' <summary>
    ''' The real segment being edited; it is written only in Apply and Delete, and drag methods only
    ''' read it.
    ''' </summary>
    Dim circuitVector As CircuitVector
    Dim radiantArea As IRadiantArea
    Dim circuitLayoutArea As ICircuitLayoutArea
    ''' <summary>
    ''' Position of the segment when the editor was built; Apply and GetDragEntities compare against
    ''' it to tell a parallel move and measure how far each end moved.
    ''' </summary>
    Dim originalVector As Vector
    ''' <summary>
    ''' Snap targets gathered once by CalculateSnapData, so circuits or manifolds that change during
    ''' a drag are not reflected until a new editor is built.
    ''' </summary>
    Dim snapData As SnapData = New SnapData
    Dim circuitVectorCollection As CircuitVectorCollection
    ''' <summary>
    ''' Head and Tail refer to the previous and next neighbouring segments: Segment means that
    ''' neighbour is also selected, Parallel means it lies parallel to this segment; Apply uses them
    ''' to decide whether to insert a corner point.
    ''' </summary>
    Dim IsAdjacentSegmentHead, IsAdjacentSegmentTail, IsAdjacentParallelHead, IsAdjacentParallelTail As Boolean
    ''' <summary>
    ''' Working copy changed by grip and translate operations; it becomes the segment's geometry
    ''' only when Apply runs.
    ''' </summary>
    Dim NewVector As Vector
    ''' <summary>
    ''' Set by Apply so that GetDragEntities stops adding NewVector as preview geometry once the
    ''' edit has been committed.
    ''' </summary>
    Dim vectorAlreadyChanged As Boolean = False

    Public Sub New(ByVal entity As CircuitVector)
        circuitVector = entity
        NewVector = circuitVector.Vector.Clone
        originalVector = NewVector.Clone
        ' Both areas are looked up at the segment midpoint; a segment that crosses area borders is
        ' assigned to whichever area holds its midpoint.
        radiantArea = App.AW.CurrentDocument.CurrentFloorplan.RadiantAreas.FindAreaAtPoint(circuitVector.Vector.GetMidPoint)
        circuitLayoutArea = App.AW.CurrentDocument.CurrentFloorplan.CircuitAreaEntities.FindAreaAtPoint(circuitVector.Vector.GetMidPoint)

        ' With no dedicated layout area, the radiant area is used, so CreatePopup can still offer
        ' that area's entry menu.
        If circuitLayoutArea Is Nothing Then circuitLayoutArea = radiantArea

        ' The current selection decides the adjacency flags below and whether Apply uses
        ' multi-segment smart resizing.
        circuitVectorCollection = GetAllSelectedCircuitVectors()
        If circuitVector.PreviousVector IsNot Nothing Then
            If circuitVectorCollection.ContainsVector(circuitVector.PreviousVector.Vector) Then
                IsAdjacentSegmentHead = True
            End If
            If circuitVector.Vector.IsParallelToVector(circuitVector.PreviousVector.Vector) Then
                IsAdjacentParallelHead = True
            End If
        End If
        If circuitVector.NextVector IsNot Nothing Then
            If circuitVectorCollection.ContainsVector(circuitVector.NextVector.Vector) Then
                IsAdjacentSegmentTail = True
            End If
            If circuitVector.Vector.IsParallelToVector(circuitVector.NextVector.Vector) Then
                IsAdjacentParallelTail = True
            End If
        End If
        CalculateSnapData()
    End Sub

    ''' <summary>
    ''' Used when the caller already knows the radiant area; the adjacency flags and
    ''' circuitLayoutArea stay at their defaults, so Apply never inserts corner points for editors
    ''' built this way.
    ''' </summary>
    Public Sub New(ByVal entity As CircuitVector, ByVal radiantArea As IRadiantArea)
        circuitVector = entity
        NewVector = circuitVector.Vector.Clone
        originalVector = NewVector.Clone
        Me.radiantArea = radiantArea
        circuitVectorCollection = GetAllSelectedCircuitVectors()
        CalculateSnapData()
    End Sub

    ''' <summary>
    ''' Open ends of circuits not connected to a manifold become both termination and snap points,
    ''' each polyline's vectorization adds apparent lines, manifolds add regions around their
    ''' outline, and circuit entries add their entry points; any entity that throws while being read
    ''' is skipped.
    ''' </summary>
    Private Sub CalculateSnapData()
        For Each circuit As Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits
            If Not circuit.IsManifoldConnected Then
                snapData.TerminationPoints.Add(circuit.Polyline.StartPoint)
                snapData.TerminationPoints.Add(circuit.Polyline.EndPoint)
                snapData.SnapPoints.Add(circuit.Polyline.StartPoint)
                snapData.SnapPoints.Add(circuit.Polyline.EndPoint)
            End If
            Try
                snapData.ApparentVectors.Add(circuit.Polyline.SequentialVectorization)
            Catch
            End Try
        Next

        For Each Manifold As Manifold In App.AW.CurrentDocument.CurrentFloorplan.Manifolds
            Try
                ' Each manifold's outline polygon is inflated by 3 so a point near, not just
                ' inside, the manifold snaps to it.
                snapData.SnapItems.Add(New SnapRegion(Manifold.Vector.BoundingPolygon(1).InflatePolygon(3)))
            Catch
            End Try
        Next

        For Each entry As CircuitEntry In App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(CircuitEntry))
            Try
                snapData.SnapPoints.AddPoints(entry.GetEntryPoints)
            Catch
            End Try
        Next

    End Sub

    Public Sub GetObstacleVectors()
        For Each radiantArea As IRadiantArea In App.AW.CurrentDocument.CurrentFloorplan.RadiantAreas
            radiantArea.CircuitEntry.GetLoopPolygon()
        Next
    End Sub

    ''' <summary>
    ''' Marks the edit as applied first, then opens the transaction and the circuit for writing
    ''' before any geometry changes.
    ''' </summary>
    Public Overrides Sub Apply()
        vectorAlreadyChanged = True
        App.AW.BeginTransaction("Edit Circuit")
        circuitVector.Circuit.OpenForWrite()

        Try
            ' On a sideways move of a segment whose neighbour is parallel and not itself selected,
            ' a copy of the current endpoint is inserted next to it, so that the old position
            ' stays in the polyline as a joint to that neighbour; any failure here is ignored and
            ' the move still goes ahead.
            If NewVector.IsParallelToVector(originalVector) Then

                If circuitVector.PreviousVector IsNot Nothing AndAlso IsAdjacentParallelHead Then
                    If Not IsAdjacentSegmentHead Then circuitVector.InsertPointBefore(circuitVector.Vector.Point1.Clone)
                End If

                If circuitVector.NextVector IsNot Nothing AndAlso IsAdjacentParallelTail Then
                    If Not IsAdjacentSegmentTail Then circuitVector.InsertPointAfter(circuitVector.Vector.Point2.Clone)
                End If
            End If


        Catch

        End Try
        ' Smart resizing applies only to a parallel move of a loop-end segment when more than one
        ' segment is selected, all of them circuit ends, and Alt is not held; Alt forces the plain
        ' copy in the Else branch.
        If NewVector.IsParallelToVector(originalVector) And circuitVector.IsLoopEnd And circuitVectorCollection.AreAllCircuitEnds And Not My.Computer.Keyboard.AltKeyDown And circuitVectorCollection.Count > 1 Then
            'begin smart resizing
            Try
                ' NewVectorA and NewVectorB are the displacements of each end. Example: original
                ' (0,0)-(0,10) dragged to (4,0)-(4,12) gives A of length 4 and B of about 4.47, so
                ' the shorter A is used and the segment lands at (4,0)-(4,10), keeping its
                ' original length.
                Dim NewVectorA As New Vector(originalVector.Point1, NewVector.Point1.Clone)
                Dim NewVectorB As New Vector(originalVector.Point2, NewVector.Point2.Clone)

                Dim LenA, LenB As Double
                LenA = NewVectorA.Length
                LenB = NewVectorB.Length
                Dim bounds = App.AW.CurrentDocument.CurrentFloorplan.GetCircuitBounds(12).BoundingVectors

                ' Each displacement is trimmed at the circuit bounding vectors from
                ' GetCircuitBounds(12), so the move stops at a bound; if either is trimmed to 0.1
                ' or less, the plain NewVector is used instead.
                NewVectorA.TrimEnd(bounds, Vector.avVectorPoint.End, True)
                NewVectorB.TrimEnd(bounds, Vector.avVectorPoint.End, True)
                If NewVectorA.Length > 0.1 And NewVectorB.Length > 0.1 Then


                    Dim vecX As Vector
                    ' The choice uses the lengths measured before trimming, but the vector passed
                    ' to Translate is the one TrimEnd has already run on.
                    If LenA < LenB Then vecX = NewVectorA Else vecX = NewVectorB
                    Dim newCircuitVector = originalVector.Clone
                    newCircuitVector.Translate(vecX)
                    circuitVector.Vector.Point1.SetEqualTo(newCircuitVector.Point1.Clone)
                    circuitVector.Vector.Point2.SetEqualTo(newCircuitVector.Point2.Clone)
                Else
                    circuitVector.Vector.Point1.SetEqualTo(NewVector.Point1.Clone)
                    circuitVector.Vector.Point2.SetEqualTo(NewVector.Point2.Clone)
                End If
            Catch
                circuitVector.Vector.Point1.SetEqualTo(NewVector.Point1.Clone)
                circuitVector.Vector.Point2.SetEqualTo(NewVector.Point2.Clone)
            End Try
        Else
            circuitVector.Vector.Point1.SetEqualTo(NewVector.Point1.Clone)
            circuitVector.Vector.Point2.SetEqualTo(NewVector.Point2.Clone)
        End If
        ' The polyline is copied before Regen so that the cleanup below can restore it if any
        ' cleanup step throws.
        Dim TestFallbackPolyline = circuitVector.Circuit.Polyline.Clone
        circuitVector.Circuit.Regen()

        ' Cleanup and error recovery run only for a single-segment edit; multi-segment edits
        ' commit the regenerated polylines as they are.
        If circuitVectorCollection.Count = 1 Then
            Try
                ' Collinear points are removed before and after narrowing corners, because
                ' eliminating narrow corners on a self-intersecting polyline can leave new
                ' collinear runs.
                If Not circuitVector.Circuit.Polyline.Validate Then circuitVector.Circuit.Polyline.RemoveCollinearPoints()
                If circuitVector.Circuit.Polyline.SelfIntersects Then
                    circuitVector.Circuit.Polyline = circuitVector.Circuit.Polyline.EliminateNarrowCorners(0.1)
                End If
                If Not circuitVector.Circuit.Polyline.Validate Then circuitVector.Circuit.Polyline.RemoveCollinearPoints()
            Catch
                circuitVector.Circuit.Polyline = TestFallbackPolyline
            End Try

            ' Recovery is run over every circuit on the floorplan, not only the edited one.
            EditorFunctions.SpeculativeErrorRecovery(App.AW.CurrentDocument.CurrentFloorplan.Circuits)
        End If
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' Builds a collection of the selected objects whose type is CircuitVector.
    ''' </summary>
    Protected Function GetAllSelectedCircuitVectors() As CircuitVectorCollection
        Dim result = App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CAD.Document.CircuitVector))
        Return New CAD.Document.CircuitVectorCollection(result)
    End Function

    ''' <summary>
    ''' Opens the circuit for writing before the segment removes itself; unlike Apply, no
    ''' transaction is started here.
    ''' </summary>
    Public Overrides Sub Delete()

        circuitVector.Circuit.OpenForWrite()
        circuitVector.Delete()

    End Sub

    Public Overrides ReadOnly Property ToolTipData() As UI.ToolTipData
        Get
            Dim returnValue As New UI.ToolTipData
            returnValue = CircuitEditor.GetToolTipData(circuitVector.Circuit)
            Return returnValue

        End Get
    End Property

    Public Overrides ReadOnly Property StatusBarText() As String
        Get
            If circuitVector IsNot Nothing Then
                Return CircuitEditor.GetStatusBarText(circuitVector.Circuit)
            Else
                Return ""
            End If

        End Get
    End Property

    ' Render provides graphical feedback to the user while modifying the entity.
    ' It is called during a Mouse Move event as well as other events such as a View pan or zoom.
    ' Render calls the current ViewRenderer's Draw methods so that the entity shows the
    ' movement while the user drags the mouse. The simplest Render method draws the entity with no
    ' changes. 
    Public Overrides Sub Render(ByVal renderer As CAD.ViewRenderer)


        ' Draws the segment twice: first with the renderer's current pen, then 3 wide in the
        ' circuit colour, before the base editor draws its own feedback.
        Dim pn As Pen = New Pen(circuitVector.Circuit.Color, 2)

        If App.AW.CurrentDocument.SelectedObjects.Count <> 1 Then
        Else

        End If

        With renderer
            .DrawLine(circuitVector.Vector.Point1.ToPointF, circuitVector.Vector.Point2.ToPointF)  'render the zero width version for the 2d version
            .SetPen(circuitVector.Circuit.Color, 3)
            renderer.DrawLine(circuitVector.Vector.Point1.ToPointF, circuitVector.Vector.Point2.ToPointF)

        End With

        pn.Dispose()
        MyBase.Render(renderer)

    End Sub


    ''' <summary>
    ''' Arc start points are found as center plus radius times (cos, sin) of startangle, so
    ''' startangle is used in radians for MoveTo, while DrawArc receives the sweep in degrees; for
    ''' example, a centre of (0,0), radius 5 and startangle 0 start at (5,0).
    ''' </summary>
    Private Sub DrawCircuit(ByVal viewRenderer As CAD.ViewRenderer, ByVal circuit As Circuit)

        viewRenderer.SetPen(circuit.Color, 3)
        For Each arc In circuit.Polyline.FilletArcs
            Dim startX = arc.Center.X + Math.Cos(arc.startangle) * arc.Radius
            Dim startY = arc.Center.Y + Math.Sin(arc.startangle) * arc.Radius
            viewRenderer.MoveTo(New PointF(startX, startY))
            viewRenderer.DrawArc(arc.Center.ToPointF, arc.Radius, arc.startangle, arc.SweepAngleDegrees)
        Next
        For Each vec In circuit.Polyline.FilletVectors
            viewRenderer.DrawLine(vec.Point1.ToPointF, vec.Point2.ToPointF)
        Next

    End Sub

    ''' <summary>
    ''' Repeats Apply's smart-resize rule for the live preview, but writes the shifted original into
    ''' NewVector itself, so a later Apply starts from this already-adjusted vector.
    ''' </summary>
    Public Overrides Function GetDragEntities() As CAD.Application.DragObjectsCollection
        Dim listOfEntities As New CAD.Application.DragObjectsCollection()
        If (Not My.Computer.Keyboard.AltKeyDown) AndAlso (NewVector.IsParallelToVector(originalVector) And circuitVector.IsLoopEnd And circuitVectorCollection.AreAllCircuitEnds() And circuitVectorCollection.Count > 1) Then
            'begin smart resizing
            Try
                Dim NewVectorA As New Vector(originalVector.Point1, NewVector.Point1.Clone)
                Dim NewVectorB As New Vector(originalVector.Point2, NewVector.Point2.Clone)

                Dim LenA, LenB As Double
                LenA = NewVectorA.Length
                LenB = NewVectorB.Length
                Dim bounds = App.AW.CurrentDocument.CurrentFloorplan.GetCircuitBounds(12)

                NewVectorA.TrimEnd(bounds.BoundingVectors, Vector.avVectorPoint.End, True)
                NewVectorB.TrimEnd(bounds.BoundingVectors, Vector.avVectorPoint.End, True)
                Dim tmpVec As CAD.Geometry.Vector
                If LenA < LenB Then
                    tmpVec = NewVectorA
                Else
                    tmpVec = NewVectorB
                End If
                If NewVectorA.Length > 0.1 And NewVectorB.Length > 0.1 Then

                    Dim TempVector = originalVector.Clone
                    TempVector.Translate(tmpVec)
                    NewVector.Point1.SetEqualTo(TempVector.Point1.Clone)
                    NewVector.Point2.SetEqualTo(TempVector.Point2.Clone)
                    ' The two end displacements are shown as extra preview lines so the user sees
                    ' how far each end moved.
                    listOfEntities.AddVector(NewVectorA)
                    listOfEntities.AddVector(NewVectorB)
                End If
            Catch
            End Try
        End If
        ' After Apply has run, NewVector is no longer added, so only the committed segment is
        ' drawn.
        If Not vectorAlreadyChanged Then listOfEntities.AddVector(NewVector.Clone)


        Return listOfEntities
    End Function

    Public Overrides Function GetGripPointSnap(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG) As Snap.SnapResult
        Dim result As Snap.SnapResult
        Dim ApparentVectors As New PointCollection

        ' When one end is dragged, the fixed opposite end is recorded as the previous point for
        ' the snap calculation.
        Select Case gripPoint.ID
            Case "P1"
                snapData.PreviousPoint = NewVector.Point2.Clone
            Case "P2"
                snapData.PreviousPoint = NewVector.Point1.Clone
            ' Any other grip, in practice the midpoint grip "M" of a loop end, is treated as a
            ' whole-segment move by the offset from the grip to the cursor.
            Case Else
                'Treat any other gripPoint as the entire vector
                'Translate it - This snaps the start to some other feature, while the rest of the vector moves with the start point.

                Return GetTranslateSnap(newPoint.X - gripPoint.X, newPoint.Y - gripPoint.Y, 0, newPoint.Clone)
        End Select

        result = Snap.SnapCalculator.SnapPoint(snapData, newPoint)
        Return result

    End Function

    ''' <summary>
    ''' The translated copy, the drag point and the current segment are passed to SnapEdge so that
    ''' the whole edge can snap, not just the cursor point.
    ''' </summary>
    Public Overrides Function GetTranslateSnap(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal dragPoint As CAD.Geometry.PointG) As Snap.SnapResult
        'In this override this method also deals with the Start/end point.  This module is only called when the whole vector is selected and not during the ongrip selection.
        Dim translatedVector = circuitVector.Vector.Clone

        translatedVector.Translate(deltaX, deltaY, deltaZ)
        ' This flag stays set on the shared snapData, so later grip snaps are also filtered to the
        ' viewport.
        snapData.FilterToViewport = True
        Return Snap.SnapCalculator.SnapEdge(snapData, translatedVector.Clone, dragPoint.Clone, circuitVector.Vector.Clone)
    End Function

    ''' <summary>
    ''' Loop-end segments get only a midpoint grip, so they can only be moved whole; other segments
    ''' get one grip at each end.
    ''' </summary>
    Public Overrides ReadOnly Property GripPoints() As CAD.Application.EditorThingCollection
        Get
            Dim returnValue As New CAD.Application.EditorThingCollection()
            If Not circuitVector.IsLoopEnd Then
                returnValue.Add(New GripPoint(circuitVector.Vector.Point1, "P1"))
                returnValue.Add(New GripPoint(circuitVector.Vector.Point2, "P2"))
            Else
                returnValue.Add(New GripPoint(circuitVector.Vector.GetMidPoint, "M"))
            End If
            Return returnValue
        End Get
    End Property

    Public Overrides Sub MoveGripPoint(ByVal gripPoint As GripPoint, ByVal startPoint As CAD.Geometry.PointG, ByVal newPoint As CAD.Geometry.PointG, ByVal snapResult As Snap.SnapResult)

        ' P1 and P2 move one end of the working copy; the snapped point in newPoint is copied in,
        ' and the real segment is untouched until Apply.
        Select Case gripPoint.ID
            Case "P1"
                NewVector.Point1.SetEqualTo(newPoint)
            Case "P2"
                NewVector.Point2.SetEqualTo(newPoint)
            Case Else
                ' If the gripPoint is not "P1" or "P2", it must be the original vector.
                ' modify the entire vector

                Dim tempVec As New Vector(gripPoint, newPoint)
                ' deltaZ is passed as 0, and snapResult is not used by Translate.
                Translate(tempVec.DeltaX, tempVec.DeltaY, 0, snapResult)
        End Select
    End Sub

    ''' <summary>
    ''' Builds the menu in a fixed order: area items, manifold menu, delete, insert, colour and
    ''' flow, depth, refillet, freehand, label, move/copy/offset, area edit, then property dialogs.
    ''' </summary>
    Protected Overrides Function CreatePopup() As CAD.Application.MenuItemCollection
        Dim popupItems = MyBase.CreatePopup()

        'Ability to work with the circuit settings and to delete it is now in the room popup
        If radiantArea IsNot Nothing Then
            If TypeOf radiantArea Is Room Then popupItems.Add(New RoomZoneMenuItem(CType(radiantArea, Room)))
            If circuitLayoutArea IsNot Nothing Then
                If circuitLayoutArea.CircuitEntry IsNot Nothing Then
                    Dim mynewmenu As RoomEntryEditor = New RoomEntryEditor(circuitLayoutArea.CircuitEntry)
                    popupItems.AddRange(mynewmenu.PopupMenuItems)
                End If
            Else
                ' Shown only when there is a radiant area but neither a layout area nor the
                ' radiant-area fallback from the first constructor, which in practice means an
                ' editor built with the second constructor.
                popupItems.Add(New ClearRoomCircuitsCommand)
            End If
            popupItems.Add(New SeparatorMenuItem())
        End If

        popupItems.Add(New CircuitManifoldMenu(circuitVector.Circuit))

        If App.AW.CurrentDocument.SelectedObjects.ContainsAny(GetType(CircuitVector)) Then
            popupItems.Add(New DrawingDeleteCommand("Delete Segment"))
            popupItems.AddSeparator()
        End If


        Dim insert = New PopUpMenu("Insert")
        insert.SubMenuItems.Add(New ButtonCommand("Insert Point", Nothing, AddressOf InsertStartPoint))
        insert.SubMenuItems.Add(New ButtonCommand("Insert Gap", Nothing, AddressOf InsertGap))
        popupItems.Add(insert)
        popupItems.Add(New CircuitColorMenu())

        If circuitVector.Circuit.IsManifoldConnected Then
            popupItems.Add(New CircuitReverseFlowCommand(circuitVector.Circuit))
        End If

        popupItems.Add(New ButtonCommand("Move Section Below Panel", Nothing, AddressOf DoMoveSectionBelowFloor))

        If circuitVector.Circuit.IsAnyBelowFloor Then
            popupItems.Add(New ButtonCommand("Reset Circuit Depth", Nothing, AddressOf DoResetDepth))
        End If


        popupItems.Add(New ButtonCommand(New CircuitRefilletCommand))

        If Not circuitVector.Circuit.IsManifoldConnected Then
            ' Freehand drawing continues from the free end nearer to the last mouse-down point.
            ' For example, if the start is 2 units away and the end is 8, the start is used; on a
            ' tie the end is used.
            If circuitVector.Circuit.Polyline.StartPoint.DistancePointToPoint(App.AW.CurrentDrawingViewport.LastMouseDownPoint) < circuitVector.Circuit.Polyline.EndPoint.DistancePointToPoint(App.AW.CurrentDrawingViewport.LastMouseDownPoint) Then
                popupItems.Add(New FreehandDrawCommand(circuitVector.Circuit.Polyline.StartPoint))
            Else
                popupItems.Add(New FreehandDrawCommand(circuitVector.Circuit.Polyline.EndPoint))
            End If

        End If

        popupItems.Add(New SeparatorMenuItem)

        If circuitVector.Circuit.Label.Visible = True Then
            popupItems.Add(New CAD.Application.EntityHideLabelCommand())
        Else
            popupItems.Add(New CAD.Application.EntityShowLabelCommand())
        End If

        popupItems.Add(New SeparatorMenuItem)

        popupItems.Add(New CAD.Application.StartOperationCommand(New CopyMoveCircuitOperation(MoveCopyMode.Move), "Move Circuit", True))
        popupItems.Add(New CAD.Application.StartOperationCommand(New CopyMoveCircuitOperation(MoveCopyMode.Copy), "Copy Circuit", True))

        If Not circuitVector.Circuit.IsManifoldConnected Then
            popupItems.Add(New CAD.Application.StartOperationCommand(New OffsetCircuitOperation(circuitVector.Circuit), "Offset Circuit", Nothing, False))
        End If

        ' The area is found under the last mouse-down point, not at the segment midpoint as in the
        ' constructor.
        Dim testArea As CircuitArea = CType(circuitVector.Circuit.Floorplan.CircuitAreaEntities.FindAreaAtPoint(App.AW.CurrentDrawingViewport.LastMouseDownPoint), CircuitArea)
        If testArea IsNot Nothing Then
            popupItems.AddIfExecutable(New EditCircuitAreaCommand(testArea))
        End If

        popupItems.Add(New SeparatorMenuItem)
        popupItems.Add(New ShowEntityPropertiesCommand(circuitVector, "Circuit Properties..."))

        If radiantArea IsNot Nothing Then
            If radiantArea.IsRadiantHeating Then popupItems.Add(New ShowRoomRadiantPropertiesCommand("Radiant Panel Properties...", radiantArea))
            If TypeOf radiantArea Is Room Then
                popupItems.Add(New CAD.Application.ShowEntityPropertiesCommand(CType(radiantArea, CAD.Document.DrawingEntities.CADEntity), "Room Properties..."))
            End If

            If TypeOf radiantArea Is SnowMeltArea Then
                popupItems.Add(New CAD.Application.ShowEntityPropertiesCommand(CType(radiantArea, CAD.Document.DrawingEntities.CADEntity), "Snow Melt Properties..."))
            End If

        End If

        Return popupItems
    End Function

    ''' <summary>
    ''' Only starts an interactive operation; that operation makes any changes to the circuit.
    ''' </summary>
    Private Sub DoMoveSectionBelowFloor()
        App.AW.MainForm.StartDrawingOperation(New CircuitMoveSectionBelowFloorOperation())
    End Sub

    ''' <summary>
    ''' Sets the depth D of every polyline point back to 0 and regenerates, all within one
    ''' transaction.
    ''' </summary>
    Private Sub DoResetDepth()
        App.AW.BeginTransaction("Reset Circuit Depth")
        circuitVector.Circuit.OpenForWrite()
        For Each pt In circuitVector.Circuit.Polyline.Points
            pt.D = 0
        Next
        circuitVector.Circuit.Regen()
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' Returning Nothing keeps the base menu from adding its own properties item, since CreatePopup
    ''' adds "Circuit Properties..." itself.
    ''' </summary>
    Protected Overrides Function CreatePropertiesMenuItem() As CAD.Application.MenuItemBase
        'don't show a separate properties item
        Return Nothing
    End Function

    Protected Overrides ReadOnly Property PropertiesCaption() As String
        Get
            Return "Circuit Properties..."
        End Get
    End Property

    ''' <summary>
    ''' Does nothing when no radiant area is known, or when the dialog is not closed with OK.
    ''' </summary>
    Public Sub ShowCircuitSettings()
        Dim tmpDialog = New CircuitLayoutSettingsDialog()

        If radiantArea IsNot Nothing Then
            Dim testRoom As IRadiantArea = radiantArea
            Dim newCollection As CircuitsCollection

            If tmpDialog.ShowDialog(App.AW.MainForm, testRoom.CircuitEntry.LayoutSettings, testRoom) = Windows.Forms.DialogResult.OK Then
                App.AW.BeginTransaction("Edit Circuits")
                ' Leaders are disconnected before the settings change, and that collection is
                ' passed to GenerateCircuits so the rebuilt circuits can use them.
                newCollection = testRoom.CircuitEntry.DisconnectLeaders
                ' Settings are copied by saving the dialog's state and restoring it into the
                ' entry, not by swapping the settings object.
                testRoom.CircuitEntry.LayoutSettings.RestoreState(tmpDialog.NewSettings.SaveState)
                CircuitLayoutFunctions.GenerateCircuits(newCollection, testRoom.CircuitEntry)

                App.AW.CommitTransaction()

            End If
        End If

    End Sub

    Public Overrides Sub Rotate(ByVal basePoint As CAD.Geometry.PointG, ByVal angleDegrees As Double)

    End Sub

    ''' <summary>
    ''' Always starts from the committed segment, not from NewVector, so deltaX and deltaY count
    ''' from the drag start and repeated calls do not add up; deltaZ is ignored.
    ''' </summary>
    Public Overrides Sub Translate(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal snapResult As Snap.SnapResult)
        NewVector = circuitVector.Vector.Clone
        NewVector.Translate(deltaX, deltaY, 0)
    End Sub

    Private Sub InsertStartPoint()
        Dim cmd = New StartOperationCommand(New CircuitInsertPointOperation, "Insert Point", True)
        cmd.Execute()
    End Sub

    Private Sub InsertGap()
        Dim cmd = New StartOperationCommand(New CircuitInsertGapOperation, "Insert Gap", True)
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' Reverses the circuit's flow direction as a single transaction, opening the circuit for
    ''' writing before the change.
    ''' </summary>
    Private Sub OnReverseFlow()
        'Simply reverse the direction of the Circuit Flow : 
        'We now don't care which segment is which and don't assume they all have nice orientations
        App.AW.BeginTransaction("Reverse Flow")
        circuitVector.Circuit.OpenForWrite()
        circuitVector.Circuit.ReverseFlow()
        App.AW.CommitTransaction()

    End Sub

    ''' <summary>
    ''' Edits the whole selection, plus the first Room found within 1 unit of the point where the
    ''' popup menu was opened, converted from screen to world coordinates.
    ''' </summary>
    Protected Overrides Sub ShowPropertiesDialog()
        Dim objectsToEdit As New EntityCollection
        objectsToEdit.AddRange(App.AW.CurrentDocument.SelectedObjects)

        ' Check if there is a Room object in the cursor location
        Dim point = App.AW.CurrentDrawingViewport.ScreenToWorld(m_PopupMenuPoint)
        With App.AW.CurrentDocument.CurrentFloorplan
            Dim objectsInArea = .FindObjectsAtPoint(point, 1)
            Dim rooms = objectsInArea.FilterByType(GetType(Room))
            If rooms.Count > 0 Then
                objectsToEdit.Add(rooms(0))
            End If
        End With

        ' Display the properties dialog
        Using dialog = New EntityPropertiesDialog()
            dialog.ShowDialog(objectsToEdit)
        End Using
    End Sub

End Class
