' Gathers the values that a circuit summary row needs from either one circuit or a collection of
' circuits and holds them as read-only measures and strings. Both constructors set their
' identifying fields and then call BuildMLCircuitSummary, which stores length, area, flow, head
' loss and total loads, and also the maximum temperature drops and heating/cooling flags when the
' input holds exactly one circuit. The single-circuit constructor then writes that circuit's own
' values over the total loads. Design and actual drops, peak capacities, unit loads, valve
' setting, delta-T mode and primary mode are assigned only for a single circuit. The
' temperature-drop text properties choose between design and maximum drops by delta-T mode and
' primary mode.
Imports Belderio.CAD.Document
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units

Public Class MaterialsListCircuitSummaryView

    ''' <summary>
    ''' An empty string marks a totals row; CircuitSummaryReportItem renders it as "Total".
    ''' </summary>
    Private strCircuitNumber As String
    ''' <summary>
    ''' Length, area and flow start as zero measures; head loss and the other measures start as
    ''' Nothing until a constructor or BuildMLCircuitSummary assigns them.
    ''' </summary>
    Private m_length As Measure(Of UnitLength) = 0.0 * UnitLength.Meters
    Private strSpacing As String
    Private m_area As Measure(Of UnitArea) = 0.0 * UnitArea.Meters2
    Private strTubing As String = String.Empty
    Private m_flowrate As Measure(Of UnitVolumetricFlowRate) = 0.0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
    Private m_headLoss As Measure(Of UnitPressure)


    ''' <summary>
    ''' Protected so the derived report item can report the design drop instead of the actual drop
    ''' in proportional delta-T modes.
    ''' </summary>
    Protected m_heatingDesignTempDrop As Measure(Of UnitTemperatureDiff)
    Protected m_coolingDesignTempDrop As Measure(Of UnitTemperatureDiff)
    Private m_heatingActualDeltaT As Measure(Of UnitTemperatureDiff)
    Private m_coolingActualDeltaT As Measure(Of UnitTemperatureDiff)
    ''' <summary>
    ''' Set only when BuildMLCircuitSummary sees exactly one circuit; Nothing for any other count.
    ''' </summary>
    Private m_heatingMaxDeltaT As Measure(Of UnitTemperatureDiff)
    Private m_coolingMaxDeltaT As Measure(Of UnitTemperatureDiff)
    Protected m_DeltaTMode As CircuitDeltaTMode
    ''' <summary>
    ''' Nullable: the collection constructor stores Nothing, and the report then shows
    ''' m_NumActuators instead.
    ''' </summary>
    Private actHasActuator As Boolean?
    Protected m_ServerdRoomsText As String = String.Empty
    Protected m_NumActuators As Integer = 0

    Private m_HeatingTotalLoad As Measure(Of UnitPower)
    Private m_CoolingTotalLoad As Measure(Of UnitPower)
    Private m_heatingPeakCapacity As Measure(Of UnitPower)
    Private m_coolingPeakCapacity As Measure(Of UnitPower)

    ''' <summary>
    ''' Heating when the circuit is primary heating, otherwise Cooling; the collection constructor
    ''' never sets it, so it keeps the enum's default value.
    ''' </summary>
    Protected m_RadiantDesignMode As RadiantDesignMode
    ''' <summary>
    ''' Read from the first circuit's manifold water temperature only when one circuit is
    ''' summarised; they stay False for multi-circuit summaries.
    ''' </summary>
    Private m_heatingEnabled As Boolean = False
    Private m_coolingEnabled As Boolean = False

    Private m_HeatingUnitLoad As Measure(Of UnitPowerFlux)
    Private m_CoolingUnitLoad As Measure(Of UnitPowerFlux)
    Private m_heatingPeakCapacityUnit As Measure(Of UnitPowerFlux)
    Private m_coolingPeakCapacityUnit As Measure(Of UnitPowerFlux)

    Private m_ValveSetting As String = String.Empty

    Private m_Zone As String = String.Empty


    Public Sub New(ByVal circuit As MLCircuit)

        ' Make a collection out of the circuit for the purpose of confonting to the other overload which takes a collection.
        Dim circuitsCollection As New MLCircuitCollection
        ' The one-item collection lets BuildMLCircuitSummary compute length, area, flow and head
        ' loss for one circuit the same way as for many. Its Count of 1 also takes the branch that
        ' sets the maximum drops and the enabled flags.
        circuitsCollection.Add(circuit)
        ' A circuit with no zone gets an empty zone name instead of Nothing.
        If circuit.Zone IsNot Nothing Then
            m_Zone = circuit.Zone.Name
        Else
            m_Zone = String.Empty
        End If

        strCircuitNumber = circuit.FullNumber
        strSpacing = String.Empty

        strSpacing = circuit.ReportDisplaySpacings.RangeText(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)

        strTubing = circuit.TubeType.ID

        actHasActuator = circuit.HasActuator
        ' A single circuit counts as one actuator; the report shows this count only if the
        ' circuit's HasActuator flag is Nothing.
        m_NumActuators = 1
        ' Display which Room Served which circuit in Final Summary
        m_ServerdRoomsText = circuit.RoomsServed
        ' Now we need to get the values from the circuit and apply them here.
        m_ValveSetting = circuit.ValveSetting
        ' Must run before the assignments below: it stores the collection's total loads, and the
        ' circuit's own Heating_Load and Cooling_Load then replace them. Calling it after them
        ' would leave the collection totals in place.
        BuildMLCircuitSummary(circuitsCollection)

        m_heatingDesignTempDrop = circuit.Heating_DesignDeltaT
        m_coolingDesignTempDrop = circuit.Cooling_DesignDeltaT

        m_heatingActualDeltaT = circuit.Heating_ActualDeltaT
        m_coolingActualDeltaT = circuit.Cooling_ActualDeltaT

        m_HeatingTotalLoad = circuit.Heating_Load
        m_CoolingTotalLoad = circuit.Cooling_Load

        m_heatingPeakCapacity = circuit.Heating_PeakCapacity
        m_coolingPeakCapacity = circuit.Cooling_PeakCapacity

        m_HeatingUnitLoad = circuit.Heating_LoadUnit
        m_CoolingUnitLoad = circuit.Cooling_LoadUnit

        m_heatingPeakCapacityUnit = circuit.Heating_PeakCapacityUnit
        m_coolingPeakCapacityUnit = circuit.Cooling_PeakCapacityUnit

        m_DeltaTMode = circuit.DeltaTMode

        ' Any circuit that is not primary heating is treated as primary cooling.
        If circuit.IsPrimaryHeating Then
            m_RadiantDesignMode = RadiantDesignMode.Heating
        Else
            m_RadiantDesignMode = RadiantDesignMode.Cooling
        End If

        ' These are the same flags BuildMLCircuitSummary already read from circuits(0), which is
        ' this circuit.
        m_coolingEnabled = circuit.Manifold.WaterTemperature.IsCoolingEnabled
        m_heatingEnabled = circuit.Manifold.WaterTemperature.IsHeatingEnabled

    End Sub
    '0042/0056
    'Changes were made for enabling the Circuit /Final summary report to have the temo drops displayed for both heating and cooling and also enable the CPC to run for both the cycles

    Public Sub New(circuits As MLCircuitCollection)

        ' Totals row: the identity fields are blanked, and strCircuitNumber ends as "" (it is set
        ' again below), which is what marks the row as a total.
        strCircuitNumber = Nothing
        m_Zone = ""
        strSpacing = ""
        strTubing = String.Empty

        actHasActuator = Nothing
        ' The actuator count comes from the collection, because a totals row has no single flag.
        m_NumActuators = circuits.TotalNumberOfActuators
        ' Display which Room Served which circuit in Final Summary
        m_ServerdRoomsText = String.Empty
        strCircuitNumber = ""

        BuildMLCircuitSummary(circuits)
    End Sub


    Private Sub BuildMLCircuitSummary(circuits As MLCircuitCollection)
        ' Length, area and flow are totals over the collection; head loss is the largest single
        ' loss rather than a sum.
        m_length = circuits.TotalLength()
        m_area = circuits.TubingAreasAll.TotalArea

        m_flowrate = circuits.TotalFlow
        m_headLoss = circuits.MaxHeadLoss

        ' Maximum drops and enabled flags are filled only for exactly one circuit. With zero or
        ' several circuits the drops become Nothing and the enabled flags keep their earlier
        ' values, which are False for a collection.
        If circuits.Count = 1 Then
            m_heatingMaxDeltaT = circuits.Heating_MaxDeltaT
            m_coolingMaxDeltaT = circuits.Cooling_MaxDeltaT
            m_coolingEnabled = circuits(0).Manifold.WaterTemperature.IsCoolingEnabled
            m_heatingEnabled = circuits(0).Manifold.WaterTemperature.IsHeatingEnabled
        Else
            m_heatingMaxDeltaT = Nothing
            m_coolingMaxDeltaT = Nothing
        End If

        ' Collection totals; the single-circuit constructor overwrites both afterwards with the
        ' circuit's own loads.
        m_HeatingTotalLoad = circuits.Heating_TotalLoad
        m_CoolingTotalLoad = circuits.Cooling_TotalLoad
    End Sub

    Public ReadOnly Property CircuitNumber As String
        Get
            Return strCircuitNumber
        End Get
    End Property

    Public ReadOnly Property Zone As String
        Get
            Return m_Zone
        End Get
    End Property

    Public ReadOnly Property ServedRooms As String
        Get
            Return m_ServerdRoomsText
        End Get
    End Property

    Public ReadOnly Property TotalLength As Measure(Of UnitLength)
        Get
            Return m_length
        End Get
    End Property

    Public ReadOnly Property AreaCovered As Measure(Of UnitArea)
        Get
            Return m_area
        End Get
    End Property

    Public ReadOnly Property SpacingLabel As String
        Get
            Return strSpacing
        End Get
    End Property

    Public ReadOnly Property Tubing As String
        Get
            Return strTubing
        End Get
    End Property

    Public ReadOnly Property Flowrate As Measure(Of UnitVolumetricFlowRate)
        Get
            Return m_flowrate
        End Get
    End Property

    Public ReadOnly Property HeadLoss As Measure(Of UnitPressure)
        Get
            Return m_headLoss
        End Get
    End Property


    ''' <summary>
    ''' Nothing, as in every totals row, gives "-".
    ''' </summary>
    Public ReadOnly Property HeatingDesignTempDropText As String
        Get
            If m_heatingDesignTempDrop IsNot Nothing Then
                Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_heatingDesignTempDrop)
            End If
            Return "-"
        End Get
    End Property

    ''' <summary>
    ''' Returns text despite the name; a Nothing drop gives "-".
    ''' </summary>
    Public ReadOnly Property CoolingDesignTempDrop As String
        Get
            If m_coolingDesignTempDrop IsNot Nothing Then
                Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_coolingDesignTempDrop)
            End If
            Return "-"
        End Get
    End Property

    Public ReadOnly Property HeatingFullTempDropText As String
        Get
            If m_heatingDesignTempDrop IsNot Nothing Then
                ' In Manual_Flow mode the design drop is followed by the maximum drop in brackets,
                ' so a design drop formatted as 20 and a maximum formatted as 18 give "20 (18)";
                ' other modes show only the design drop.
                If m_DeltaTMode = CircuitDeltaTMode.Manual_Flow Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_heatingDesignTempDrop) & " (" & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(HeatingMaxTempDrop) & ")"
                Else
                    Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_heatingDesignTempDrop)
                End If
            End If
            Return "-"
        End Get
    End Property

    Public ReadOnly Property CoolingFullTempDropText As String
        Get
            If m_coolingDesignTempDrop IsNot Nothing Then
                If m_DeltaTMode = CircuitDeltaTMode.Manual_Flow Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_coolingDesignTempDrop) + " (" + LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(CoolingMaxTempDrop) + ")"
                Else
                    Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_coolingDesignTempDrop)
                End If
            End If
            '0041
            Return "-"

        End Get
    End Property


    '0029
    Public ReadOnly Property HeatCoolFullTempDropText As String
        Get
            Dim heatData As String = String.Empty
            Dim coolData As String = String.Empty
            ' Heating side: when heating is primary, the proportional modes show the design drop
            ' and other modes show the maximum drop, each "-" when unset. When cooling is primary,
            ' the maximum heating drop is shown only if heating is enabled on the manifold.
            If m_RadiantDesignMode = RadiantDesignMode.Heating Then
                If m_DeltaTMode = CircuitDeltaTMode.Proportional_Flow Or m_DeltaTMode = CircuitDeltaTMode.Preset_Proportional Then
                    If m_heatingDesignTempDrop IsNot Nothing Then
                        heatData = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_heatingDesignTempDrop)
                    Else
                        heatData = "-"
                    End If
                Else
                    If m_heatingMaxDeltaT IsNot Nothing Then
                        heatData = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_heatingMaxDeltaT)
                    Else
                        heatData = "-"
                    End If
                End If
            Else
                If m_heatingEnabled Then
                    heatData = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_heatingMaxDeltaT)
                Else
                    heatData = "-"
                End If
            End If
            ' The cooling side follows the same pattern and is always prefixed with " / ". For
            ' example, primary heating in Proportional_Flow with a design drop formatted as 10 and
            ' cooling disabled yields "10 / -".
            If m_coolingEnabled Then
                If m_RadiantDesignMode = RadiantDesignMode.Cooling Then
                    If m_DeltaTMode = CircuitDeltaTMode.Proportional_Flow Or m_DeltaTMode = CircuitDeltaTMode.Preset_Proportional Then
                        If m_coolingDesignTempDrop IsNot Nothing Then
                            coolData = " / " + LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_coolingDesignTempDrop)
                        Else
                            coolData = " / -"
                        End If
                    Else
                        If m_coolingMaxDeltaT IsNot Nothing Then
                            coolData = " / " + LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_coolingMaxDeltaT)
                        Else
                            coolData = " / -"
                        End If
                    End If
                Else
                    ' Cooling is enabled but not primary, so the maximum cooling drop is shown
                    ' whatever the delta-T mode.
                    coolData = " / " + LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_coolingMaxDeltaT)
                End If
            Else
                coolData = " / -"
            End If

            Return heatData + coolData
        End Get
    End Property

    ''' <summary>
    ''' Nothing unless exactly one circuit was summarised.
    ''' </summary>
    Public ReadOnly Property HeatingMaxTempDrop As Measure(Of UnitTemperatureDiff)
        Get
            Return m_heatingMaxDeltaT
        End Get
    End Property

    Public ReadOnly Property CoolingMaxTempDrop As Measure(Of UnitTemperatureDiff)
        Get
            Return m_coolingMaxDeltaT
        End Get
    End Property

    Public ReadOnly Property HeatingActualTempDrop As Measure(Of UnitTemperatureDiff)
        Get
            Return m_heatingActualDeltaT
        End Get
    End Property

    Public ReadOnly Property CoolingActualTempDrop As Measure(Of UnitTemperatureDiff)
        Get
            Return m_coolingActualDeltaT
        End Get
    End Property


    ''' <summary>
    ''' For one circuit this is that circuit's own load; for a collection it is the collection
    ''' total.
    ''' </summary>
    Public ReadOnly Property HeatingTotalLoad As Measure(Of UnitPower)
        Get
            Return m_HeatingTotalLoad
        End Get
    End Property

    Public ReadOnly Property CoolingTotalLoad As Measure(Of UnitPower)
        Get
            Return m_CoolingTotalLoad
        End Get
    End Property

    ''' <summary>
    ''' Per-area loads and peak capacities are set only by the single-circuit constructor and stay
    ''' Nothing for totals rows.
    ''' </summary>
    Public ReadOnly Property HeatingUnit As Measure(Of UnitPowerFlux)
        Get
            Return m_HeatingUnitLoad
        End Get
    End Property

    Public ReadOnly Property CoolingUnit As Measure(Of UnitPowerFlux)
        Get
            Return m_CoolingUnitLoad
        End Get
    End Property

    Public ReadOnly Property HeatingPeakCapacity As Measure(Of UnitPower)
        Get
            Return m_heatingPeakCapacity
        End Get
    End Property

    Public ReadOnly Property CoolingPeakCapacity As Measure(Of UnitPower)
        Get
            Return m_coolingPeakCapacity
        End Get
    End Property

    Public ReadOnly Property HeatingPeakCapacityUnit As Measure(Of UnitPowerFlux)
        Get
            Return m_heatingPeakCapacityUnit
        End Get
    End Property

    Public ReadOnly Property CoolingPeakCapacityUnit As Measure(Of UnitPowerFlux)
        Get
            Return m_coolingPeakCapacityUnit
        End Get
    End Property

    Public ReadOnly Property HasActuator As Boolean?
        Get
            Return actHasActuator
        End Get
    End Property

    ''' <summary>
    ''' Empty for totals rows.
    ''' </summary>
    Public ReadOnly Property ValveSetting As String
        Get
            Return m_ValveSetting
        End Get
    End Property


End Class
