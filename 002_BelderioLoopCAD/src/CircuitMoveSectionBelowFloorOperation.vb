' Lets the user pick two points on one circuit and changes the depth (the D value) of the circuit
' section between them: -1 to move it below the floor, 0 to move it back into the floor.
' GetModifiedCircuitPolyline finds the circuit holding both points, stores it in m_Circuit and
' returns a cut-down copy of the section. The preview, the offset test and the edit all rely on
' that call. On finish, a section that already has a nonzero depth brings up a menu to choose
' below or in floor; a flat section is moved below the floor at once.
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports System.ComponentModel
Imports Belderio.CAD.Document.DrawingEntities

Public Class CircuitMoveSectionBelowFloorOperation
    Inherits PickTwoPointOperation

    Sub New()
        ' The circuit collection is read once, at construction, and all later circuit searches use
        ' it; SetupSnap reads the floorplan's circuits again on its own.
        m_Circuits = App.AW.CurrentDocument.CurrentFloorplan.Circuits
    End Sub

#Region "Declarations"
    Dim m_Circuits As CircuitsCollection
    ''' <summary>
    ''' Set as a side effect of each successful GetModifiedCircuitPolyline call, including the calls
    ''' made while previewing, so it holds the circuit of the most recent match.
    ''' </summary>
    Private m_Circuit As Circuit
    Private m_DragObjects As DragObjectsCollection

#End Region

    Protected Sub MoveCircuitBelowFloor()
        ApplyCircuitDepth(-1)
    End Sub

    Protected Sub MoveCircuitIntoFloor()
        ApplyCircuitDepth(0)
    End Sub

    Public Overrides Sub Start()
        MyBase.Start()
        RaiseEventInstruction("Select two points on a circuit to move a section behind the panel.")
    End Sub

    ''' <summary>
    ''' GetModifiedCircuitPolyline must run first, because it both returns the section and sets
    ''' m_Circuit, which the With block edits. Both picked points are inserted as vertices so the
    ''' section's ends fall on circuit vertices. The midpoint of each section vector then finds the
    ''' matching circuit vector, and that vector's end point gets the new depth. The whole edit is
    ''' one transaction, and Regen runs after the commit.
    ''' </summary>
    Protected Sub ApplyCircuitDepth(circuitDepth As Double)
        Dim pline As Polyline = GetModifiedCircuitPolyline(SelectedPoints(0), SelectedPoints(1))
        If pline Is Nothing Then Return
        With m_Circuit
            App.AW.BeginTransaction("Move Circuit Below Floor")
            .OpenForWrite()
            .Polyline.SafeInsertPoint(SelectedPoints(0))
            .Polyline.SafeInsertPoint(SelectedPoints(1))
            For Each V As Vector In pline.SequentialVectorization
                .Polyline.Vectors.VectorAtPoint(V.GetMidPoint()).Point2.D = circuitDepth
            Next
            App.AW.CommitTransaction()
            .Regen()
        End With
    End Sub


    ''' <summary>
    ''' True as soon as any circuit vector in the picked section has an end point D other than 0.
    ''' False when no single circuit holds both points.
    ''' </summary>
    Private Function CircuitIsOffset() As Boolean
        Dim pline As Polyline = GetModifiedCircuitPolyline(SelectedPoints(0), SelectedPoints(1))
        If pline Is Nothing Then Return False
        With m_Circuit
            For Each V As Vector In pline.SequentialVectorization
                If .Polyline.Vectors.VectorAtPoint(V.GetMidPoint()).Point2.D <> 0 Then Return True
            Next
        End With
        Return False
    End Function

    ''' <summary>
    ''' An offset section cancels the base flow and goes straight to Finish, which asks the user
    ''' what to do; a flat section is left to the base class.
    ''' </summary>
    Protected Overrides Sub OnFinish()
        If CircuitIsOffset() Then
            Me.Cancel()
            Finish()
        Else
            MyBase.OnFinish()
        End If
    End Sub

    ''' <summary>
    ''' Both menu entries call ApplyCircuitDepth, with -1 or 0, for the two points already picked;
    ''' the menu opens at the mouse position.
    ''' </summary>
    Protected Overrides Sub Finish()
        If CircuitIsOffset() Then
            Dim MI As New MenuItemCollection
            MI.Add(New CommandRouter("Move Below Floor", AddressOf MoveCircuitBelowFloor, Nothing))
            MI.Add(New CommandRouter("Move In Floor", AddressOf MoveCircuitIntoFloor, Nothing))
            Dim F As New ModelPopupForm
            F.ShowModelPopup(MI, Cursor.Position)
        Else
            MoveCircuitBelowFloor()
        End If
    End Sub


    Public Overrides ReadOnly Property OperationText() As String
        Get
            Return "Move a section of circuit below or above the floor"
        End Get
    End Property


    Public Overrides Sub Paint(Render As ViewRenderer)
        If m_DragObjects IsNot Nothing Then m_DragObjects.Draw(Render)
    End Sub

    ''' <summary>
    ''' Before the first point is picked, only the base drag objects are shown. After it, the
    ''' section from the first point to the cursor is previewed, but only when both points lie on
    ''' one circuit.
    ''' </summary>
    Protected Overrides Function GetDragObjects(point As PointG, SnapResults As CAD.Application.Snap.SnapResult) As DragObjectsCollection
        Dim CC As New DragObjectsCollection
        CC = MyBase.GetDragObjects(point, SnapResults)
        CC.UseOverlay = True

        If SelectedPoints.Count = 1 Then
            Dim pline As Polyline = GetModifiedCircuitPolyline(SelectedPoints(0), point)
            If pline Is Nothing Then Return CC


            ' Each vector and arc is added twice: first as a yellow stroke of width 5, then as a
            ' dark gray stroke of width 1.
            pline.Fillet(0)

            For Each V As Vector In pline.FilletVectors
                CC.Add(New DragVector(V.Clone, Color.Yellow, 5))
                CC.Add(New DragVector(V.Clone, Color.DarkGray, 1, 2))
            Next
            For Each A As Arc In pline.FilletArcs
                CC.Add(New DragArc(A.Clone, Color.Yellow, 5))
                CC.Add(New DragArc(A.Clone, Color.DarkGray, 1))
            Next


        End If

        Return CC
    End Function


    ''' <summary>
    ''' Orients and truncates the circuit so that it always starts at startPoint
    ''' </summary>
    Private Function GetModifiedCircuitPolyline(startPoint As PointG, endPoint As PointG) As Polyline
        Dim returnCircuit As Circuit = Nothing

        'Find the circuit that contains both points
        If startPoint.IsEqualTo(endPoint, -1) Then Return Nothing

        ' A circuit is chosen only when one point lies on exactly one circuit and the other
        ' point's list also contains that circuit. Points that each touch several circuits, or
        ' that touch none, yield Nothing.
        Dim rCircuitsP0 As CircuitsCollection = m_Circuits.FindCircuitsAtPoint(startPoint)
        Dim rCircuitsP1 As CircuitsCollection = m_Circuits.FindCircuitsAtPoint(endPoint)
        If rCircuitsP0.Count > 0 And rCircuitsP1.Count > 0 Then
            Dim rCircuit As Circuit
            If rCircuitsP0.Count = 1 Then
                rCircuit = rCircuitsP0(0)
                If rCircuitsP1.Contains(rCircuit) Then
                    returnCircuit = rCircuit
                End If
            End If
            If rCircuitsP1.Count = 1 Then
                rCircuit = rCircuitsP1(0)
                If rCircuitsP0.Contains(rCircuit) Then
                    returnCircuit = rCircuit
                End If
            End If
        End If
        If returnCircuit IsNot Nothing Then
            Dim rPline As Polyline = returnCircuit.Polyline.Clone
            ' The branches order the reverse and truncate steps from the two distances along the
            ' circuit. Example: on a circuit of length 10 with startPoint at 0 and endPoint at 7,
            ' 7 is more than 5, so the first branch reverses before truncating at endPoint. With
            ' startPoint at 2 and endPoint at 7, the last branch truncates at endPoint, reverses,
            ' then truncates at startPoint.
            Dim ditP0 As Double = rPline.DistanceAlongLineToPoint(startPoint)
            Dim ditP1 As Double = rPline.DistanceAlongLineToPoint(endPoint)
            If ditP0 = 0 And ditP1 > rPline.Length / 2 Then
                rPline = rPline.Clone
                rPline = rPline.ReversePoints
                rPline.TruncateAtPoint(endPoint)
            ElseIf ditP1 = 0 And ditP0 > rPline.Length / 2 Then
                rPline = rPline.Clone
                rPline = rPline.ReversePoints
                rPline.TruncateAtPoint(startPoint)
            ElseIf ditP0 > ditP1 Then
                rPline = rPline.Clone
                rPline.TruncateAtPoint(startPoint)
                rPline = rPline.ReversePoints
                rPline.TruncateAtPoint(endPoint)
            Else
                rPline = rPline.Clone
                rPline.TruncateAtPoint(endPoint)
                rPline = rPline.ReversePoints
                rPline.TruncateAtPoint(startPoint)
            End If
            ' Recorded only on success, so a failed match leaves m_Circuit holding the previously
            ' matched circuit.
            m_Circuit = returnCircuit
            Return rPline
        End If

        Return Nothing
    End Function

    Public Overrides Sub Paint3D()

    End Sub

    ''' <summary>
    ''' The snap targets are the vectors of every circuit on the floorplan, so picked points land on
    ''' circuit lines. Grid and midpoint snapping are turned off, and stored midpoints are cleared.
    ''' </summary>
    Protected Overrides Sub SetupSnap()
        For Each c As Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits
            m_SnapData.SnapVectors.Add(c.Polyline.SequentialVectorization)
        Next
        m_SnapData.SuppressSnapToMidPoints = True
        m_SnapData.SuppressSnapToGrid = True
        m_SnapData.MidPoints.Clear()
    End Sub

    ''' <summary>
    ''' Every point is accepted here; a point that lies on no circuit shared with the other point
    ''' just gives no section later.
    ''' </summary>
    Protected Overrides Function ValidatePoint(point As PointG) As Boolean
        Return True
    End Function

    Public Overrides Sub OnPointAdded(Point As PointG)
        MyBase.OnPointAdded(Point)
    End Sub

End Class
