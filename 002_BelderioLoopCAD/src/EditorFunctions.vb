Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry
Imports System.Collections.Generic

Public Class EditorFunctions

    ''' <summary>
    ''' Returns circuit layout areas, not circuits. Selected areas and the rooms of selected
    ''' circuit entries come first. If none are found, it falls back to the only area on the
    ''' floorplan, then to the area under the last mouse-down point. The result may be empty.
    ''' </summary>
    Friend Shared Function GetSelectedAreas() As Document.EntityCollection

        'Get any selected circuit entries.
        Dim coll As Document.EntityCollection = Application.App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Document.CircuitEntry))

        'Get any selected circuits

        Dim circuitVectors As Document.EntityCollection = Application.App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Document.DrawingEntities.Circuit))

        'Get any selected circuit layout areas
        Dim circuitLayoutAreas As Document.EntityCollection = Application.App.AW.CurrentDocument.SelectedObjects.FilterByInterface(GetType(Document.ICircuitLayoutArea))

        For Each ce As Document.CircuitEntry In coll
            ' Rooms shared by several selected entries are added only once.
            If ce.Room IsNot Nothing AndAlso Not circuitLayoutAreas.Contains(ce.Room) Then
                circuitLayoutAreas.Add(ce.Room)
            End If
        Next

        'If nothing is selected, get closest circuit layout area to mouse down event of viewport
        If circuitLayoutAreas.Count = 0 Then

            'If nothing is selected, but there is only one circuit layout area, add it to the collection

            If Application.App.AW.CurrentDocument.CurrentFloorplan.CircuitLayoutAreas.Count = 1 Then
                circuitLayoutAreas.Add(Application.App.AW.CurrentDocument.CurrentFloorplan.CircuitLayoutAreas(0))
            ElseIf Application.App.AW.CurrentDrawingViewport.LastMouseDownPoint IsNot Nothing Then
                'If nothing is selected, then the user mouse downs within a circuit area, add it to the collection.

                Dim clickedArea As Document.ICircuitLayoutArea = Application.App.AW.CurrentDocument.CurrentFloorplan.CircuitAreaEntities.FindAreaAtPoint(Application.App.AW.CurrentDrawingViewport.LastMouseDownPoint)
                If clickedArea IsNot Nothing Then
                    circuitLayoutAreas.Add(clickedArea)
                End If

                'If we still haven't found a circuit area, get the circuit layout area at the mouse down point of the viewport

                If circuitLayoutAreas.Count = 0 Then

                    clickedArea = Application.App.AW.CurrentDocument.CurrentFloorplan.CircuitLayoutAreas.FindAreaAtPoint(Application.App.AW.CurrentDrawingViewport.LastMouseDownPoint)

                    If clickedArea IsNot Nothing Then
                        circuitLayoutAreas.Add(clickedArea)
                    End If

                End If

            End If

        End If

        Return circuitLayoutAreas

    End Function

    ''' <summary>
    ''' Gathers the circuits behind selected vectors, circuits and circuit labels, each added
    ''' once. Labels attached to anything other than a circuit are ignored.
    ''' </summary>
    Friend Shared Function QuerySelectedCircuits() As Document.CircuitsCollection

        'Get any selected vectors
        Dim circuitCollection As New Document.CircuitsCollection
        Dim selectedVectors As Document.EntityCollection = Application.App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Document.CircuitVector))

        For Each cv As Document.CircuitVector In selectedVectors
            If Not circuitCollection.Contains(cv.Circuit) Then circuitCollection.Add(cv.Circuit)
        Next

        'Get any selected circuits

        Dim selectedCircuits As Document.EntityCollection = Application.App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Document.DrawingEntities.Circuit))

        For Each c As Document.DrawingEntities.Circuit In selectedCircuits
            If Not circuitCollection.Contains(c) Then circuitCollection.Add(c)
        Next

        'Get any selected circuit Labels.
        Dim selectedLabels As Document.EntityCollection = Application.App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Document.DrawingEntities.EntityLabel))
        For Each el As Document.DrawingEntities.EntityLabel In selectedLabels
            If TypeOf (el.Entity) Is Document.DrawingEntities.Circuit AndAlso Not circuitCollection.Contains(CType(el.Entity, Document.DrawingEntities.Circuit)) Then
                circuitCollection.Add(CType(el.Entity, Document.DrawingEntities.Circuit))
            End If
        Next

        Return circuitCollection

    End Function

    Friend Shared Sub CreateManifoldsForDisconnectedCircuits(circuitsCollection As Document.CircuitsCollection)

        'Try and find manifolds for disconnected circuits
        Dim manifoldPoints As New Geometry.VectorCollection

        For Each circuit As Document.DrawingEntities.Circuit In circuitsCollection

            circuit.Regen()

            Dim vectors As VectorCollection = circuit.Polyline.SequentialVectorization

            For Each circuit2 As Document.DrawingEntities.Circuit In circuitsCollection
                If circuit2 IsNot circuit Then
                    Dim vectors2 As VectorCollection = circuit2.Polyline.SequentialVectorization
                    For Each v As Vector In vectors
                        For Each v2 As Vector In vectors2
                            If v.Equals_Renamed(v2) Then manifoldPoints.Add(v2)
                        Next
                    Next
                End If
            Next

        Next

        If manifoldPoints.Count > 0 Then

        End If

    End Sub

    Public Shared Sub ClearCircuitsManifolds()
        For Each circuit2 As Document.DrawingEntities.Circuit In App.AW.CurrentDocument.RadiantHeatingSystem.CircuitsAll
            If circuit2.Manifold IsNot Nothing AndAlso Not circuit2.IsVirtualManifold AndAlso circuit2.Polyline.Points.Count > 0 Then
                ' Cleared unless both start and end points match the manifold point, so a
                ' circuit that touches its manifold at only one end also loses the link.
                If (Not circuit2.Polyline.StartPoint.IsEqualTo(circuit2.Manifold.Point, -1) Or Not circuit2.Polyline.EndPoint.IsEqualTo(circuit2.Manifold.Point, -1)) Then
                    circuit2.OpenForWrite()
                    circuit2.ClearManifold()
                End If
            End If
        Next
    End Sub

    Friend Shared Sub DeleteUnconnectedCircuitsUnderLengthThreshold(circuitsCollection As Document.CircuitsCollection)

        For Each circuit As Document.DrawingEntities.Circuit In circuitsCollection

            ' Only circuits with no manifold connection and under one foot long are deleted.
            ' Connected circuits are kept whatever their length.
            If Not circuit.IsManifoldConnected AndAlso circuit.Length < (1 * Units.UnitLength.Feet) Then
                circuit.Delete()
            End If

        Next

    End Sub

    Friend Shared Sub CreateCircuitsFromDisconnectedCircuitsInCircuitsCollection(circuitsCollection As Document.CircuitsCollection)

        'Try and find manifolds for disconnected circuits
        'e.g. we manually create a circuit that snaps to another circuit, and we can apply manifolds.
        'Create new empty entity collection.

        Dim disconnectedCircuits As New Document.CircuitsCollection

        'Clear all circuits manifolds
        ClearCircuitsManifolds()

        'Iterate through the selected circuits and only get those that are not manifold connected
        For Each circuit As Document.DrawingEntities.Circuit In circuitsCollection
            'The circuit is not connected to a manifold, experimental
            If (Not circuit.IsManifoldConnected) Or circuit.IsVirtualManifold Then
                disconnectedCircuits.Add(circuit)
            End If
        Next

        'Delete very short disconnected circuits
        Dim shortCircuits As New List(Of Document.DrawingEntities.Circuit)
        For Each circuit As Document.DrawingEntities.Circuit In disconnectedCircuits
            ' Raw polyline length in drawing units. The check in
            ' DeleteUnconnectedCircuitsUnderLengthThreshold instead converts one foot through
            ' Units.
            If circuit.Polyline.Length < 0.1 Then
                circuit.Delete()
                shortCircuits.Add(circuit)
            End If
        Next
        For Each circuit As Document.DrawingEntities.Circuit In shortCircuits
            disconnectedCircuits.Remove(circuit)
            circuitsCollection.Remove(circuit)
        Next

        'If there are no circuits, just create an empty manifold collection
        Dim mc As Document.ManifoldCollection
        ' Manifolds come from the floorplan of the first circuit, so every circuit passed in
        ' is expected to be on that floorplan.
        If circuitsCollection.Count > 0 Then
            mc = circuitsCollection(0).Floorplan.Manifolds
            mc.CreateCircuits()
        Else
            mc = New Document.ManifoldCollection()
        End If


        'Iterate through circuits not manifold connected, and find all start/end point of the polyline, before calling FindCircuitAtEndPoint, first check if start or end point of circuit has manifold
        'If manifold does not exist at start/end point then see if circuit attached to end point, then call FindCircuitAtEndPoint to find a circuit attached to the end point

        For Each circuit As Document.DrawingEntities.Circuit In circuitsCollection

            'The circuit is not connected to a manifold, experimental

            If (Not circuit.IsManifoldConnected) And circuit.Polyline.Points.Count > 1 Then

                'Check if start or end point has a manifold already.

                If mc.ManifoldAtPoint(circuit.Polyline.StartPoint) Is Nothing Then
                    Dim circuit2 As Document.DrawingEntities.Circuit = disconnectedCircuits.FindCircuitAtEndPoint(circuit.Polyline.StartPoint, circuit)
                    ' AppendCircuits looks for the joint at the first circuit's end first, so the
                    ' circuit is turned round to put its start there (where both ends of the two
                    ' meet, as at a manifold, the joint is then the one found here).
                    If circuit2 IsNot Nothing Then
                        circuit.OpenForWrite()
                        circuit.ReverseFlow()
                        AppendCircuits(circuit, circuit2)
                    End If
                End If

                ' The end point is read again after any join at the start, which may have
                ' reversed and extended this circuit.
                If mc.ManifoldAtPoint(circuit.Polyline.EndPoint) Is Nothing Then
                    Dim circuit2 As Document.DrawingEntities.Circuit = disconnectedCircuits.FindCircuitAtEndPoint(circuit.Polyline.EndPoint, circuit)
                    If circuit2 IsNot Nothing Then AppendCircuits(circuit, circuit2)
                End If

            End If

        Next
        mc.CreateCircuits()

    End Sub

    ''' <summary>
    ''' Appends the second circuit to the first circuit and returns the first circuit
    ''' </summary>
    Friend Shared Function AppendCircuits(circuit1 As Document.DrawingEntities.Circuit, circuit2 As Document.DrawingEntities.Circuit) As Document.DrawingEntities.Circuit

        'Goal: to join the shortest circuit to the longest circuit and properties are taken from the longest circuit. Do the circuits share a common start/end point?

        App.AW.BeginTransaction("Append Circuits")

        circuit1.OpenForWrite()
        circuit2.OpenForWrite()

        ' The longer circuit supplies properties and GeneratedByID to the one that survives.
        ' circuit1 is always kept, so its own values remain only when it is at least as long.
        If (circuit2.Length > circuit1.Length) Then
            circuit2.CopyPropertiesTo(circuit1)
            circuit1.GeneratedByID = circuit2.GeneratedByID
        End If

        'Parent circuit end = child circuit start

        'Do start and end points of circuits link up?
        If Not circuit1.Polyline.EndPoint.IsEqualTo(circuit2.Polyline.StartPoint, -1) Then

            If circuit1.Polyline.EndPoint.IsEqualTo(circuit2.Polyline.EndPoint, -1) Then
                circuit2.ReverseFlow()
            ElseIf circuit1.Polyline.StartPoint.IsEqualTo(circuit2.Polyline.StartPoint, -1) Then
                circuit1.ReverseFlow()
            ElseIf circuit1.Polyline.StartPoint.IsEqualTo(circuit2.Polyline.EndPoint, -1) Then
                ' Start of circuit1 meets end of circuit2, so both are flipped. If A runs P→Q
                ' and B runs R→P, the reversed A runs Q→P and the reversed B runs P→R, so A's
                ' end now meets B's start.
                circuit2.ReverseFlow()
                circuit1.ReverseFlow()
            End If

        End If

        'Remove the first point of the second circuit, it is shared with the end of the first circuit
        circuit2.Polyline.Points.RemoveAt(0)

        ' When circuit2 had a single point, nothing is appended, but circuit2 is still deleted
        ' below.
        If circuit2.Polyline.Points.Count > 0 Then
            'Append the remaining points of the second circuit to the first circuit
            circuit1.Polyline.Points.AddPoints(circuit2.Polyline.Points)
            ' Catches any remaining repeated vertex where the two point lists meet.
            circuit1.Polyline.RemoveSequentialDuplicatePoints()
            circuit1.Regen()
        End If

        circuit2.Delete()
        circuit2.Polyline.Clear()

        ' Marks the joined circuit for validation, because its length and shape have changed.
        circuit1.ValidateFlag = True

        App.AW.CommitTransaction()

        Return circuit1

    End Function

End Class
