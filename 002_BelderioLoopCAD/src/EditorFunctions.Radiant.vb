Imports Belderio.CAD
Imports Belderio.CAD.Application

Partial Public Class EditorFunctions

    ''' <summary>
    ''' Brings the radiant system up to date after circuits were added or deleted: the circuit
    ''' pieces and the design of the given circuits' document are marked out of date, and the
    ''' design is worked out again.
    ''' </summary>
    Public Shared Sub RecalculateRadiantSystem(ByVal circuits As Document.CircuitsCollection)
        Dim doc As Document.CADDocument = App.AW.CurrentDocument
        If circuits IsNot Nothing AndAlso circuits.Count > 0 AndAlso circuits(0).Document IsNot Nothing Then doc = circuits(0).Document
        If doc Is Nothing Then Exit Sub
        doc.RadiantHeatingSystem.InvalidateCircuitSegments()
        doc.RadiantHeatingSystem.InvalidateRadiantDesign()
        App.AW.UpdateDocumentDesign()
    End Sub

End Class
