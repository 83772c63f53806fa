Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ''' <summary>A list of ducts (the ducts of a duct system, or those already taken into its model).</summary>
    Public Class DuctCollection
        Inherits PathEntityCollection(Of AirDuct)
    End Class

End Namespace
