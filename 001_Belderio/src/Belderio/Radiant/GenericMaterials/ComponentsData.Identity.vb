Namespace Belderio.Radiant.GenericMaterials

    ' The identity of a catalogue: each component added to it is marked with it (Component.Source).
    Partial Public Class ComponentsData

        Private ReadOnly m_ID As String = Guid.NewGuid().ToString()

        ''' <summary>The identity of this catalogue, given to the Source of every component added to it.</summary>
        Public ReadOnly Property ID As String
            Get
                Return m_ID
            End Get
        End Property

    End Class

End Namespace
