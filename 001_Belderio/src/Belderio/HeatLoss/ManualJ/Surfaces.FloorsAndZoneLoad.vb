Namespace Belderio.HeatLoss.ManualJ

    Partial Public Class JFloorCollection

        ''' <summary>A floor collection holding the floors of a list (such as one floor a construction), in order.</summary>
        Public Shared Widening Operator CType(ByVal list As JSurfaceList(Of JFloor)) As JFloorCollection
            If list Is Nothing Then Return Nothing
            Dim result As New JFloorCollection
            For Each f In list
                result.Add(f)
            Next
            Return result
        End Operator

    End Class

    Partial Public Class JZoneLoad

        ''' <summary>The rooms' floor area (ft²) per ton of the season's cooling load; 0 without load.</summary>
        Public ReadOnly Property CoolingSqFtPerTon(ByVal season As Fenestration.CoolingSeason) As Double
            Get
                Dim item = If(season = Fenestration.CoolingSeason.Fall, Fall, Summer)
                Dim tons = item.TotalTons
                If tons <= 0 Then Return 0
                Return Rooms.Sum(Function(r) r.Area.ConvertTo(Units.UnitArea.Feet2)) / tons
            End Get
        End Property

    End Class

End Namespace
