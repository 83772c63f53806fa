Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    Partial Public Class WaterTemperatureSupply

        ''' <summary>The heat the supply takes out in cooling: the sum of its manifolds' worked-out cooling loads.</summary>
        Public ReadOnly Property Cooling_TotalPower As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each m In Manifolds
                    If m.Cooling_TotalLoad IsNot Nothing Then total = total + m.Cooling_TotalLoad
                Next
                Return total
            End Get
        End Property

    End Class

    Partial Public Class WaterTempSupplyCollection

        ''' <summary>The largest head loss of the supplies (zero when none is worked out).</summary>
        Public ReadOnly Property MaxHeadloss As Measure(Of UnitPressure)
            Get
                Dim result As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each wt As WaterTemperatureSupply In Me
                    If wt.MaxHeadloss IsNot Nothing AndAlso wt.MaxHeadloss > result Then result = wt.MaxHeadloss
                Next
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Gives every supply a copy of the project's default control scheme (the snow melt one for
        ''' snow melt supplies); a supply without a document keeps no scheme.
        ''' </summary>
        Public Sub ResetControlScheme()
            For Each wt As WaterTemperatureSupply In Me
                If wt.Document Is Nothing Then
                    wt.ControlSchemeSettings = Nothing
                ElseIf wt.IsSnowMelt Then
                    wt.ControlSchemeSettings = wt.Document.RadiantDesignDefaults.DefaultSnowMeltWaterTempControlSchemeSettings?.Clone()
                Else
                    wt.ControlSchemeSettings = wt.Document.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings?.Clone()
                End If
            Next
        End Sub

    End Class

End Namespace
