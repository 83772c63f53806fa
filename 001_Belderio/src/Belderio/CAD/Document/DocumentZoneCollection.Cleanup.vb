Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    Partial Public Class DocumentZoneCollection

        ''' <summary>
        ''' Puts the zones in order: each zone belongs to the document, rooms, circuits and quick
        ''' design areas whose zone is not one of the list lose it, zones without a colour get one and
        ''' the list is sorted by number.
        ''' </summary>
        Public Sub ValidateZones()
            For Each z As Zone In Me
                z.Document = Document
            Next
            If Document IsNot Nothing Then
                For Each r In Document.AllRooms
                    If r.Zone IsNot Nothing AndAlso Not Contains(r.Zone) Then r.Zone = Nothing
                Next
                For Each c In Document.CircuitsAll
                    If c.Zone IsNot Nothing AndAlso Not Contains(c.Zone) Then c.Zone = Nothing
                Next
                For Each fp In Document.Floorplans
                    For Each a As QuickDesignArea In fp.QuickDesignAreas
                        If a.Zone IsNot Nothing AndAlso Not Contains(a.Zone) Then a.Zone = Nothing
                    Next
                Next
            End If
            SetZoneColors()
        End Sub

        ''' <summary>
        ''' In a spreadsheet document, removes the zones that no room, circuit or quick design area
        ''' is in (zones the spreadsheet offered but nothing took). Other documents keep their zones.
        ''' </summary>
        Public Sub ClearEmptySSModeZones()
            If Document Is Nothing OrElse Document.DocumentType <> DocumentType.Spreadsheet Then Exit Sub
            Dim used As New HashSet(Of Zone)
            For Each r In Document.AllRooms
                If r.Zone IsNot Nothing Then used.Add(r.Zone)
            Next
            For Each c In Document.CircuitsAll
                If c.Zone IsNot Nothing Then used.Add(c.Zone)
            Next
            For Each fp In Document.Floorplans
                For Each a As QuickDesignArea In fp.QuickDesignAreas
                    If a.Zone IsNot Nothing Then used.Add(a.Zone)
                Next
            Next
            For i = Count - 1 To 0 Step -1
                If Not used.Contains(Me(i)) Then RemoveAt(i)
            Next
        End Sub

    End Class

End Namespace
