Imports System.ComponentModel

Namespace Belderio.HeatLoss
    ''' <summary>How an air handler's supply air is sized.</summary>
    Public Enum AirHandlerSizingMode
        ''' <summary>From the load and an estimated supply air temperature difference.</summary>
        <Description("Estimate from the supply air temperature difference")> EstimateSupplyAirDeltaT = 0
        ''' <summary>From the blower capacity entered.</summary>
        <Description("Specify the blower capacity")> SpecifyBlowerCapacity = 1
        ''' <summary>Same as <see cref="SpecifyBlowerCapacity"/>: the air flow is entered.</summary>
        AirFlowCFM = SpecifyBlowerCapacity
        ''' <summary>The names the callers give the estimate from a supply air ΔT.</summary>
        DeltaT = EstimateSupplyAirDeltaT
        EquipmentDeltaT = EstimateSupplyAirDeltaT
        Estimate = EstimateSupplyAirDeltaT
        Estimated = EstimateSupplyAirDeltaT
        SizeToBuilding = EstimateSupplyAirDeltaT
        UseTemperatureDifference = EstimateSupplyAirDeltaT
        SpecificDeltaT = EstimateSupplyAirDeltaT
        ManualJ = EstimateSupplyAirDeltaT
        ''' <summary>The names the callers give the entered blower capacity.</summary>
        BlowerCFM = SpecifyBlowerCapacity
        CFM = SpecifyBlowerCapacity
        FlowRate = SpecifyBlowerCapacity
        MatchBlower = SpecifyBlowerCapacity
        SizeToHardware = SpecifyBlowerCapacity
        Specified = SpecifyBlowerCapacity
        UserCapacity = SpecifyBlowerCapacity
        UserSpecifiedCapacity = SpecifyBlowerCapacity
    End Enum
End Namespace
