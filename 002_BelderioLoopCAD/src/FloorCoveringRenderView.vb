' Declares an empty public class with no members, base type or interfaces.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Document.DrawingEntities

Public Class FloorCoveringRenderView
End Class
