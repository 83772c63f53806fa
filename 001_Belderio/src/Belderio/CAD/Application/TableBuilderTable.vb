Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Application

    Partial Public MustInherit Class TableBuilderBase

        ''' <summary>The table of drawing with the columns of configData (the default ones without).</summary>
        Public MustOverride Function GenerateTable(ByVal drawing As CADDrawing, ByVal configData As TableConfigData) As Table

    End Class

End Namespace
