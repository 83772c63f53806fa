' Lets the user drag a circle around a manifold and, on release, joins the circuits that reach
' into that circle to the manifold. MouseMove previews the circle. Its radius is the cursor's
' distance from the manifold point, and the drawn preview is kept in m_OldDragEntities so the next
' move can erase it and RenderOverlay can redraw it. MouseUp builds the same circle and hands it
' to AutoConnectCircuits, which wraps Connect in one undoable transaction and then ends the
' operation, so a single release finishes the work. Connect edits circuit polylines and calls the
' manifold's CreateCircuits between its passes and again after them.
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application.Snap
Imports System.Windows.Forms
Imports Belderio.LoopCAD.LoopLayout.Commands
Imports System.Drawing


Public Class ManifoldAutoConnectOperation
    Inherits Belderio.CAD.Application.DrawingOperationBase
    '------------------------------------------------------------------------
    ' Members
    '------------------------------------------------------------------------
    Protected m_OldDragEntities As DragObjectsCollection
    ''' <summary>
    ''' Manifold whose point is the circle's centre and the point added to each circuit that gets
    ''' joined.
    ''' </summary>
    Private mManifold As Manifold

    '------------------------------------------------------------------------
    ' Constructor
    '------------------------------------------------------------------------
    Public Sub New(ByVal manifold As Manifold)
        mManifold = manifold
    End Sub

    Public Overrides Sub RenderOverlay(render As CAD.ViewRenderer)
        If Not m_OldDragEntities Is Nothing Then
            m_OldDragEntities.Draw(render)
        End If
    End Sub

    ''' <summary>
    ''' All edits made by Connect land in one transaction, so they are undone together. If any step
    ''' throws, the whole change is cancelled and the message is shown under the operation's title.
    ''' The Finally block ends the operation whether the connect succeeded or failed.
    ''' </summary>
    Private Sub AutoConnectCircuits(ByRef pickCircle As CAD.Geometry.Circle)
        Try
            App.ApplicationWorkspace.BeginTransaction("Auto Connect Circuits")

            Me.Connect(pickCircle)

            App.ApplicationWorkspace.CommitTransaction()
        Catch ex As Exception
            App.ApplicationWorkspace.CancelTransaction()
            MessageBox.Show(ex.Message, Me.OperationText, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            MyBase.RaiseEventDone()
        End Try
    End Sub

    Private Sub FinishOperation()
        MyBase.RaiseEventDone()
    End Sub

    ''' <summary>
    ''' Escape cancels without editing anything. Return ends the operation and refreshes the view,
    ''' also without connecting, since only a mouse release runs Connect.
    ''' </summary>
    Public Overrides Sub KeyDown(KeyCode As System.Windows.Forms.Keys, Shift As Integer)

        Select Case KeyCode

            Case Keys.Escape
                Me.Cancel()
            Case Keys.Return
                FinishOperation()
                Me.Workspace.Refresh()
                MyBase.RaiseEventDone()
        End Select

    End Sub

    ''' <summary>
    ''' Left empty because the pick happens on release, in MouseUp.
    ''' </summary>
    Public Overrides Sub MouseDown(Button As System.Windows.Forms.MouseButtons, xScreen As Long, yScreen As Long, xWorld As Double, yWorld As Double)

    End Sub

    Public Overrides Sub MouseMove(Button As System.Windows.Forms.MouseButtons, xScreen As Long, yScreen As Long, xWorld As Double, yWorld As Double)
        Dim newEntities As New DragObjectsCollection
        Dim newEntity As IDragObject

        ' Radius is the cursor's distance from the manifold, so the preview grows and shrinks with
        ' the mouse; for example, a manifold at (0,0) and a cursor at (3,4) give radius 5.
        newEntity = New DragCircle(mManifold.Point, mManifold.Point.DistancePointToXY(xWorld, yWorld), Color.Black, 2)
        newEntities.Add(newEntity)

        Dim render As CAD.ViewRenderer = Me.m_Workspace.GetRender()

        ' Drawing errors are swallowed so a failed preview never interrupts mouse tracking, and
        ' the renderer is disposed in every case.
        Try

            If Not Me.m_OldDragEntities Is Nothing Then
                Me.m_OldDragEntities.EraseObjects(render)
            End If

            Dim isEmptyDrawing As Boolean
            If Not isEmptyDrawing Then

                newEntities.Draw(render)
                Me.m_OldDragEntities = newEntities

            End If
        Catch
        Finally
            render.Dispose()
        End Try
    End Sub

    Public Overrides Sub MouseUp(Button As System.Windows.Forms.MouseButtons, xScreen As Long, yScreen As Long, xWorld As Double, yWorld As Double)
        Dim mp As PointG = mManifold.Point
        ' Same radius as the preview: a manifold at (10,10) and a release at (13,14) give a circle
        ' of radius 5, so the pick matches what the user saw.
        Dim pickCircle As CAD.Geometry.Circle = New CAD.Geometry.Circle(mp, Math.Sqrt((xWorld - mp.X) ^ 2 + (yWorld - mp.Y) ^ 2))
        AutoConnectCircuits(pickCircle)
    End Sub

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Auto Connect Circuits"
        End Get
    End Property

    Public Overrides Sub Paint(Render As CAD.ViewRenderer)
    End Sub

    Public Overrides Sub Paint3D()
    End Sub

    ''' <summary>
    ''' The order matters. First, circuit entries inside the circle lose their leaders and their
    ''' circuits are extended and joined to the manifold. Next, unconnected circuits are gathered
    ''' and trimmed or deleted. CreateCircuits runs again last, on the edited polylines.
    ''' </summary>
    Private Sub Connect(ByRef pickCircle As CAD.Geometry.Circle)
        ' Circuits are gathered here, before any pass changes the floorplan, and this list is the
        ' one scanned for unconnected circuits after the first CreateCircuits.
        Dim Circuits As EntityCollection = mManifold.Floorplan.Entities.EntitiesByType(GetType(Circuit))
        Dim NewCircuits As CircuitsCollection = New CircuitsCollection
        Dim IgnoredCircuitEntry As CircuitEntry = Nothing
        Dim IgnoredCircuitEntries As EntityCollection = mManifold.Floorplan.Entities.EntitiesByType(GetType(CircuitEntry))
        For Each entry As CircuitEntry In IgnoredCircuitEntries
            ' Only entries whose vector midpoint falls inside the circle are treated.
            If pickCircle.IsPointInside(entry.Vector.GetMidPoint, False) Then
                IgnoredCircuitEntry = entry
                If Not IgnoredCircuitEntry Is Nothing Then
                    IgnoredCircuitEntry.DeleteLeaders()
                    Dim floorplanCircuits As CircuitsCollection = IgnoredCircuitEntry.Floorplan.Circuits

                    For Each EndPoint As PointG In IgnoredCircuitEntry.GetEntryPoints()

                        Dim foundCircuit As Circuit = floorplanCircuits.FindCircuitAtEndPoint(EndPoint)

                        If Not foundCircuit Is Nothing Then

                            ' A match at the start prepends a clone of the manifold point. Because
                            ' of the ElseIf, the end is checked only when the start did not match.
                            If foundCircuit.Polyline.StartPoint.IsEqualTo(EndPoint, -1) Then

                                foundCircuit.Polyline.Points.Insert(0, mManifold.Point.Clone)

                            ElseIf foundCircuit.Polyline.EndPoint.IsEqualTo(EndPoint, -1) Then
                                foundCircuit.Polyline.Points.Insert(foundCircuit.Polyline.Points.Count, mManifold.Point.Clone)

                            End If
                        End If

                    Next

                    ' Entries are refreshed from the current floorplan's circuits once per treated
                    ' entry, after that entry's circuits were extended.
                    EditorFunctions.UpdateCircuitEntries(App.AW.CurrentDocument.CurrentFloorplan.Circuits)
                End If
            End If
        Next
        ' Rebuilds the manifold's circuits from the extended polylines, so IsManifoldConnected
        ' below reflects the first pass.
        mManifold.CreateCircuits()

        For Each c As CADEntity In Circuits
            Dim connectCircuit As Circuit = CType(c, Circuit)

            ' Circuits still not connected are collected, and any leftover ManifoldID is cleared.
            If Not connectCircuit.IsManifoldConnected Then
                NewCircuits.Add(connectCircuit)
                If connectCircuit.ManifoldID IsNot Nothing Then
                    connectCircuit.ManifoldID = Nothing
                End If
            End If
        Next

        For Each newCircuit As Circuit In NewCircuits
            Dim circuitpolyline As CAD.Geometry.Polyline = newCircuit.Polyline
            Dim Start As Boolean = False
            Dim EndBoolean As Boolean = False
            Dim ModifiedPolyline As Boolean = False
            Dim FullyWithinCircle As Boolean = True
            ' A circuit counts as fully inside only if every vector is strictly contained. A
            ' polyline with no vectors also counts as fully inside and is deleted.
            For Each circuitVector As Vector In newCircuit.Polyline.Vectors
                If pickCircle.StrictlyContainsVector(circuitVector) Then
                Else
                    FullyWithinCircle = False
                End If
            Next
            If FullyWithinCircle Then
                newCircuit.Delete()
            Else
                ' Ends inside the circle decide where the manifold point goes. A start inside
                ' means it is prepended, an end inside means it is appended, and both mean both.
                ' For a circuit starting inside and ending outside, only the start is joined.
                If pickCircle.IsPointInside(circuitpolyline.Points.FirstPoint, False) = True Then
                    Start = True
                End If
                If pickCircle.IsPointInside(circuitpolyline.Points.LastPoint, False) = True Then
                    EndBoolean = True
                End If
                If Start Or EndBoolean Then
                    newCircuit.OpenForWrite()

                    ' Ends are trimmed by the circle first, so the manifold point is inserted next
                    ' to whatever TrimPolyLineEnds leaves, not next to the original end points.
                    circuitpolyline = pickCircle.TrimPolyLineEnds(circuitpolyline)
                    Dim mPoints As PointCollection = circuitpolyline.Points
                    If Start Then
                        mPoints.InsertBefore(mManifold.Point.Clone, mPoints(0))
                        ModifiedPolyline = True
                    End If
                    If EndBoolean Then
                        mPoints.InsertAfter(mManifold.Point.Clone, mPoints(mPoints.Count - 1))
                        ModifiedPolyline = True
                    End If
                    If ModifiedPolyline Then
                        ' The polyline is rebuilt from the edited points and reassigned to the
                        ' circuit.
                        newCircuit.Polyline = New CAD.Geometry.Polyline(mPoints)
                    End If
                End If
            End If
        Next
        ' Second rebuild picks up the trimmed and joined polylines.
        mManifold.CreateCircuits()


    End Sub
End Class
