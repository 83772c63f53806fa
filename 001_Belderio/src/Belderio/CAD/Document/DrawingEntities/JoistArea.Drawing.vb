Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class JoistArea

        ''' <summary>The lines drawn for the area: its joists, in order across it.</summary>
        Public ReadOnly Property DrawVectors As VectorCollection
            Get
                Return JoistCavityVectors
            End Get
        End Property

    End Class

End Namespace
