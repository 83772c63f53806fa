Namespace Belderio.CAD.Document.DrawingEntities

    ' The part of a table cell's style that gives its background and typeface.
    Partial Public Class TableCellStyle

        ''' <summary>The colour behind the cell's text; Empty for none.</summary>
        Public Property BackColor As Color = Color.Empty

        ''' <summary>The typeface of the cell's text.</summary>
        Public Property FontName As String = "Arial"

    End Class

End Namespace
