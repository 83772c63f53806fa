Namespace Belderio.CAD.Document.DrawingEntities

    ' The entity a picked part belongs to.
    Partial Public Class CADEntity

        ''' <summary>The entity this one is a part of (a circuit for one of its segments), or Nothing for a whole entity.</summary>
        Public Overridable ReadOnly Property ParentEntity As CADEntity
            Get
                Return Nothing
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document

    ' A circuit segment is a part of its circuit.
    Partial Public Class CircuitVector

        ''' <summary>The circuit the segment belongs to.</summary>
        Public Overrides ReadOnly Property ParentEntity As DrawingEntities.CADEntity
            Get
                Return Circuit
            End Get
        End Property

    End Class

End Namespace
