' Draws a pair of parallel circuit edges offset either side of a user-drawn path and, when the
' path starts on an existing circuit, splices the pair into that circuit. SetupSnap caches every
' circuit segment of the floorplan in _snapLines the first time it runs, and FinishCircuits later
' reads that cache to find the segment under the first drawn point. GeneratePolylines supplies the
' offset edges, and Finish always asks FinishCircuits to join them into one circuit. Document
' changes happen in one transaction that is cancelled if any step throws.
Option Strict On
Option Explicit On

Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application

Friend Class DrawJoistCircuitPairOperation

    Inherits DrawCircuitGroupOperation

    Public Sub New()
        ' The base is built with 2. The snapping and start-joining steps below only run when _count
        ' is 2.
        MyBase.New(2)
        m_SnapCircuits = New PointCollection
    End Sub

    Protected Overrides Sub Finish()

        FinishCircuits(True)

    End Sub

    Protected Overrides Sub SetupSnap()
        m_SnapData.SnapVectors.Clear()
        m_SnapData.SnapPoints.Clear()
        m_SnapData.ApparentVectors.Clear()
        ' The circuit segments are collected only once per operation; later calls reuse the cached
        ' collection, so circuits added while the operation runs are not in it.
        If _count = 2 And _snapLines Is Nothing Then
            _snapLines = New VectorCollection
            For Each c As Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits
                _snapLines.Add(c.Polyline.SequentialVectorization)
            Next
        End If
        If _snapLines IsNot Nothing Then
            m_SnapData.SnapVectors.Add(_snapLines)
        End If
    End Sub

    Protected Overrides Function GeneratePolylines(path As Polyline) As PolylineCollection

        Dim v As New PolylineCollection
        ' The offsets are centred on the drawn path. With _count = 2 and SpacingEach = 6,
        ' absoluteSpacing is 6 and the offsets are -3 and +3.
        Dim absoluteSpacing As Double = (_count - 1) * SpacingEach
        For i As Integer = 0 To _count - 1
            Dim pl As New Polyline(path.MiterPolylinePoints(-absoluteSpacing / 2.0 + i * SpacingEach, Vector.avVectorSide.Left))
            v.Add(pl)
        Next
        Return v
    End Function

    Protected Overrides Sub FinishCircuits(joinPair As Boolean) 'finish multi-divided circuit now

        Dim circEntities As New CircuitsCollection

        Try
            App.ApplicationWorkspace.BeginTransaction("Draw Circuits")

            If m_DefinedPoints.Count > 1 Then
                Dim circuitEdges As PolylineCollection = GeneratePolylines(New Polyline(m_DefinedPoints))

                If _count = 2 Then
                    'Make sure the two passed-edges connect to the start-points of each edge-polyline.
                    Dim v = _snapLines.VectorAtPoint(m_DefinedPoints.FirstPoint)
                    If v IsNot Nothing Then
                        ' Each edge's first point is moved to where its start segment, taken as a
                        ' line, crosses the circuit segment found under the first drawn point.
                        circuitEdges(0).Points.FirstPoint.SetEqualTo(v.LineIntersection(circuitEdges(0).StartVector)) 'Changing this point vector... the polylines are implictly changed
                    End If
                    If v IsNot Nothing Then
                        circuitEdges(1).Points.FirstPoint.SetEqualTo(v.LineIntersection(circuitEdges(1).StartVector)) 'Changing this point vector... the polylines are implictly changed
                    End If

                    ' A gap is opened only when exactly one circuit passes through the start
                    ' point; it spans from the first edge's start to the second's, and whatever
                    ' InsertReverseGap returns goes into circEntities.
                    Dim atPt As CircuitsCollection = App.AW.CurrentDocument.CurrentFloorplan.Circuits.FindCircuitsAtPoint(m_DefinedPoints.FirstPoint)
                    If atPt IsNot Nothing AndAlso atPt.Count = 1 Then
                        circEntities.SafeAddRange(atPt(0).InsertReverseGap(New Vector(circuitEdges(0).StartPoint, circuitEdges(1).StartPoint)))
                    End If
                End If

                ' Joining appends the second edge in reverse after the first, so for edges A0..An
                ' and B0..Bn the single circuit runs A0..An then Bn..B0, out along one side of the
                ' path and back along the other.
                If _count = 2 And joinPair Then

                    Dim c As Polyline = circuitEdges(0)
                    c.Points.AddPoints(circuitEdges(1).ReversePoints.Points)

                    Dim circ2 As New Circuit(c.Points)
                    App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.Add(circ2)
                Else


                    ' Unjoined edges become separate circuits, coloured red and blue alternately
                    ' by their position in the collection.
                    Dim index As Integer = 0
                    For Each p As Polyline In circuitEdges

                        Dim circ As New Circuit(p.Points)
                        If index Mod 2 = 0 Then
                            circ.Color = System.Drawing.Color.Red
                        Else
                            circ.Color = System.Drawing.Color.Blue
                        End If
                        index += 1
                        App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.Add(circ)

                        circEntities.Add(circ)
                    Next
                End If

                ' This runs over every circuit of the floorplan, not only the ones drawn here.
                EditorFunctions.CreateCircuitsFromDisconnectedCircuitsInCircuitsCollection(App.AW.CurrentDocument.CurrentFloorplan.Circuits)


            End If
            App.ApplicationWorkspace.CommitTransaction()
        Catch
            App.ApplicationWorkspace.CancelTransaction()
            Throw
        End Try

        MyBase.RaiseEventDone()

    End Sub
End Class
