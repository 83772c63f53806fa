Namespace Belderio.Units

    ''' <summary>
    ''' The dimension each unit class measures, for checking a Measure(Of UnitGeneric) that is
    ''' converted to a measure of one kind.
    ''' </summary>
    Friend NotInheritable Class KindDimensions

        Private Shared ReadOnly s_Kinds As New Dictionary(Of Type, Dimension) From {
            {GetType(UnitLength), Dimension.Length},
            {GetType(UnitArea), Dimension.Area},
            {GetType(UnitVolume), Dimension.Volume},
            {GetType(UnitTemperature), Dimension.Temperature},
            {GetType(UnitTemperatureDiff), Dimension.Temperature},
            {GetType(UnitPower), Dimension.Power},
            {GetType(UnitPowerFlux), Dimension.PowerFlux},
            {GetType(UnitRValue), Dimension.RValue},
            {GetType(UnitUValue), Dimension.UValue},
            {GetType(UnitPressure), Dimension.Pressure},
            {GetType(UnitVelocity), Dimension.Velocity},
            {GetType(UnitVolumetricFlowRate), Dimension.VolumetricFlowRate},
            {GetType(UnitFrictionRate), Dimension.FrictionRate},
            {GetType(UnitThermalConductivity), Dimension.ThermalConductivity},
            {GetType(UnitThermalResistance), Dimension.ThermalResistance},
            {GetType(UnitRate), Dimension.Rate},
            {GetType(UnitDensity), Dimension.Density},
            {GetType(UnitViscosity), Dimension.Viscosity},
            {GetType(UnitSpecificHeat), Dimension.SpecificHeat}}

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The dimension of unitType's measures, or Nothing for UnitGeneric (any dimension).
        ''' </summary>
        Public Shared Function [Of](ByVal unitType As Type) As Dimension?
            Dim result As Dimension
            If s_Kinds.TryGetValue(unitType, result) Then Return result
            Return Nothing
        End Function

    End Class

End Namespace
