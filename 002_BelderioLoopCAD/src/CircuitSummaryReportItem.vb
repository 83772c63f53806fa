' Turns one circuit, or a set of circuits summed into a totals row, into display strings for
' report fields, layering text formatting over the measures that the
' MaterialsListCircuitSummaryView base class collects. Each constructor passes its input to the
' base and then copies eight shared unit-format templates from
' LoopCADAddOnBase.MeasureInputTemplates, which the *Text properties use through ValueText. The
' heating and cooling properties check the current application document each time they are read,
' so the same item can render differently if the document's heating or cooling supplies change
' between reads. Empty values, and values that format as exactly "0", become "-" in most
' properties, and the paired heating/cooling properties combine the single-mode strings.
Imports Belderio.CAD.Document
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units

Public Class CircuitSummaryReportItem ' public members are props used to create fields for data in report
    Inherits MaterialsListCircuitSummaryView

    ''' <summary>
    ''' The templates are fetched once at construction and the item keeps those references; both
    ''' constructors assign the same eight, so a template field added here needs an assignment in
    ''' each constructor.
    ''' </summary>
    Private m_lengthTemplate As MeasureInputTemplate(Of UnitLength)
    Private m_spacingTemplate As MeasureInputTemplate(Of UnitLength)
    Private m_areaTemplate As MeasureInputTemplate(Of UnitArea)
    Private m_flowrateTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate)
    Private m_headlossTemplate As MeasureInputTemplate(Of UnitPressure)
    Private m_temperatureDropTemplate As MeasureInputTemplate(Of UnitTemperatureDiff)
    Private m_heatLoadTemplate As MeasureInputTemplate(Of UnitPower)
    Private m_unitLoadTemplate As MeasureInputTemplate(Of UnitPowerFlux)

    ''' <summary>
    ''' Builds a row for one circuit: the base constructor runs first and stores every measure, and
    ''' only then are the templates assigned.
    ''' </summary>
    Public Sub New(circuitForSummary As MLCircuit)
        MyBase.New(circuitForSummary)
        Me.m_lengthTemplate = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate
        Me.m_spacingTemplate = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate
        Me.m_areaTemplate = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
        Me.m_flowrateTemplate = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate
        Me.m_headlossTemplate = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate
        Me.m_temperatureDropTemplate = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate
        Me.m_heatLoadTemplate = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
        Me.m_unitLoadTemplate = LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate
    End Sub

    ''' <summary>
    ''' Builds the totals row for several circuits: the base leaves the circuit number, tubing and
    ''' served rooms empty and the actuator flag unset, which the text properties below render as
    ''' "Total", "-", "-" and an actuator count.
    ''' </summary>
    Public Sub New(circuits As MLCircuitCollection)
        MyBase.New(circuits)
        Me.m_lengthTemplate = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate
        Me.m_spacingTemplate = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate
        Me.m_areaTemplate = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
        Me.m_flowrateTemplate = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate
        Me.m_headlossTemplate = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate
        Me.m_temperatureDropTemplate = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate
        Me.m_heatLoadTemplate = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
        Me.m_unitLoadTemplate = LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate
    End Sub

    ''' <summary>
    ''' The templates are exposed so report fields can format base measures themselves; the
    ''' unit-load template has no matching property.
    ''' </summary>
    Public ReadOnly Property CircuitLengthTemplate As MeasureInputTemplate(Of UnitLength)
        Get
            Return Me.m_lengthTemplate
        End Get
    End Property
    Public ReadOnly Property SpacingTemplate As MeasureInputTemplate(Of UnitLength)
        Get
            Return Me.m_spacingTemplate
        End Get
    End Property

    Public ReadOnly Property AreaTemplate As MeasureInputTemplate(Of UnitArea)
        Get
            Return Me.m_areaTemplate
        End Get
    End Property
    Public ReadOnly Property FlowrateTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate)
        Get
            Return Me.m_flowrateTemplate
        End Get
    End Property
    Public ReadOnly Property HeadlossTemplate As MeasureInputTemplate(Of UnitPressure)
        Get
            Return Me.m_headlossTemplate
        End Get
    End Property

    Public ReadOnly Property TemperatureDropTemplate As MeasureInputTemplate(Of UnitTemperatureDiff)
        Get
            Return Me.m_temperatureDropTemplate
        End Get
    End Property

    Public ReadOnly Property HeatLoadTemplate As MeasureInputTemplate(Of UnitPower)
        Get
            Return Me.m_heatLoadTemplate
        End Get
    End Property

    Public ReadOnly Property CircuitNumberText As String
        Get
            ' The collection constructor stores "" as the number, so totals rows read "Total";
            ' because VB string comparison treats Nothing as equal to String.Empty, a Nothing
            ' number also gives "Total".
            If Me.CircuitNumber <> String.Empty Then
                Return Me.CircuitNumber.ToString
            End If
            Return "Total"
        End Get
    End Property

    Public ReadOnly Property ServedRoomsText As String
        Get
            ' Empty for totals rows and for circuits whose RoomsServed was empty or Nothing; both
            ' show "-".
            If String.IsNullOrEmpty(Me.m_ServerdRoomsText) Then
                Return "-"
            Else
                Return Me.m_ServerdRoomsText
            End If
        End Get
    End Property

    Public ReadOnly Property TubingText As String
        Get
            ' Three outcomes: an empty tube ID (every totals row) gives "-", an ID found in the
            ' radiant provider's TubeTypes gives that type's display text, and an unknown ID gives
            ' "N/A".
            If Not String.IsNullOrEmpty(MyBase.Tubing) Then
                If LoopCADAddOnBase.RadiantProvider.TubeTypes.Contains(MyBase.Tubing) Then
                    Return LoopCADAddOnBase.RadiantProvider.TubeTypes.Item(MyBase.Tubing).Text
                End If
                Return "N/A"
            End If
            Return "-"
        End Get
    End Property

    Public ReadOnly Property TotalLengthText As String
        Get
            ' Length, area, flow and head loss are formatted directly with no "-" fallback; for a
            ' totals row they are the collection's total length, total area, total flow and
            ' largest head loss.
            Return Me.m_lengthTemplate.ValueText(MyBase.TotalLength)
        End Get
    End Property

    Public ReadOnly Property AreaCoveredText As String
        Get
            Return Me.m_areaTemplate.ValueText(MyBase.AreaCovered)
        End Get
    End Property

    Public ReadOnly Property FlowrateText As String
        Get
            Return Me.m_flowrateTemplate.ValueText(MyBase.Flowrate)
        End Get
    End Property

    Public ReadOnly Property HeadLossText As String
        Get
            Return Me.m_headlossTemplate.ValueText(MyBase.HeadLoss)
        End Get
    End Property


    Public ReadOnly Property HeatingTempDropText As String
        Get
            ' Checks the live document rather than the per-circuit enabled flags, so this depends
            ' on whether any water temperature supply in the current document has heating on.
            ' HeatingMaxTempDrop is set only when exactly one circuit was summarised.
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled Then
                Dim rData As String = Me.m_temperatureDropTemplate.ValueText(MyBase.HeatingMaxTempDrop)
                ' Only the exact text "0" counts as zero here; any other formatting of a zero
                ' value is returned unchanged.
                If String.IsNullOrEmpty(rData) Or rData = "0" Then
                    Return "-"
                End If
                Return rData
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingTempDropText As String
        Get
            ' Cooling mirror of the heating drop, gated on any cooling supply being enabled in the
            ' current document.
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                Dim cData As String = Me.m_temperatureDropTemplate.ValueText(MyBase.CoolingMaxTempDrop)
                If String.IsNullOrEmpty(cData) Or cData = "0" Then
                    Return "-"
                End If
                Return cData
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatCoolTempDropText As String
        Get
            ' Joins the two single-mode strings with " / ", e.g. "10 / -" when cooling is off;
            ' unlike the pairs below it does not go through ReportFunctions.PadValues.
            Return Me.HeatingTempDropText & " / " & Me.CoolingTempDropText
        End Get
    End Property


    Public ReadOnly Property HeatingTotalLoadText As String
        Get

            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled Then
                ' Total loads have no empty-or-"0" check, so a zero load prints as the template
                ' formats it. For a single circuit this is the circuit's own Heating_Load, for a
                ' totals row the collection's Heating_TotalLoad.
                Return Me.m_heatLoadTemplate.ValueText(MyBase.HeatingTotalLoad)
            End If
            Return "-"
        End Get
    End Property

    Public ReadOnly Property CoolingTotalLoadText As String
        Get
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                Return Me.m_heatLoadTemplate.ValueText(MyBase.CoolingTotalLoad)
            End If
            Return "-"
        End Get
    End Property

    Public ReadOnly Property HeatingPeakCapacityText As String
        Get
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled Then
                ' Peak capacity is set only by the single-circuit constructor; totals rows leave
                ' it Nothing.
                Dim rData As String = Me.m_heatLoadTemplate.ValueText(MyBase.HeatingPeakCapacity)
                If String.IsNullOrEmpty(rData) Or rData = "0" Then
                    Return "-"
                End If
                Return rData
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingPeakCapacityText As String
        Get
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                Dim cData As String = Me.m_heatLoadTemplate.ValueText(MyBase.CoolingPeakCapacity)
                If String.IsNullOrEmpty(cData) Or cData = "0" Then
                    Return "-"
                End If
                Return cData
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatCoolPeakCapacityText As String
        Get
            ' The width argument is 6 for capacity and load pairs, 3 for actual temperature drops
            ' and 4 for unit loads; the combining itself happens in ReportFunctions.PadValues.
            Return (ReportFunctions.PadValues(Me.HeatingPeakCapacityText, Me.CoolingPeakCapacityText, 6))
        End Get
    End Property

    Public ReadOnly Property HeatCoolTotalLoadText As String
        Get
            Return (ReportFunctions.PadValues(Me.HeatingTotalLoadText, Me.CoolingTotalLoadText, 6))
        End Get
    End Property


    Public ReadOnly Property HasActuatorText As String
        Get
            ' A set flag prints "Yes" or "No"; an unset one falls through to the actuator count.
            ' The collection constructor always leaves it unset, so a collection with three
            ' actuators prints "3". A single circuit whose own flag is Nothing prints "1".
            If MyBase.HasActuator.HasValue Then
                If MyBase.HasActuator Then
                    Return "Yes"
                Else
                    Return "No"
                End If
            End If
            Return m_NumActuators.ToString
        End Get
    End Property

    Public ReadOnly Property HeatingActualTempDropText_ForCoolingReport As String
        Get
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled Then
                Dim rData As String
                ' When heating is the circuit's primary mode and flow is proportional
                ' (Proportional_Flow or Preset_Proportional), the design drop is reported instead
                ' of the actual drop; in every other case the actual drop is used.
                If m_RadiantDesignMode = RadiantDesignMode.Heating And
                       (m_DeltaTMode = CircuitDeltaTMode.Proportional_Flow Or m_DeltaTMode = CircuitDeltaTMode.Preset_Proportional) Then
                    rData = Me.m_temperatureDropTemplate.ValueText(m_heatingDesignTempDrop)
                Else
                    rData = Me.m_temperatureDropTemplate.ValueText(MyBase.HeatingActualTempDrop)
                End If
                If String.IsNullOrEmpty(rData) Or rData = "0" Then
                    Return "-"
                End If
                Return rData
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingActualTempDropText As String
        Get
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                Dim rData As String
                ' Same rule for cooling: the design drop replaces the actual drop only when
                ' cooling is primary and flow is proportional.
                If m_RadiantDesignMode = RadiantDesignMode.Cooling And (m_DeltaTMode = CircuitDeltaTMode.Proportional_Flow Or m_DeltaTMode = CircuitDeltaTMode.Preset_Proportional) Then
                    rData = Me.m_temperatureDropTemplate.ValueText(m_coolingDesignTempDrop)
                Else
                    rData = Me.m_temperatureDropTemplate.ValueText(MyBase.CoolingActualTempDrop)
                End If
                If String.IsNullOrEmpty(rData) Or rData = "0" Then
                    Return "-"
                End If
                Return rData
            End If
            Return "-"
        End Get
    End Property

    Public ReadOnly Property HeatCoolActualTempDropText As String
        Get
            Return (ReportFunctions.PadValues(Me.HeatingActualTempDropText_ForCoolingReport, Me.CoolingActualTempDropText, 3))
        End Get
    End Property

    Public ReadOnly Property HeatingUnitText As String
        Get
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled Then
                ' Unit loads are per-area values set only for single circuits; this one template
                ' formats both the unit loads and the per-area peak capacities below.
                Dim rData As String = Me.m_unitLoadTemplate.ValueText(MyBase.HeatingUnit)
                If String.IsNullOrEmpty(rData) Or rData = "0" Then
                    Return "-"
                End If
                Return rData
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingUnitText As String
        Get
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                Dim cData As String = Me.m_unitLoadTemplate.ValueText(MyBase.CoolingUnit)
                If String.IsNullOrEmpty(cData) Or cData = "0" Then
                    Return "-"
                End If
                Return cData
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatingPeakCapacityUnitText As String
        Get
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled Then
                Dim rData As String = Me.m_unitLoadTemplate.ValueText(MyBase.HeatingPeakCapacityUnit)
                If String.IsNullOrEmpty(rData) Or rData = "0" Then
                    Return "-"
                End If
                Return rData
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingPeakCapacityUnitText As String
        Get
            If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                Dim cData As String = Me.m_unitLoadTemplate.ValueText(MyBase.CoolingPeakCapacityUnit)
                If String.IsNullOrEmpty(cData) Or cData = "0" Then
                    Return "-"
                End If
                Return cData
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatCoolUnitText As String
        Get
            Return (ReportFunctions.PadValues(Me.HeatingUnitText, Me.CoolingUnitText, 4))
        End Get
    End Property

    Public ReadOnly Property HeatCoolPeakCapacityUnitText As String
        Get
            Return (ReportFunctions.PadValues(Me.HeatingPeakCapacityUnitText, Me.CoolingPeakCapacityUnitText, 4))
        End Get
    End Property
End Class
