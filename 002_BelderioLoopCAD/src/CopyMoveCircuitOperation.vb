' Copies or moves the selected floorplan circuits by picking a base point and a destination point,
' with optional rotation and mirroring. Start collects the circuits and builds their vectors for
' the live preview. After the first pick, SetupSnap runs again so the second pick ignores the
' moving circuits. GetDragObjects and Finish apply the same sequence: translate, rotate and
' mirror, translate back. The first applies it to cloned preview vectors, the second to the
' circuits themselves inside one transaction. Moved circuits tied to a manifold are either
' reattached to it or detached, depending on how far their start moved.
Imports Belderio.CAD
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Geometry
Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Document

Public Class CopyMoveCircuitOperation : Inherits PickTwoPointOperation

    ''' <summary>
    ''' Preview geometry is built once in Start from every circuit being moved. Each drag frame
    ''' transforms a deep clone, so this collection stays at the original position.
    ''' </summary>
    Dim MovingVectors As VectorCollection
    Dim SelectedCircuits As CircuitsCollection
    Dim CopyMode As Boolean
    ''' <summary>
    ''' Accumulated rotation in radians. It is converted to degrees for Matrix.Rotate in both the
    ''' preview and Finish.
    ''' </summary>
    Dim AngleRotation As Double = 0
    ''' <summary>
    ''' Mirror factors that are always 1 or -1, since each toggle flips the sign. Any value other
    ''' than 1 counts as a change in Finish even when nothing moved.
    ''' </summary>
    Dim MirrorX As Double = 1
    Dim MirrorY As Double = 1

    Public Sub New(ByVal mode As MoveCopyMode)
        ' True only for MoveCopyMode.Copy; any other mode moves the original circuits.
        Me.CopyMode = mode = MoveCopyMode.Copy
    End Sub

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Copy/Move Circuit"
        End Get
    End Property
    Public Overrides Sub KeyDown(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Integer)
        ' The step is pi divided by this value. Pi/60 gives 3 degrees per arrow key, and any
        ' nonzero Shift gives pi/360, a finer half-degree step.
        Dim rotationIncrement As Double = 60.0
        If Shift Then
            rotationIncrement = 6.0 * 60.0
        End If
        If KeyCode = System.Windows.Forms.Keys.Right Then
            Me.AngleRotation -= Math.PI / rotationIncrement
        End If
        If KeyCode = System.Windows.Forms.Keys.Left Then
            Me.AngleRotation += Math.PI / rotationIncrement
        End If
        MyBase.KeyDown(KeyCode, Shift)
    End Sub
    Private Sub SnapToX()
        Me.RaiseEventNewOperation(New SelectConstraintOperation(SnapConstraintType.XAxis, Me.m_SnapData))
    End Sub
    Private Sub SnapToY()
        Me.RaiseEventNewOperation(New SelectConstraintOperation(SnapConstraintType.YAxis, Me.m_SnapData))
    End Sub
    Public Overrides Sub OnPointAdded(ByVal Point As PointG)
        MyBase.OnPointAdded(Point)
        ' Once the base point exists, snap data is rebuilt so the destination pick no longer snaps
        ' to the circuits being moved.
        If Me.SelectedPoints.Count = 1 Then
            Me.SetupSnap()
        End If
    End Sub
    Private Sub RemoveConstraint()
        Me.m_SnapData.ConstraintVector = Nothing
        Me.Workspace.Refresh()
    End Sub

    Private Sub RotateCCW()
        ' Turns in quarter-turn steps of pi/2 radians and redraws the preview at once so the new
        ' orientation shows.
        Me.AngleRotation -= Math.PI / 2.0
        Me.RefreshDrag()
    End Sub
    Private Sub RotateCW()
        Me.AngleRotation += Math.PI / 2.0
        Me.RefreshDrag()
    End Sub

    Private Sub MirrorScaleX()
        ' Flipping the sign mirrors about the axis through the base point, because scaling happens
        ' after the base point is moved to the origin.
        Me.MirrorX *= -1.0
        Me.RefreshDrag()
    End Sub
    Private Sub MirrorScaleY()
        Me.MirrorY *= -1.0
        Me.RefreshDrag()
    End Sub

    ' as the user moves throughout the drawingarea
    Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal SnapResults As SnapResult) As DragObjectsCollection
        Dim AnObjectCollection As DragObjectsCollection = MyBase.GetDragObjects(point, SnapResults)
        ' Before the base point is picked, only the prompt text is shown, 10 units to the right of
        ' the cursor.
        If Me.SelectedPoints.Count = 0 Then
            AnObjectCollection.Add(New DragText("Pick Base Point", 8, point.OffsetPoint(10, 0)))
        End If

        If Me.SelectedPoints.Count = 1 Then
            Dim ProspectiveVector As New Vector(SelectedPoints(0), point)
            ' Passes the base-to-cursor distance, converted from world units by the current
            ' floorplan, to the long-length measure display.
            App.AW.MeasureDisplayTemplates.LongLengthTemplate.ValueText(App.AW.CurrentDocument.CurrentFloorplan.ConvertFromWorld(ProspectiveVector.Length))

            AnObjectCollection.Add(New DragVector(ProspectiveVector, Color.Black, 2))
            'Create a local collection for the dragging item and then add it to the objects
            Dim CloneVC As VectorCollection = Me.MovingVectors.DeepClone()

            ' translate to the first point in coordinate space
            Dim M As New System.Drawing.Drawing2D.Matrix
            ' Moving the base point to the origin makes rotation and mirroring pivot about it. For
            ' example, take base (10,20), cursor (50,20) and no rotation or mirror. A vertex at
            ' (12,20) goes to (2,0), stays at (2,0), then lands at (52,20): a shift of 40 in X.
            M.Translate(-Me.SelectedPoints(0).X, -Me.SelectedPoints(0).Y)
            CloneVC.Translate(M)

            'rotate
            M = New Matrix()
            M.Rotate(CSng(Me.AngleRotation / Math.PI * 180))

            'mirror
            M.Scale(CSng(Me.MirrorX), CSng(Me.MirrorY))
            CloneVC.Translate(M)

            ' bring it back to point0, which is the correct origin for this transformation
            M = New System.Drawing.Drawing2D.Matrix
            ' The last translate uses the cursor, so the preview follows the mouse; Finish uses
            ' the second picked point here instead.
            M.Translate(CSng(point.X), CSng(point.Y))
            CloneVC.Translate(M)

            AnObjectCollection.AddVectors(CloneVC)
        End If

        Return AnObjectCollection

    End Function

    Public Overrides Sub Start()
        Me.MovingVectors = New VectorCollection
        Dim CC As New CircuitsCollection
        ' Circuits are gathered from selected circuit segments and from selected whole circuits,
        ' skipping duplicates. Selecting several segments of one circuit therefore moves it once.
        For Each CircuitVector As CircuitVector In App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CircuitVector))
            If Not CC.Contains(CircuitVector.Circuit) Then CC.Add(CircuitVector.Circuit)
        Next
        For Each Circuit As Circuit In App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Circuit))
            If Not CC.Contains(Circuit) Then CC.Add(Circuit)
        Next

        For Each circuit As Circuit In CC
            Me.MovingVectors.Add(circuit.Polyline.SequentialVectorization)
        Next
        Me.SelectedCircuits = CC
        ' SelectedCircuits must be set before the snap setup after the first pick, which reads it
        ' to exclude the moving circuits.
        MyBase.Start()

    End Sub

    Public Overrides Sub Paint(ByVal Render As ViewRenderer)

    End Sub
    Public Overrides Sub Paint3D()

    End Sub

    Protected Overrides Sub Finish()
        Dim ProspectiveVector As New Vector
        ProspectiveVector = (New Vector(Me.SelectedPoints(0), Me.SelectedPoints(1))).Clone()
        ' Nothing changes and no transaction opens when the two points coincide and there is no
        ' rotation or mirroring.
        If ProspectiveVector.Length > 0.0 Or Me.AngleRotation <> 0.0 Or Me.MirrorX <> 1.0 Or Me.MirrorY <> 1.0 Then
            If Me.CopyMode Then
                App.AW.BeginTransaction("Copy Circuits")
            Else
                App.AW.BeginTransaction("Move Circuits")
            End If


            For Each FloorplanCircuit As Circuit In Me.SelectedCircuits
                ' Circuits with fewer than two points are skipped entirely in both modes.
                If FloorplanCircuit.polyline.Points.Count > 1 Then

                    ' Cloned before transforming, so the original start position survives an
                    ' in-place move and can be compared afterward.
                    Dim StartPoint As PointG = FloorplanCircuit.Polyline.Points.FirstPoint.Clone

                    Dim MovingCircuit As Circuit

                    If CopyMode Then

                        MovingCircuit = CType(FloorplanCircuit.Clone, Circuit)

                        ' remove the manifold points from the cloned polyline (will be added back in)
                        If FloorplanCircuit.IsManifoldConnected AndAlso MovingCircuit.polyline.Points.Count > 4 Then
                            MovingCircuit.Polyline.Points.RemoveFirst()
                            MovingCircuit.Polyline.Points.RemoveLast()
                        End If

                        ' The copy gets fresh identities for itself and its label and has its
                        ' GeneratedByID link cleared.
                        MovingCircuit.ID = Guid.NewGuid
                        MovingCircuit.GeneratedByID = Guid.Empty

                        'clone new text id for the new circuit
                        MovingCircuit.Label.ID = Guid.NewGuid()

                    Else

                        ' A move edits the existing circuit in place, opened for write first
                        ' inside the transaction.
                        FloorplanCircuit.OpenForWrite()
                        MovingCircuit = FloorplanCircuit

                    End If

                    ' translate to the first point in coordinate space
                    Dim M As New System.Drawing.Drawing2D.Matrix
                    M.Translate(-ProspectiveVector.Point1.X, -ProspectiveVector.Point1.Y)
                    MovingCircuit.Translate(M)

                    'rotate
                    M = New Matrix()
                    M.Rotate(CSng(Me.AngleRotation / Math.PI * 180))

                    'mirror
                    M.Scale(CSng(Me.MirrorX), CSng(Me.MirrorY))
                    MovingCircuit.Translate(M)

                    ' bring it back to point0, which is the correct origin for this transformation
                    M = New System.Drawing.Drawing2D.Matrix
                    M.Translate(CSng(ProspectiveVector.Point2.X), CSng(ProspectiveVector.Point2.Y))
                    MovingCircuit.Translate(M)


                    ' Only moves of manifold-connected circuits with more than four points reach
                    ' this block. If the start point shifted less than 36 units, both ends are
                    ' reset onto the manifold's point. A larger shift drops the first and last
                    ' points instead. For example, a 20-unit nudge keeps the connection, while a
                    ' 100-unit move breaks it.
                    If Not CopyMode And FloorplanCircuit.IsManifoldConnected And MovingCircuit.Polyline.Points.Count > 4 Then
                        ' WE ARE MOVING THE CIRCUIT, NOT COPYING

                        If StartPoint.DistancePointToPoint(MovingCircuit.Polyline.Points.FirstPoint) < 36.0 Then
                            Dim Manifold As Manifold = MovingCircuit.Manifold
                            If Not Manifold Is Nothing Then
                                MovingCircuit.Polyline.Points.FirstPoint.SetEqualTo(Manifold.Point)
                                MovingCircuit.Polyline.Points.LastPoint.SetEqualTo(Manifold.Point)
                            End If
                        ElseIf MovingCircuit.polyline.Points.Count > 4 Then
                            MovingCircuit.Polyline.Points.RemoveFirst()
                            MovingCircuit.Polyline.Points.RemoveLast()
                        End If
                    End If
                    ' Regen runs for every processed circuit after all point edits, in both modes.
                    MovingCircuit.Regen()

                    If CopyMode Then
                        ' Only copies are added to the floorplan; moved circuits are already in
                        ' it.
                        App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(MovingCircuit)

                    End If

                End If
            Next

            ' Sequencing is tried over all floorplan circuits, not only the moved ones, before the
            ' transaction commits.
            EditorFunctions.TrySequenceCircuits(App.AW.CurrentDocument.CurrentFloorplan.Circuits)
            App.AW.CommitTransaction()


        End If

    End Sub

    Protected Overrides Sub SetupSnap()
        ' The snap lists are cleared first because this runs again after the base point is picked.
        ' Without clearing, the second pass would stack its vectors on top of the first.
        Me.m_SnapData.SnapVectors.Clear()
        Me.m_SnapData.SnapPoints.Clear()
        Me.m_SnapData.ApparentVectors.Clear()

        'add the manifolds 
        Me.m_SnapData.SnapPoints.AddPoints(App.AW.CurrentDocument.CurrentFloorplan.Manifolds.Points)

        ' add the vectors
        Dim IsFirstPointAdded As Boolean = Me.SelectedPoints.Count = 0

        For Each circuit As Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits

            If IsFirstPointAdded Then
                ' for the first point, add the vectors of every circuit
                m_SnapData.SnapVectors.Add(circuit.Polyline.Vectors)
            ElseIf Not Me.SelectedCircuits.Contains(circuit) Then
                ' for the second point, add the vectors of the circuits that are not being moved
                m_SnapData.SnapVectors.Add(circuit.Polyline.Vectors)
            End If
        Next
        ' Loop-area polygon edges are snap targets for both picks.
        m_SnapData.SnapVectors.Add(App.AW.CurrentDocument.CurrentFloorplan.CircuitLayoutAreas.LoopAreaPolygons.EdgeVectors)

        Me.m_SnapData.FilterToViewport = True
    End Sub

    Protected Overrides Function ValidatePoint(ByVal point As PointG) As Boolean
        ' Every point is accepted, including one equal to the base point. Finish then treats a
        ' zero-length move as no change unless it is rotated or mirrored.
        Return True
    End Function

End Class
