Namespace Belderio.CAD.Document

    ' The part of the radiant area list that is made from a list of rooms.
    Partial Public Class RadiantAreaCollection

        ''' <summary>The rooms of rooms as radiant areas, in their order (Nothing stays Nothing).</summary>
        Public Shared Widening Operator CType(ByVal rooms As Building.RoomCollection) As RadiantAreaCollection
            If rooms Is Nothing Then Return Nothing
            Dim result As New RadiantAreaCollection
            For Each r In rooms
                result.Add(r)
            Next
            Return result
        End Operator

    End Class

End Namespace
