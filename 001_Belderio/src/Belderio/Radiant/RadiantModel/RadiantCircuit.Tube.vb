Namespace Belderio.Radiant.RadiantModel

    Partial Public Class RadiantCircuit

        ''' <summary>The ID of the circuit's tube type (empty when it has none).</summary>
        Public ReadOnly Property TubeTypeID As String
            Get
                If TubeType Is Nothing Then Return String.Empty
                Return TubeType.ID
            End Get
        End Property

    End Class

End Namespace
