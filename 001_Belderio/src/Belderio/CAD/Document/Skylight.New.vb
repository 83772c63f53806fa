Namespace Belderio.CAD.Document

    ' A skylight made empty and filled in afterwards, as the rooms dialog adds one.
    Partial Public Class Skylight

        ''' <summary>Makes a skylight with no name, no size and no construction yet.</summary>
        Public Sub New()
        End Sub

    End Class

End Namespace
