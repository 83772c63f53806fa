Namespace Belderio.CAD.Document

    ' Putting a quick design room in a zone by the zone's number, as the room grids do.
    Partial Public Class QuickDesignArea

        ' The document's zone of the number, made and added when there is none; Nothing for 0 (or less)
        ' or without a document.
        Private Function QuickZoneOfNumber(ByVal number As Integer) As Zone
            If number <= 0 OrElse Document Is Nothing Then Return Nothing
            Dim z = Document.Zones.FirstOrDefault(Function(x) x.Number = number)
            If z Is Nothing Then
                z = New Zone("Zone " & number) With {.Number = number}
                Document.Zones.Add(z)
            End If
            Return z
        End Function

    End Class

End Namespace
