Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ

    Partial Public Class JZoneLoad

        ''' <summary>Floor area cooled per ton of the given season's cooling load (fall, else summer); 0 with no load.</summary>
        Public ReadOnly Property CoolingSqFtPerTon(ByVal season As Fenestration.CoolingSeason) As Double
            Get
                Dim load As JZoneLoadItem = If(season = Fenestration.CoolingSeason.Fall, Fall, Summer)
                Dim tons = load.TotalTons
                If tons <= 0 Then Return 0
                Return m_Rooms.Sum(Function(r) r.Area.ConvertTo(UnitArea.Feet2)) / tons
            End Get
        End Property

    End Class

End Namespace
