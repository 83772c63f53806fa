''' <summary>The column headers the radiant and snow melt spreadsheets share.</summary>
Public NotInheritable Class SpreadSheetFieldConstants

    Private Sub New()
    End Sub

    ''' <summary>The header of the head loss column.</summary>
    Public Const GridHeadLoss As String = "Head Loss"

End Class
