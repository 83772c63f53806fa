Imports Belderio.Units

Partial Public Class MaterialsListCircuitSummaryView

    ''' <summary>The circuit's number (or "Total" for the totals row).</summary>
    Public ReadOnly Property CircuitNumberText As String
        Get
            Return CircuitNumber
        End Get
    End Property

    ''' <summary>The rooms the circuit serves.</summary>
    Public ReadOnly Property ServedRoomsText As String
        Get
            Return ServedRooms
        End Get
    End Property

    ''' <summary>The circuit's length as a number in the circuit length template's unit.</summary>
    Public ReadOnly Property TotalLengthText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(TotalLength)
        End Get
    End Property

    ''' <summary>The area the circuit covers as a number in the room area template's unit.</summary>
    Public ReadOnly Property AreaCoveredText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(AreaCovered)
        End Get
    End Property

    ''' <summary>The name of the circuit's tube (the provider's text for its id, as CircuitSummaryReportItem prints it).</summary>
    Public ReadOnly Property TubingText As String
        Get
            If LoopCADAddOnBase.RadiantProvider.TubeTypes.Contains(Tubing) Then Return LoopCADAddOnBase.RadiantProvider.TubeTypes.Item(Tubing).Text
            Return Tubing
        End Get
    End Property

    ''' <summary>"Yes" or "No" for whether the circuit has an actuator; empty when its circuits differ.</summary>
    Public ReadOnly Property HasActuatorText As String
        Get
            If Not HasActuator.HasValue Then Return String.Empty
            Return If(HasActuator.Value, "Yes", "No")
        End Get
    End Property

    ''' <summary>The circuit's flow as a number in the circuit flow template's unit.</summary>
    Public ReadOnly Property FlowrateText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(Flowrate)
        End Get
    End Property

    ''' <summary>The circuit's head loss as a number in the pressure template's unit.</summary>
    Public ReadOnly Property HeadLossText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(HeadLoss)
        End Get
    End Property

    ''' <summary>The circuit's heating design temperature drop as text.</summary>
    Public ReadOnly Property HeatingTempDropText As String
        Get
            Return HeatingDesignTempDropText
        End Get
    End Property

    ''' <summary>The circuit's heating load as a number in the heat loss template's unit.</summary>
    Public ReadOnly Property HeatingTotalLoadText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(HeatingTotalLoad)
        End Get
    End Property

End Class
