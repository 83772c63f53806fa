Imports Belderio.CAD.Geometry
Imports Belderio.Radiant
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' What the radiant calculations work out for a manifold and keep on it (flows, loads, required
    ' temperatures, head losses) until ResetCachedData, its settings, and the supply and return
    ' pipes drawn to it.
    Partial Public Class Manifold

#Region "Calculated fields"
        Private m_FlowRateCalc As Measure(Of UnitVolumetricFlowRate)
        Private m_MaxCircuitHeadlossCalc As Measure(Of UnitPressure)
        Private m_Heating_MaxDeltaTCalc As Measure(Of UnitTemperatureDiff)
        Private m_Cooling_MaxDeltaTCalc As Measure(Of UnitTemperatureDiff)
        Private m_IsMultiZoneCalc As Boolean?
        Private m_TotalNumberOfActuatorsCalc As Integer?
        Private m_Heating_TotalLoad As Measure(Of UnitPower)
        Private m_Cooling_TotalLoad As Measure(Of UnitPower)
        Private m_Heating_SupplyTempRequired As Measure(Of UnitTemperature)
        Private m_Cooling_SupplyTempRequired As Measure(Of UnitTemperature)
        Private m_BodyHeadloss As Measure(Of UnitPressure)
        Private m_AverageTemperature As Measure(Of UnitTemperature)
        Private m_OwnFluid As Fluid
#End Region

#Region "Setting fields"
        Private m_DeltaTMode As CircuitDeltaTMode = CircuitDeltaTMode.DefaultDeltaT
        Private m_NumberOfManifoldComponents As Integer = 1
        Private m_ManifoldAutoSelectionSettings As Object
#End Region

#Region "Settings"
        ''' <summary>The manifold's own model and fittings, or Nothing when it follows the project's default.</summary>
        Public Property Settings As ManifoldSettings
            Get
                Return m_ManifoldSettings
            End Get
            Set(value As ManifoldSettings)
                m_ManifoldSettings = value
            End Set
        End Property

        ''' <summary>The project's default model for a manifold of this kind (snow melt or not), or Nothing with no project.</summary>
        Protected ReadOnly Property DefaultManifoldSettings As ManifoldSettings
            Get
                If Document Is Nothing Then Return Nothing
                If m_IsSnowMelt OrElse Document.RadiantDesignDefaults.IsSnowMeltProject Then Return Document.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings
                Return Document.RadiantDesignDefaults.DefaultManifoldSettings
            End Get
        End Property

        ''' <summary>The settings the model was chosen automatically with, or Nothing when chosen by hand.</summary>
        Public Property ManifoldAutoSelectionSettings As Object
            Get
                Return m_ManifoldAutoSelectionSettings
            End Get
            Set(value As Object)
                m_ManifoldAutoSelectionSettings = value
            End Set
        End Property

        ''' <summary>True when the manifold's model controls its own water temperature.</summary>
        Public ReadOnly Property HasWaterTempControl As Boolean
            Get
                Dim s = ManifoldSettings
                Return s IsNot Nothing AndAlso s.HasWaterTempControl
            End Get
        End Property

        ''' <summary>How the temperature drops and flows of the manifold's circuits are set.</summary>
        Public Property DeltaTMode As CircuitDeltaTMode
            Get
                Return m_DeltaTMode
            End Get
            Set(value As CircuitDeltaTMode)
                m_DeltaTMode = value
            End Set
        End Property

        ''' <summary>How many manifold assemblies the manifold is made of (1 unless the design splits it).</summary>
        Public Property NumberOfManifoldComponents As Integer
            Get
                Return m_NumberOfManifoldComponents
            End Get
            Set(value As Integer)
                m_NumberOfManifoldComponents = value
            End Set
        End Property
#End Region

#Region "Calculated values"
        ''' <summary>
        ''' The heat the manifold's circuits deliver in heating: as set by the design, else the sum of
        ''' its circuits' required powers (zero before the design), as FlowRate sums their flows.
        ''' </summary>
        Public Property Heating_TotalLoad As Measure(Of UnitPower)
            Get
                If m_Heating_TotalLoad IsNot Nothing Then Return m_Heating_TotalLoad
                Dim total = UnitPower.Zero
                For Each c In Circuits
                    If c.Heating_TotalRequiredPower IsNot Nothing Then total = total + c.Heating_TotalRequiredPower
                Next
                Return total
            End Get
            Set(value As Measure(Of UnitPower))
                m_Heating_TotalLoad = value
            End Set
        End Property

        ''' <summary>The heat the manifold's circuits take up in cooling: as set by the design, else the sum of its circuits' required powers.</summary>
        Public Property Cooling_TotalLoad As Measure(Of UnitPower)
            Get
                If m_Cooling_TotalLoad IsNot Nothing Then Return m_Cooling_TotalLoad
                Dim total = UnitPower.Zero
                For Each c In Circuits
                    If c.Cooling_TotalRequiredPower IsNot Nothing Then total = total + c.Cooling_TotalRequiredPower
                Next
                Return total
            End Get
            Set(value As Measure(Of UnitPower))
                m_Cooling_TotalLoad = value
            End Set
        End Property

        ''' <summary>The heating supply temperature the manifold's circuits need, as worked out.</summary>
        Public Property Heating_SupplyTempRequired As Measure(Of UnitTemperature)
            Get
                Return m_Heating_SupplyTempRequired
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_Heating_SupplyTempRequired = value
            End Set
        End Property

        ''' <summary>The cooling supply temperature the manifold's circuits need, as worked out.</summary>
        Public Property Cooling_SupplyTempRequired As Measure(Of UnitTemperature)
            Get
                Return m_Cooling_SupplyTempRequired
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_Cooling_SupplyTempRequired = value
            End Set
        End Property

        ''' <summary>The head loss through the manifold's body, as worked out from its model and flows.</summary>
        Public Property BodyHeadloss As Measure(Of UnitPressure)
            Get
                Return m_BodyHeadloss
            End Get
            Set(value As Measure(Of UnitPressure))
                m_BodyHeadloss = value
            End Set
        End Property

        ''' <summary>The mean water temperature in the manifold, as worked out by a quick design (Nothing otherwise).</summary>
        Public Property AverageTemperature As Measure(Of UnitTemperature)
            Get
                Return m_AverageTemperature
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AverageTemperature = value
            End Set
        End Property

        ''' <summary>The flow through the manifold (the same as FlowRate).</summary>
        Public Property Flow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return FlowRate
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                FlowRate = value
            End Set
        End Property

        ''' <summary>The flow of the circuit with the largest head loss (zero with no circuits).</summary>
        Public ReadOnly Property FlowOfMaxHeadlossCircuit As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim worst As Circuit = Nothing
                For Each c As Circuit In Circuits
                    If c.Headloss Is Nothing Then Continue For
                    If worst Is Nothing OrElse c.Headloss > worst.Headloss Then worst = c
                Next
                If worst Is Nothing OrElse worst.FlowRate Is Nothing Then Return UnitVolumetricFlowRate.Zero
                Return worst.FlowRate
            End Get
        End Property

        ''' <summary>
        ''' The head loss the manifold's pump must overcome: the largest circuit head loss, plus the
        ''' body head loss and the head loss of the supply and return piping.
        ''' </summary>
        Public ReadOnly Property MaxHeadloss As Measure(Of UnitPressure)
            Get
                Dim total As Measure(Of UnitPressure) = UnitPressure.Zero
                If MaxCircuitHeadloss IsNot Nothing Then total = total + MaxCircuitHeadloss
                If m_BodyHeadloss IsNot Nothing Then total = total + m_BodyHeadloss
                If m_SupplyReturnInfo IsNot Nothing Then total = total + m_SupplyReturnInfo.TotalHeadloss
                Return total
            End Get
        End Property

        ''' <summary>
        ''' The water temperature head losses are worked out at: the quick design's mean temperature
        ''' when there is one, else the mean of the supply (or, without one, the required supply)
        ''' temperature and the leaving temperature, the supply less half the temperature drop in
        ''' heating and plus half the rise in cooling. The drop is the largest the design worked
        ''' out for the circuits, or the design drop before the design runs.
        ''' </summary>
        Public ReadOnly Property HeadLossCalculationTemp As Measure(Of UnitTemperature)
            Get
                If m_AverageTemperature IsNot Nothing Then Return m_AverageTemperature
                If PrimaryDesignMode = RadiantDesignMode.Cooling AndAlso IsRadiantCooling Then
                    Dim supply = If(Cooling_SupplyTemperature, m_Cooling_SupplyTempRequired)
                    If supply Is Nothing Then Return Nothing
                    Dim rise = m_Cooling_MaxDeltaTCalc
                    If rise Is Nothing OrElse rise.RawValue <= 0 Then rise = Cooling_DesignDeltaT
                    Return supply + rise / 2
                End If
                Dim hot = If(Heating_SupplyTemperature, m_Heating_SupplyTempRequired)
                If hot Is Nothing Then Return Nothing
                Dim drop = m_Heating_MaxDeltaTCalc
                If drop Is Nothing OrElse drop.RawValue <= 0 Then drop = Heating_DesignDeltaT
                Return hot - drop / 2
            End Get
        End Property

        ''' <summary>
        ''' The mean heating water temperature estimated before the circuits are worked out: the
        ''' supply (or, without one, the required supply) temperature less half the design drop.
        ''' Nothing when neither temperature is known.
        ''' </summary>
        Public ReadOnly Property Heating_EstimatedAverageTemperature As Measure(Of UnitTemperature)
            Get
                Dim hot = If(Heating_SupplyTemperature, m_Heating_SupplyTempRequired)
                If hot Is Nothing Then Return Nothing
                Return hot - Heating_DesignDeltaT / 2
            End Get
        End Property

        ''' <summary>
        ''' Forgets what the last design worked out (flows, loads, required temperatures, head
        ''' losses, zones and actuators), so the manifold's values follow its circuits until the
        ''' design runs again; its supply forgets the temperatures worked out for it too.
        ''' </summary>
        Public Sub ResetCachedData()
            m_FlowRateCalc = Nothing
            m_MaxCircuitHeadlossCalc = Nothing
            m_Heating_MaxDeltaTCalc = Nothing
            m_Cooling_MaxDeltaTCalc = Nothing
            m_IsMultiZoneCalc = Nothing
            m_TotalNumberOfActuatorsCalc = Nothing
            m_Heating_TotalLoad = Nothing
            m_Cooling_TotalLoad = Nothing
            m_Heating_SupplyTempRequired = Nothing
            m_Cooling_SupplyTempRequired = Nothing
            m_BodyHeadloss = Nothing
            m_AverageTemperature = Nothing
            If m_WaterTemperatureSupply IsNot Nothing Then m_WaterTemperatureSupply.ClearCachedTemp()
        End Sub
#End Region

#Region "Supply and return drawing"
        ''' <summary>The supply and return pipe with an end on the manifold's connector of the given side, or Nothing.</summary>
        Private Function AttachedPipe(ByVal side As ConnectorSystemSubType) As Pipe
            If ParentDrawing Is Nothing Then Return Nothing
            Dim port = Connectors.FirstOrDefault(Function(c) c.SubType = side)
            If port Is Nothing Then Return Nothing
            For Each p In ParentDrawing.Entities.OfType(Of Pipe)()
                If p.Domain <> ConnectorSystemDomain.SupplyReturn OrElse p.Path Is Nothing OrElse p.Path.ControlPoints.Count < 2 Then Continue For
                If port.ContainsPoint(p.Path.StartPoint) OrElse port.ContainsPoint(p.Path.EndPoint) Then Return p
            Next
            Return Nothing
        End Function

        ''' <summary>The supply pipe drawn to the manifold's supply connector, or Nothing.</summary>
        Public Function AttachedSupplyPipe() As Pipe
            Return AttachedPipe(ConnectorSystemSubType.DuctSupply)
        End Function

        ''' <summary>True when a supply and return pipe is drawn to either of the manifold's connectors.</summary>
        Public Function IsSupplyReturnDrawingAttached() As Boolean
            Return AttachedPipe(ConnectorSystemSubType.DuctSupply) IsNot Nothing OrElse AttachedPipe(ConnectorSystemSubType.DuctReturn) IsNot Nothing
        End Function

        ''' <summary>
        ''' The length of the supply run drawn to the manifold: the attached supply pipe and every
        ''' supply and return pipe upstream of it back to the source. Pipes run in the flow's
        ''' direction (start upstream), so the pipes upstream of a pipe are those ending at its
        ''' start; the attached pipe may be drawn either way. Zero with no attached pipe.
        ''' </summary>
        Public ReadOnly Property TotalLengthOfConnectedSR_Pipes As Measure(Of UnitLength)
            Get
                Dim first = AttachedSupplyPipe()
                If first Is Nothing Then Return UnitLength.Zero
                Dim port = Connectors.First(Function(c) c.SubType = ConnectorSystemSubType.DuctSupply)
                Dim pipes = ParentDrawing.Entities.OfType(Of Pipe)().Where(Function(p) p.Domain = ConnectorSystemDomain.SupplyReturn AndAlso p.Path IsNot Nothing AndAlso p.Path.ControlPoints.Count >= 2).ToList()
                Dim visited As New HashSet(Of Pipe) From {first}
                Dim total As Measure(Of UnitLength) = first.Length
                Dim open As New Queue(Of PointG)
                open.Enqueue(If(port.ContainsPoint(first.Path.EndPoint), first.Path.StartPoint, first.Path.EndPoint))
                While open.Count > 0
                    Dim node = open.Dequeue()
                    For Each p In pipes
                        If visited.Contains(p) OrElse p.Path.EndPoint.DistancePointToPoint(node) > Connector.Tolerance Then Continue For
                        visited.Add(p)
                        total = total + p.Length
                        open.Enqueue(p.Path.StartPoint)
                    Next
                End While
                Return total
            End Get
        End Property
#End Region

    End Class

End Namespace
