Imports Belderio.Units

Namespace Belderio.CAD.Document

    Partial Public Class RoomFloorRadiantPanel

        ''' <summary>The heat output the tubing areas give per floor area of the whole room (zero without area).</summary>
        Public ReadOnly Property Heating_ActualUnitOutputTotalArea As Measure(Of UnitPowerFlux)
            Get
                Return PerRoomArea(RadiantTubingAreas.Heating_TotalActualOutput)
            End Get
        End Property

        ''' <summary>The cooling output the tubing areas give per floor area of the whole room (zero without area).</summary>
        Public ReadOnly Property Cooling_ActualUnitOutputTotalArea As Measure(Of UnitPowerFlux)
            Get
                Return PerRoomArea(RadiantTubingAreas.Cooling_TotalActualOutput)
            End Get
        End Property

        ''' <summary>output over the floor area of the panel's room (or quick design area), in W/m².</summary>
        Private Function PerRoomArea(ByVal output As Measure(Of UnitPower)) As Measure(Of UnitPowerFlux)
            Dim roomArea = OwnerArea
            If output Is Nothing OrElse roomArea Is Nothing OrElse roomArea.ConvertTo(UnitArea.Meters2) <= 0 Then Return UnitPowerFlux.Zero
            Return (output.ConvertTo(UnitPower.Watts) / roomArea.ConvertTo(UnitArea.Meters2)) * UnitPowerFlux.Watts_Per_m2
        End Function

    End Class

End Namespace
