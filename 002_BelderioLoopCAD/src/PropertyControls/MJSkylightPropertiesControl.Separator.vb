Namespace PropertyControls

    ' The line under a skylight's entry in the rooms dialog's list of skylights.
    Partial Class MJSkylightPropertiesControl

        ''' <summary>The line separating this skylight's entry from the next; hidden under the last entry.</summary>
        Public ReadOnly Property SeparatorLine As Control
            Get
                Return LineLabelX
            End Get
        End Property

    End Class

End Namespace
