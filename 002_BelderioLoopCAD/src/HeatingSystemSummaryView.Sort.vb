' The part of a room's heating summary row that orders the rows of a report.
Partial Public Class HeatingSystemSummaryView

    ''' <summary>
    ''' Sort comparer for rows, by the supply water temperature the room needs, highest first (the
    ''' room that sets the system's supply temperature heads the list); rows with no temperature go
    ''' last, and equal temperatures are ordered by zone and room.
    ''' </summary>
    Friend Shared Function CompareByMaxTemp(first As HeatingSystemSummaryView, second As HeatingSystemSummaryView) As Integer
        Dim a = first.RequiredSupplyTemp
        Dim b = second.RequiredSupplyTemp
        If a Is Nothing AndAlso b Is Nothing Then Return CompareByZoneAndRoom(first, second)
        If a Is Nothing Then Return 1
        If b Is Nothing Then Return -1
        If a > b Then Return -1
        If a < b Then Return 1
        Return CompareByZoneAndRoom(first, second)
    End Function

End Class
