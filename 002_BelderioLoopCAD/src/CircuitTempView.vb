' Declares CircuitTempView, a class with no members or behaviour.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Public Class CircuitTempView


End Class
