Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ''' <summary>A list of air ducts.</summary>
    Public Class DuctCollection
        Inherits PathEntityCollection(Of AirDuct)
    End Class

End Namespace
