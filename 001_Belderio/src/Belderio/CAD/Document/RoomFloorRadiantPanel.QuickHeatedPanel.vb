Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The quick design half of a floor radiant panel: the panel is a quick heated panel, with its
    ' circuits, manifold ID and zone (QuickHeatedPanel).
    Partial Public Class RoomFloorRadiantPanel
        Inherits QuickHeatedPanel

        ''' <summary>The quick design area the panel is the floor of.</summary>
        Protected Overrides ReadOnly Property PanelOwner As QuickDesignAreaBase
            Get
                Return TryCast(m_Owner, QuickDesignAreaBase)
            End Get
        End Property

        ''' <summary>The heat the water delivers: the output upward plus the back losses.</summary>
        Public Overrides ReadOnly Property TotalRadiantLoad As Measure(Of UnitPower)
            Get
                Return Heating_ActualOutput + Heating_TotalBackloss
            End Get
        End Property

    End Class

End Namespace
