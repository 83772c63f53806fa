Namespace Belderio.CAD.Document

    Partial Public Class RadiantDesignDefaults

        Private m_DefaultCircuitLayoutSettings As CircuitLayoutSettings

        ''' <summary>
        ''' The layout settings new circuit areas start from (pattern, spacing, offset from walls),
        ''' where a floor plan sets none of its own.
        ''' </summary>
        Public Property DefaultCircuitLayoutSettings As CircuitLayoutSettings
            Get
                If m_DefaultCircuitLayoutSettings Is Nothing Then m_DefaultCircuitLayoutSettings = New CircuitLayoutSettings
                Return m_DefaultCircuitLayoutSettings
            End Get
            Set(value As CircuitLayoutSettings)
                m_DefaultCircuitLayoutSettings = value
            End Set
        End Property

    End Class

End Namespace
