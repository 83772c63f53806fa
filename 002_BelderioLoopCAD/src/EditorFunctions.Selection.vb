Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

' The selection of the current document, as the tool palettes act on it.
Partial Public Class EditorFunctions

    ''' <summary>A new list of the entities selected in the current document (empty without a document).</summary>
    Public Shared Function GetSelectedEntities() As EntityCollection
        Dim result As New EntityCollection
        If App.AW.CurrentDocument Is Nothing OrElse App.AW.CurrentDocument.SelectedObjects Is Nothing Then Return result
        For Each e In App.AW.CurrentDocument.SelectedObjects
            result.Add(e)
        Next
        Return result
    End Function

End Class
