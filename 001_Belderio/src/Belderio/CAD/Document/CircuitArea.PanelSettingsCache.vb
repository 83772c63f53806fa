Namespace Belderio.CAD.Document

    ''' <summary>The panel settings a circuit area found at its position, kept until it moves.</summary>
    Partial Public Class CircuitArea

        ''' <summary>The radiant panel found for the area's position; Nothing until it is looked for again.</summary>
        <NonSerialized()> Private m_CachedPanelSettings As Radiant.RadiantPanel

        ''' <summary>Forgets the panel settings found for the area's position, so the next layout looks them up where the area is now.</summary>
        Public Sub ResetCachedPanelSettings()
            m_CachedPanelSettings = Nothing
        End Sub

    End Class

End Namespace
