Imports Belderio.CAD.Document.Collections

Namespace Belderio.CAD.Application

    Partial Public Class DrawingReportOptions
        ''' <summary>The layers printed, or Nothing for the document's own.</summary>
        Public Property LayerSettings As LayersCollection
    End Class

End Namespace
