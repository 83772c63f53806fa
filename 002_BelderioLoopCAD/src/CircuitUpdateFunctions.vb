Imports Belderio.CAD.Document

''' <summary>
''' The steps the Update commands take on each floorplan's circuits after the floorplan itself is
''' updated ("rebuilds circuits"): their drawn entities are made again from their paths, and their
''' paths are tidied of repeated and in-line points.
''' </summary>
Public Module CircuitUpdateFunctions

    ''' <summary>Regenerates each circuit's drawn entities (tube, leaders) from its path, as the materials list counts them.</summary>
    Public Sub UpdateCircuitMaterialEntities(circuits As CircuitsCollection)
        If circuits Is Nothing Then Exit Sub
        circuits.RegenAll()
    End Sub

    ''' <summary>
    ''' Smooths each circuit's path: points repeated one after the other and points in line with
    ''' their neighbours are taken out, as the refillet command does before rounding the corners.
    ''' A path that cannot be tidied is left as it is.
    ''' </summary>
    Public Sub SmoothBoques(circuits As CircuitsCollection)
        If circuits Is Nothing Then Exit Sub
        For Each c As DrawingEntities.Circuit In circuits
            If c.Polyline Is Nothing Then Continue For
            c.OpenForWrite()
            Try
                c.Polyline.RemoveSequentialDuplicatePoints()
                c.Polyline.RemoveCollinearPoints()
            Catch ex As Exception
                Continue For
            End Try
            c.Regen()
        Next
    End Sub

End Module
