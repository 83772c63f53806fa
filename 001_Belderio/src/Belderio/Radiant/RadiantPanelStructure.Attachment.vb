Namespace Belderio.Radiant

    ' The part of a panel structure that names how its circuits are fastened.
    Partial Public Class RadiantPanelStructure

        ''' <summary>The ID of the method the circuits' tubes are attached with; Nothing when the structure names none.</summary>
        Public ReadOnly Property CircuitAttachmentMethodID As String
            Get
                If String.IsNullOrEmpty(AttachmentMethod) Then Return Nothing
                Return AttachmentMethod
            End Get
        End Property

    End Class

End Namespace
