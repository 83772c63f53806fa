Imports Belderio.Units

Namespace Belderio.Radiant.SupplyReturn

    ''' <summary>
    ''' How a fitting loses pressure with the flow through it. Each kind (Cv, K factor, equivalent
    ''' length ...) gives its own HeadLoss.
    ''' </summary>
    Public MustInherit Class FittingHeadLoss

        ''' <summary>
        ''' Pressure lost in the fitting at the flow, for the fluid at the temperature.
        ''' </summary>
        Public MustOverride Function HeadLoss(ByVal flowRate As Measure(Of UnitVolumetricFlowRate), ByVal temperature As Measure(Of UnitTemperature), ByVal fluid As Fluid) As Measure(Of UnitPressure)

    End Class

End Namespace
