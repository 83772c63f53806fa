Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012

    ' The part of a room its reports read: the forced air it needs and its internal gain.
    Partial Public Class Room

        ''' <summary>Supply air the room needs for heating (zero when it is not heated by forced air); set by the calculation.</summary>
        Public Property HeatingAirFlow As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero

        ''' <summary>Supply air the room needs for cooling (zero when it is not cooled by forced air); set by the calculation.</summary>
        Public Property CoolingAirFlow As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero

        ''' <summary>The heat its occupants give the room at peak cooling.</summary>
        Public ReadOnly Property InternalCoolingLoad As Measure(Of UnitPower)
            Get
                If HeatGain Is Nothing OrElse HeatGain.InternalLoad Is Nothing Then Return UnitPower.Zero
                Return HeatGain.InternalLoad
            End Get
        End Property

    End Class

    ' The part of a room list its reports read.
    Partial Public Class RoomCollection

        ''' <summary>The heated rooms.</summary>
        Public ReadOnly Property HeatedRooms As RoomCollection
            Get
                Dim c As New RoomCollection
                For Each r In Me
                    If r.IsHeated Then c.Add(r)
                Next
                Return c
            End Get
        End Property

        ''' <summary>The cooled rooms.</summary>
        Public ReadOnly Property CooledRooms As RoomCollection
            Get
                Dim c As New RoomCollection
                For Each r In Me
                    If r.IsCooled Then c.Add(r)
                Next
                Return c
            End Get
        End Property

        ''' <summary>The rooms' floor areas added up.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return Me.Sum(Function(r) SI.M2(r.Area)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>The rooms' volumes added up.</summary>
        Public ReadOnly Property TotalVolume As Measure(Of UnitVolume)
            Get
                Return Me.Sum(Function(r) r.Volume.ConvertTo(UnitVolume.Meters3)) * UnitVolume.Meters3
            End Get
        End Property

        ''' <summary>A new list of the rooms in name order (numbers within names in numeric order).</summary>
        Public ReadOnly Property SortedByName As RoomCollection
            Get
                Dim c As New RoomCollection
                For Each r In Me.OrderBy(Function(x) x.Name, New Library.AlphanumComparator)
                    c.Add(r)
                Next
                Return c
            End Get
        End Property

    End Class

    ' The part of the calculation that sizes each room's forced air.
    Partial Public NotInheritable Class Calculations

        ''' <summary>
        ''' Gives each room the supply air its sensible load needs, Q / (ρ·cp·ΔT) with ΔT the
        ''' building's supply air temperature difference, when air flows are worked out and the room
        ''' is heated (cooled) by forced air; zero otherwise.
        ''' </summary>
        Friend Shared Sub CalculateAirFlows(building As CSABuilding)
            For Each rm In building.Rooms
                rm.HeatingAirFlow = AirFlow(building.CalculateAirFlowEnabled AndAlso rm.IsHeated AndAlso rm.IsAirHeated, rm.HeatLoss, building.HeatingAirDeltaT)
                rm.CoolingAirFlow = AirFlow(building.CalculateAirFlowEnabled AndAlso rm.IsCooled AndAlso rm.IsAirCooled, rm.HeatGain, building.CoolingAirDeltaT)
            Next
        End Sub

        Private Shared Function AirFlow(needed As Boolean, load As CSALoad, deltaT As Measure(Of UnitTemperatureDiff)) As Measure(Of UnitVolumetricFlowRate)
            If Not needed OrElse load Is Nothing OrElse deltaT Is Nothing Then Return UnitVolumetricFlowRate.Zero
            Dim dt = SI.K(deltaT)
            If dt <= 0 Then Return UnitVolumetricFlowRate.Zero
            Return SI.W(load.TotalSensible) / (HeatTransfer.AirHeatCapacitySI * dt) * 1000.0 * UnitVolumetricFlowRate.Liters_Per_s
        End Function

    End Class

End Namespace

Namespace Belderio.HeatLoss

    ' The part of a construction's share that remembers the insulation under radiant tubing.
    Partial Public Class BuildingConstructionSummary

        ''' <summary>The insulation below the tubing of radiant floors built with the construction; Nothing for other surfaces.</summary>
        Public Property InsulationRV As Measure(Of UnitRValue)

    End Class

End Namespace
