Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry

Partial Public Class EditorFunctions

#Region "Rooms"
    ''' <summary>
    ''' The selected circuit layout areas (see <see cref="GetSelectedAreas"/>: selected rooms and
    ''' areas and the rooms of selected circuit entries, else the one area or the one clicked) in
    ''' the order circuits are laid out in them: by the middle of each area, top row first
    ''' (largest Y), left to right within a row. Areas whose middles lie within a foot of each
    ''' other in Y count as one row.
    ''' </summary>
    Friend Shared Function OrderRoomAreas() As Document.EntityCollection
        Dim result As New Document.EntityCollection
        If App.AW.CurrentDocument Is Nothing OrElse App.AW.CurrentDocument.CurrentFloorplan Is Nothing Then Return result
        Dim areas As New List(Of Document.DrawingEntities.CADEntity)(GetSelectedAreas())
        Dim middle = Function(a As Document.DrawingEntities.CADEntity) As PointG
                         Dim polygon = DirectCast(a, Document.ICircuitLayoutArea).Polygon
                         If polygon Is Nothing OrElse polygon.Points.Count = 0 Then Return New PointG(0, 0)
                         Return polygon.Centroid
                     End Function
        Const rowHeight As Double = 12.0
        areas.Sort(Function(a, b)
                       Dim pa = middle(a), pb = middle(b)
                       If Math.Abs(pa.Y - pb.Y) > rowHeight Then Return pb.Y.CompareTo(pa.Y)
                       Return pa.X.CompareTo(pb.X)
                   End Function)
        For Each a In areas
            result.Add(a)
        Next
        Return result
    End Function
#End Region

#Region "Circuits"
    ''' <summary>
    ''' Tidies circuits after an edit that may have broken them: repeated points in a row are
    ''' removed, and circuits left with fewer than two points are deleted.
    ''' </summary>
    Friend Shared Sub SpeculativeErrorRecovery(ByVal circuits As Document.CircuitsCollection)
        If circuits Is Nothing Then Exit Sub
        For Each circuit As Document.DrawingEntities.Circuit In circuits.ToList()
            If circuit.Polyline Is Nothing Then Continue For
            circuit.OpenForWrite()
            circuit.Polyline.RemoveSequentialDuplicatePoints()
            If circuit.Polyline.Points.Count < 2 Then
                circuit.Delete()
            Else
                circuit.Regen()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Links the circuits to what is drawn on them again after their paths changed: each is
    ''' regenerated, and the circuit pieces (tubing areas) of their document are worked out anew.
    ''' </summary>
    Friend Shared Sub ResetCircuitsOnEntities(ByVal circuits As Document.CircuitsCollection)
        If circuits Is Nothing Then Exit Sub
        For Each circuit As Document.DrawingEntities.Circuit In circuits
            circuit.Regen()
        Next
        Dim doc = DocumentOf(circuits)
        If doc IsNot Nothing Then doc.RadiantHeatingSystem.InvalidateCircuitSegments()
    End Sub

    ''' <summary>
    ''' Numbers the circuits again, 1, 2, 3 ... per manifold: circuits keep their order by their
    ''' old numbers, and circuits added with the same number follow the one already there.
    ''' </summary>
    Friend Shared Sub ReOrderCircuits(ByVal circuits As Document.CircuitsCollection)
        If circuits Is Nothing OrElse circuits.Count = 0 Then Exit Sub
        Dim ordered As New Document.CircuitsCollection
        Dim indexed = circuits.Select(Function(c, i) New With {.Circuit = c, .Index = i})
        For Each item In indexed.OrderBy(Function(x) x.Circuit.Number).ThenBy(Function(x) x.Index)
            ordered.Add(item.Circuit)
        Next
        ordered.RenumberCircuits()
    End Sub

    ''' <summary>
    ''' Numbers the circuits again as <see cref="ReOrderCircuits"/> does; a circuit that cannot be
    ''' numbered leaves the numbers as they were.
    ''' </summary>
    Friend Shared Sub TrySequenceCircuits(ByVal circuits As Document.CircuitsCollection)
        Try
            ReOrderCircuits(circuits)
        Catch ex As Exception
            Debug.WriteLine("TrySequenceCircuits: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Makes each circuit connected to a manifold start at it: a circuit that ends at its
    ''' manifold's point but does not start there has its flow reversed.
    ''' </summary>
    Friend Shared Sub CreateStartPoints(ByVal circuits As Document.CircuitsCollection)
        If circuits Is Nothing Then Exit Sub
        For Each circuit As Document.DrawingEntities.Circuit In circuits
            If circuit.Manifold Is Nothing OrElse circuit.Polyline Is Nothing OrElse circuit.Polyline.Points.Count < 2 Then Continue For
            Dim m = circuit.Manifold.Point
            If m Is Nothing Then Continue For
            If Not circuit.Polyline.StartPoint.IsEqualTo(m, -1) AndAlso circuit.Polyline.EndPoint.IsEqualTo(m, -1) Then
                circuit.OpenForWrite()
                circuit.ReverseFlow()
                circuit.Regen()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gives circuits drawn without a tube the tube of their floorplan's default radiant panel,
    ''' and marks the circuit pieces of their document out of date.
    ''' </summary>
    Friend Shared Sub UpdateCircuitTubing(ByVal circuits As Document.CircuitsCollection)
        If circuits Is Nothing Then Exit Sub
        For Each circuit As Document.DrawingEntities.Circuit In circuits
            If Not String.IsNullOrEmpty(circuit.TubeTypeID) OrElse circuit.Floorplan Is Nothing Then Continue For
            Dim panel = circuit.Floorplan.DefaultRadiantPanel
            If panel Is Nothing OrElse String.IsNullOrEmpty(panel.TubeTypeID) Then Continue For
            circuit.OpenForWrite()
            circuit.TubeTypeID = panel.TubeTypeID
        Next
        Dim doc = DocumentOf(circuits)
        If doc IsNot Nothing Then doc.RadiantHeatingSystem.InvalidateCircuitSegments()
    End Sub

    ''' <summary>
    ''' Makes every circuit entry of the circuits' floorplan refer to the room its line is in now.
    ''' </summary>
    Friend Shared Sub UpdateCircuitEntries(ByVal circuits As Document.CircuitsCollection)
        Dim floorplan As Document.FloorplanDrawing = Nothing
        If circuits IsNot Nothing AndAlso circuits.Count > 0 Then floorplan = circuits(0).Floorplan
        If floorplan Is Nothing AndAlso App.AW.CurrentDocument IsNot Nothing Then floorplan = App.AW.CurrentDocument.CurrentFloorplan
        If floorplan Is Nothing Then Exit Sub
        For Each entry As Document.CircuitEntry In floorplan.Entities.EntitiesByType(GetType(Document.CircuitEntry))
            entry.UpdateRoomRef()
        Next
    End Sub

    Private Shared Function DocumentOf(ByVal circuits As Document.CircuitsCollection) As Document.CADDocument
        If circuits IsNot Nothing AndAlso circuits.Count > 0 AndAlso circuits(0).Document IsNot Nothing Then Return circuits(0).Document
        Return App.AW.CurrentDocument
    End Function
#End Region

End Class
