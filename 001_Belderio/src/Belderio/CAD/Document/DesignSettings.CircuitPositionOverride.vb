Namespace Belderio.CAD.Document

    ''' <summary>The circuit position override the maximum circuit length rule reads.</summary>
    Partial Public Class DesignSettings

        Private m_Heating_CircuitPositionOverride As Boolean

        ''' <summary>
        ''' True when every circuit is held to the tube's edge (perimeter) panel maximum length,
        ''' whatever its position in the room.
        ''' </summary>
        Public Property Heating_CircuitPositionOverride As Boolean
            Get
                Return m_Heating_CircuitPositionOverride
            End Get
            Set(value As Boolean)
                m_Heating_CircuitPositionOverride = value
            End Set
        End Property

    End Class

End Namespace
