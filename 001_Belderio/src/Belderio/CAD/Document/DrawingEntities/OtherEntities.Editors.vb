Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class JoistSettings

        ''' <summary>The distance between joists (world units are inches).</summary>
        Public Property Spacing As Measure(Of UnitLength)
            Get
                Return m_SpacingWorld * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                If value IsNot Nothing Then m_SpacingWorld = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

    End Class

    Partial Public Class JoistArea

        ''' <summary>The lines drawn for the area: its joists, in order across it.</summary>
        Public ReadOnly Property DrawVectors As VectorCollection
            Get
                Return JoistCavityVectors
            End Get
        End Property

    End Class

End Namespace
