Imports Belderio.HeatLoss

Namespace Belderio.CAD.Document

    ' What the floorplan heat loss summary report lists.
    Partial Public Class FloorplanDrawing

        ''' <summary>The heat loss summary of each heated room of the floorplan, in the floorplan's room order.</summary>
        Public Function GetHeatedRoomsOnlyHeatlossSummaryList() As HeatlossSummaryCollection
            Dim result As New HeatlossSummaryCollection
            For Each r In Rooms.HeatedRooms
                result.Add(r.GetHeatlossSummary())
            Next
            Return result
        End Function

    End Class

End Namespace
