Namespace Belderio.Radiant

    ''' <summary>
    ''' How a circuit's water temperature drop and flow are set: from a design drop, a fixed flow,
    ''' the mains flow, by hand or by valve settings.
    ''' </summary>
    Public Enum CircuitDeltaTMode
        DefaultDeltaT = 0
        DeltaT = 1
        DeltaTAndFlow = 2
        DesignDeltaT = 3
        FixedCircuitFlowrate = 4
        FixedDeltaT = 5
        FixedDeltaT_Flowrate_Design = 6
        FixedLongDeltaT = 7
        FixedLongDeltaT_Design = 8
        FixedMainsFlow = 9
        FlowRate = 10
        Forced = 11
        ManifoldSupplySpread = 12
        ManualDeltaT = 13
        ManualFlow = 14
        ManualOutputValveSetting = 15
        ManualSupplyValveSetting = 16
        Manual_Flow = 17
        MinimumFlowRate = 18
        PipeSpacing = 19
        Preset_Proportional = 20
        Proportional_Flow = 21
        SupplyAndOutput = 22
        UseDesignDeltaT = 23
        UseFixedDeltaT = 24
        UseVariableDeltaT = 25
        UserSpecified = 26
        VariableDeltaT = 27
        VariedMainsFlow = 28
    End Enum

End Namespace
