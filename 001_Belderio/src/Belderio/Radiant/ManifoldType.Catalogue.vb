Namespace Belderio.Radiant

    ' A manifold model's name and whether it can be chosen.
    Partial Public Class ManifoldType

        ''' <summary>True while the model can be chosen for new designs; False for a model withdrawn from the catalogue.</summary>
        Public Property IsAvailable As Boolean = True

        ''' <summary>The model's name (its settings' type name).</summary>
        Public ReadOnly Property Name As String
            Get
                Return ManifoldSettings.TypeName
            End Get
        End Property

    End Class

End Namespace
