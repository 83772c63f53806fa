Imports Belderio.Radiant
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' The design values of circuits and manifolds: what the radiant calculations store on them, and
    ' what follows from the supply feeding them.
    Partial Public Class Circuit

#Region "Design fields"
        Private m_TubeTypeID As String = ""
        Private m_Fluid As Fluid
        Private m_FlowRate As Double
        Private m_Heating_Tout As Double
        Private m_Cooling_Tout As Double
        Private m_Heating_ActualDeltaT As Double
        Private m_Heating_DesignDeltaT As Double?
        Private m_Cooling_ActualDeltaT As Double
        Private m_Cooling_DesignDeltaT As Double = 5
        Private m_Headloss As Double
        Private m_HasActuator As Boolean
        Private m_ValveSetting As String = ""
        Private m_GeneratedByID As Guid
        Private m_IsVirtualManifold As Boolean
        Private m_ValidateFlag As Boolean
        Private m_DeltaTMode As CircuitDeltaTMode = CircuitDeltaTMode.DefaultDeltaT
#End Region

        ''' <summary>How the circuit's temperature drop is set.</summary>
        Public Property DeltaTMode As CircuitDeltaTMode
            Get
                Return m_DeltaTMode
            End Get
            Set(value As CircuitDeltaTMode)
                m_DeltaTMode = value
            End Set
        End Property

#Region "Path-derived"
        ''' <summary>The region the circuit covers: the polygon through its path's points.</summary>
        Public ReadOnly Property PermimeterPolygon As CAD.Geometry.Polygon
            Get
                Return New CAD.Geometry.Polygon(m_Polyline.Points.Select(Function(p) p.Clone()))
            End Get
        End Property

        ''' <summary>Where errors about the circuit are marked: the start of its path (the origin for an empty path).</summary>
        Public ReadOnly Property DefaultErrorLocation As CAD.Geometry.PointG
            Get
                If m_Polyline.Points.Count = 0 Then Return New CAD.Geometry.PointG(0, 0)
                Return m_Polyline.StartPoint
            End Get
        End Property

        ''' <summary>Tidies the path after an edit (repeated points dropped) and marks the document's circuit split out of date.</summary>
        Public Sub Regen()
            m_Polyline.RemoveSequentialDuplicatePoints()
            If Document IsNot Nothing Then Document.RadiantHeatingSystem.InvalidateCircuitSegments()
        End Sub

        ''' <summary>Gives another circuit this one's manifold, zone, colour, tube, fluid and design values (not its path or number).</summary>
        Public Sub CopyPropertiesTo(ByVal other As Circuit)
            other.m_Manifold = m_Manifold
            other.m_ManifoldID = m_ManifoldID
            other.m_IsVirtualManifold = m_IsVirtualManifold
            other.m_Zone = m_Zone
            other.m_Color = m_Color
            other.m_TubeTypeID = m_TubeTypeID
            other.m_Fluid = m_Fluid
            other.m_Heating_DesignDeltaT = m_Heating_DesignDeltaT
            other.m_Cooling_DesignDeltaT = m_Cooling_DesignDeltaT
            other.m_HasActuator = m_HasActuator
            other.m_GeneratedByID = m_GeneratedByID
        End Sub

        ''' <summary>A mark set by validation on circuits it found in error.</summary>
        Public Property ValidateFlag As Boolean
            Get
                Return m_ValidateFlag
            End Get
            Set(value As Boolean)
                m_ValidateFlag = value
            End Set
        End Property
#End Region

#Region "Design values"
        ''' <summary>The tube the circuit is made of (its ID): its own, else its floorplan's default radiant panel's.</summary>
        Public Property TubeTypeID As String
            Get
                If String.IsNullOrEmpty(m_TubeTypeID) AndAlso Floorplan IsNot Nothing AndAlso Floorplan.DefaultRadiantPanel IsNot Nothing Then Return Floorplan.DefaultRadiantPanel.TubeTypeID
                Return m_TubeTypeID
            End Get
            Set(value As String)
                m_TubeTypeID = value
            End Set
        End Property

        ''' <summary>The fluid in the circuit; the supply's when none is set.</summary>
        Public Property Fluid As Fluid
            Get
                If m_Fluid Is Nothing AndAlso m_Manifold IsNot Nothing AndAlso m_Manifold.WaterTemperatureSupply IsNot Nothing Then Return m_Manifold.WaterTemperatureSupply.Fluid
                Return m_Fluid
            End Get
            Set(value As Fluid)
                m_Fluid = value
            End Set
        End Property

        ''' <summary>The flow through the circuit.</summary>
        Public Property FlowRate As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_FlowRate * UnitVolumetricFlowRate.USGPM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_FlowRate = value.ConvertTo(UnitVolumetricFlowRate.USGPM)
            End Set
        End Property

        ''' <summary>The water temperature leaving the circuit in heating.</summary>
        Public Property Heating_Tout As Measure(Of UnitTemperature)
            Get
                Return New Measure(Of UnitTemperature)(m_Heating_Tout, UnitTemperature.Fahernheit)
            End Get
            Set(value As Measure(Of UnitTemperature))
                ' Nothing (a circuit on no manifold takes its supply temperature, Nothing) leaves it unset.
                m_Heating_ToutSet = value IsNot Nothing
                If value IsNot Nothing Then m_Heating_Tout = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The water temperature leaving the circuit in cooling; Nothing (no cooling supply) leaves it unset.</summary>
        Public Property Cooling_Tout As Measure(Of UnitTemperature)
            Get
                Return New Measure(Of UnitTemperature)(m_Cooling_Tout, UnitTemperature.Fahernheit)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_Cooling_ToutSet = value IsNot Nothing
                If value IsNot Nothing Then m_Cooling_Tout = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The supply-to-return temperature drop in heating: supply minus Heating_Tout once that is set (else the value set last).</summary>
        Public Property Heating_ActualDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                If m_Heating_ToutSet AndAlso Heating_SupplyTemperature IsNot Nothing Then Return Heating_SupplyTemperature - Heating_Tout
                Return m_Heating_ActualDeltaT * UnitTemperatureDiff.Fahernheit
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Heating_ActualDeltaT = value.ConvertTo(UnitTemperatureDiff.Fahernheit)
                If Heating_SupplyTemperature IsNot Nothing Then Heating_Tout = Heating_SupplyTemperature - value
            End Set
        End Property

        ''' <summary>
        ''' The temperature drop the circuit is designed for in heating: its own when set, else its
        ''' manifold's (which follows its floorplan's default panel, then the project's), else its
        ''' floorplan's default panel's, else the project's.
        ''' </summary>
        Public Property Heating_DesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                If m_Heating_DesignDeltaT.HasValue Then Return m_Heating_DesignDeltaT.Value * UnitTemperatureDiff.Fahernheit
                If m_Manifold IsNot Nothing Then Return m_Manifold.Heating_DesignDeltaT
                If Floorplan IsNot Nothing AndAlso Floorplan.DefaultRadiantPanel IsNot Nothing AndAlso Floorplan.DefaultRadiantPanel.Heating_DeltaT IsNot Nothing Then Return Floorplan.DefaultRadiantPanel.Heating_DeltaT
                If Document IsNot Nothing Then Return Document.RadiantDesignDefaults.Heating_DefaultDeltaT
                Return 20 * UnitTemperatureDiff.Fahernheit
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Heating_DesignDeltaT = If(value Is Nothing, New Double?(), value.ConvertTo(UnitTemperatureDiff.Fahernheit))
            End Set
        End Property

        ''' <summary>The supply-to-return temperature rise in cooling: Cooling_Tout minus supply once that is set (else the value set last).</summary>
        Public Property Cooling_ActualDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                If m_Cooling_ToutSet AndAlso Cooling_SupplyTemperature IsNot Nothing Then Return Cooling_Tout - Cooling_SupplyTemperature
                Return m_Cooling_ActualDeltaT * UnitTemperatureDiff.Fahernheit
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Cooling_ActualDeltaT = value.ConvertTo(UnitTemperatureDiff.Fahernheit)
                If Cooling_SupplyTemperature IsNot Nothing Then Cooling_Tout = Cooling_SupplyTemperature + value
            End Set
        End Property

        ''' <summary>The temperature rise the circuit is designed for in cooling.</summary>
        Public Property Cooling_DesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return m_Cooling_DesignDeltaT * UnitTemperatureDiff.Fahernheit
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Cooling_DesignDeltaT = value.ConvertTo(UnitTemperatureDiff.Fahernheit)
            End Set
        End Property

        ''' <summary>The pressure lost through the circuit's tube at its flow.</summary>
        Public Property Headloss As Measure(Of UnitPressure)
            Get
                Return m_Headloss * UnitPressure.Psi
            End Get
            Set(value As Measure(Of UnitPressure))
                m_Headloss = value.ConvertTo(UnitPressure.Psi)
            End Set
        End Property

        ''' <summary>Whether the circuit has an actuator on its manifold port.</summary>
        Public Property HasActuator As Boolean
            Get
                Return m_HasActuator
            End Get
            Set(value As Boolean)
                m_HasActuator = value
            End Set
        End Property

        ''' <summary>The balancing valve setting of the circuit's port (text as printed).</summary>
        Public Property ValveSetting As String
            Get
                Return m_ValveSetting
            End Get
            Set(value As String)
                m_ValveSetting = value
            End Set
        End Property

        ''' <summary>The ID of the circuit entry that laid the circuit out, or Guid.Empty for a drawn one.</summary>
        Public Property GeneratedByID As Guid
            Get
                Return m_GeneratedByID
            End Get
            Set(value As Guid)
                m_GeneratedByID = value
            End Set
        End Property

        ''' <summary>True when the circuit's manifold is a placeholder (a quick design's), not a drawn one.</summary>
        Public Property IsVirtualManifold As Boolean
            Get
                Return m_IsVirtualManifold
            End Get
            Set(value As Boolean)
                m_IsVirtualManifold = value
            End Set
        End Property

        ''' <summary>Disconnects the circuit from its manifold (real or placeholder).</summary>
        Public Sub ClearManifold()
            DisconnectManifold()
            m_IsVirtualManifold = False
        End Sub

        ''' <summary>The tube length with the drops from the manifold to the floor and back up.</summary>
        Public ReadOnly Property LengthWithDropAndReturn As Measure(Of UnitLength)
            Get
                If m_Manifold Is Nothing Then Return Length
                Return Length + 2 * m_Manifold.HeightAboveFloor
            End Get
        End Property

        ''' <summary>Whether the project's radiant design is for heating or for cooling.</summary>
        Public ReadOnly Property PrimaryDesignMode As RadiantDesignMode
            Get
                If Document Is Nothing Then Return RadiantDesignMode.Heating
                Return Document.RadiantDesignDefaults.PrimaryDesignMode
            End Get
        End Property

        ''' <summary>True when the project's radiant system heats.</summary>
        Public ReadOnly Property IsRadiantHeating As Boolean
            Get
                Return Document Is Nothing OrElse Document.RadiantDesignDefaults.IsHeatingEnabled
            End Get
        End Property

        ''' <summary>True when the project's radiant system cools.</summary>
        Public ReadOnly Property IsRadiantCooling As Boolean
            Get
                Return Document IsNot Nothing AndAlso Document.RadiantDesignDefaults.IsCoolingEnabled
            End Get
        End Property

        ''' <summary>The heating supply temperature: that of the supply feeding the circuit's manifold.</summary>
        Public ReadOnly Property Heating_SupplyTemperature As Measure(Of UnitTemperature)
            Get
                If m_Manifold Is Nothing Then Return Nothing
                Return m_Manifold.Heating_SupplyTemperature
            End Get
        End Property

        ''' <summary>The cooling supply temperature: that of the supply feeding the circuit's manifold.</summary>
        Public ReadOnly Property Cooling_SupplyTemperature As Measure(Of UnitTemperature)
            Get
                If m_Manifold Is Nothing Then Return Nothing
                Return m_Manifold.Cooling_SupplyTemperature
            End Get
        End Property

        ''' <summary>
        ''' The fluid temperature head loss is worked out at: the mean of supply and leaving
        ''' temperatures in the design mode; the leaving temperature when there is no supply.
        ''' </summary>
        Public ReadOnly Property HeadLossCalculationTemp As Measure(Of UnitTemperature)
            Get
                Dim cooling = PrimaryDesignMode = RadiantDesignMode.Cooling
                Dim tout = If(cooling, m_Cooling_Tout, m_Heating_Tout)
                Dim supply = If(cooling, Cooling_SupplyTemperature, Heating_SupplyTemperature)
                If supply Is Nothing Then Return New Measure(Of UnitTemperature)(tout, UnitTemperature.Fahernheit)
                Return New Measure(Of UnitTemperature)((supply.ConvertTo(UnitTemperature.Fahernheit) + tout) / 2, UnitTemperature.Fahernheit)
            End Get
        End Property
#End Region

    End Class

    Partial Public Class Manifold

        Private m_IsSnowMelt As Boolean
        Private m_UserFlowRate As Double
        Private m_HeightAboveFloor As Double = 24
        Private m_Heating_DesignDeltaT As Measure(Of UnitTemperatureDiff)
        Private m_Cooling_DesignDeltaT As Measure(Of UnitTemperatureDiff)

        ''' <summary>The heating temperature drop the manifold's circuits are designed for: its own when set, else its floorplan's default panel's, else the project's (20 °F with no project).</summary>
        Public Property Heating_DesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                If m_Heating_DesignDeltaT IsNot Nothing Then Return m_Heating_DesignDeltaT
                If Floorplan IsNot Nothing AndAlso Floorplan.DefaultRadiantPanel IsNot Nothing AndAlso Floorplan.DefaultRadiantPanel.Heating_DeltaT IsNot Nothing Then Return Floorplan.DefaultRadiantPanel.Heating_DeltaT
                If Document Is Nothing Then Return 20 * UnitTemperatureDiff.Fahernheit
                Return Document.RadiantDesignDefaults.Heating_DefaultDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Heating_DesignDeltaT = value
            End Set
        End Property

        ''' <summary>The cooling temperature rise the manifold's circuits are designed for: its own when set, else the project's (5 °F with no project).</summary>
        Public Property Cooling_DesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                If m_Cooling_DesignDeltaT IsNot Nothing Then Return m_Cooling_DesignDeltaT
                If Document Is Nothing Then Return 5 * UnitTemperatureDiff.Fahernheit
                Return Document.RadiantDesignDefaults.Cooling_DefaultDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Cooling_DesignDeltaT = value
            End Set
        End Property

        ''' <summary>True when the manifold has its own heating design temperature drop.</summary>
        Public ReadOnly Property Heating_HasCustomDesignDeltaT As Boolean
            Get
                Return m_Heating_DesignDeltaT IsNot Nothing
            End Get
        End Property

        ''' <summary>True when the manifold has its own cooling design temperature rise.</summary>
        Public ReadOnly Property Cooling_HasCustomDesignDeltaT As Boolean
            Get
                Return m_Cooling_DesignDeltaT IsNot Nothing
            End Get
        End Property

        ''' <summary>Drops the manifold's own design temperature differences: it follows the project's again.</summary>
        Public Sub ResetDesignDeltaT()
            m_Heating_DesignDeltaT = Nothing
            m_Cooling_DesignDeltaT = Nothing
        End Sub

        ''' <summary>The rooms the manifold's circuits run through.</summary>
        Public ReadOnly Property RoomsServed As Building.RoomCollection
            Get
                Dim result As New Building.RoomCollection
                For Each c In Circuits
                    For Each r In c.RoomsServed.OfType(Of Room)()
                        If Not result.Contains(r) Then result.Add(r)
                    Next
                Next
                Return result
            End Get
        End Property
        Private m_SupplyReturnInfo As New Radiant.SupplyReturn.SupplyReturnInformation
        Private m_ManifoldSettings As ManifoldSettings

        ''' <summary>The supply and return piping from the source to this manifold.</summary>
        Public Property SupplyReturnInfo As Radiant.SupplyReturn.SupplyReturnInformation
            Get
                Return m_SupplyReturnInfo
            End Get
            Set(value As Radiant.SupplyReturn.SupplyReturnInformation)
                m_SupplyReturnInfo = value
            End Set
        End Property

        ''' <summary>The manifold's model and fittings: its own (Settings) when set, else the project's default for its kind.</summary>
        Public Property ManifoldSettings As ManifoldSettings
            Get
                If m_ManifoldSettings IsNot Nothing Then Return m_ManifoldSettings
                Return If(DefaultManifoldSettings, New ManifoldSettings)
            End Get
            Set(value As ManifoldSettings)
                m_ManifoldSettings = value
            End Set
        End Property

        ''' <summary>The height of the manifold's ports above the floor.</summary>
        Public Property HeightAboveFloor As Measure(Of UnitLength)
            Get
                Return m_HeightAboveFloor * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_HeightAboveFloor = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The supply connector (at the first end of the port line) and the return connector (at the other).</summary>
        Public Overrides ReadOnly Property Connectors As ConnectorCollection
            Get
                Dim v = Vector
                Return New ConnectorCollection From {
                    New Connector(Me, v.Point1, New CAD.Geometry.Vector(v.Point1, New CAD.Geometry.PointG(2 * v.X1 - v.X2, 2 * v.Y1 - v.Y2)), ConnectorSystemDomain.SupplyReturn, ConnectorSystemSubType.DuctSupply, ConnectorFlowDirection.FlowIntoNode),
                    New Connector(Me, v.Point2, New CAD.Geometry.Vector(v.Point2, New CAD.Geometry.PointG(2 * v.X2 - v.X1, 2 * v.Y2 - v.Y1)), ConnectorSystemDomain.SupplyReturn, ConnectorSystemSubType.DuctReturn, ConnectorFlowDirection.FlowOutOfNode)}
            End Get
        End Property

        ''' <summary>The connected circuits by number.</summary>
        Public ReadOnly Property SortedCircuits As CircuitsCollection
            Get
                Return Circuits
            End Get
        End Property

        ''' <summary>True when the manifold's circuits serve more than one zone (as worked out by the design, else from its circuits).</summary>
        Public Property IsMultiZone As Boolean
            Set(value As Boolean)
                m_IsMultiZoneCalc = value
            End Set
            Get
                If m_IsMultiZoneCalc.HasValue Then Return m_IsMultiZoneCalc.Value
                Return Circuits.Select(Function(c) c.Zone).Where(Function(z) z IsNot Nothing).Distinct().Count() > 1
            End Get
        End Property

        ''' <summary>How many actuators the manifold has (as worked out by the design, else those of its circuits).</summary>
        Public Property TotalNumberOfActuators As Integer
            Set(value As Integer)
                m_TotalNumberOfActuatorsCalc = value
            End Set
            Get
                If m_TotalNumberOfActuatorsCalc.HasValue Then Return m_TotalNumberOfActuatorsCalc.Value
                Return Circuits.TotalNumberOfActuators
            End Get
        End Property

        ''' <summary>True for a manifold of snow melt circuits.</summary>
        Public Property IsSnowMelt As Boolean
            Get
                Return m_IsSnowMelt
            End Get
            Set(value As Boolean)
                m_IsSnowMelt = value
            End Set
        End Property

        ''' <summary>The flow the user set for the manifold, shared among its circuits.</summary>
        Public Property UserFlowRate As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_UserFlowRate * UnitVolumetricFlowRate.USGPM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_UserFlowRate = value.ConvertTo(UnitVolumetricFlowRate.USGPM)
            End Set
        End Property

        ''' <summary>The flow through the manifold: as worked out by the design, else the sum of its circuits' flows.</summary>
        Public Property FlowRate As Measure(Of UnitVolumetricFlowRate)
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_FlowRateCalc = value
            End Set
            Get
                If m_FlowRateCalc IsNot Nothing Then Return m_FlowRateCalc
                Dim total As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                For Each c In Circuits
                    total = total + c.FlowRate
                Next
                Return total
            End Get
        End Property

        ''' <summary>The line of the manifold's ports: 24 in long, centred on its point, turned by its rotation.</summary>
        Public ReadOnly Property Vector As CAD.Geometry.Vector
            Get
                Dim a = m_Rotation, h = 12.0
                Return New CAD.Geometry.Vector(m_Point.X - h * Math.Cos(a), m_Point.Y - h * Math.Sin(a), m_Point.X + h * Math.Cos(a), m_Point.Y + h * Math.Sin(a))
            End Get
        End Property

        ''' <summary>Whether the project's radiant design is for heating or for cooling.</summary>
        Public ReadOnly Property PrimaryDesignMode As RadiantDesignMode
            Get
                If Document Is Nothing Then Return RadiantDesignMode.Heating
                Return Document.RadiantDesignDefaults.PrimaryDesignMode
            End Get
        End Property

        ''' <summary>True when the supply feeding the manifold heats (or, with no supply, the project's system does).</summary>
        Public ReadOnly Property IsRadiantHeating As Boolean
            Get
                If m_WaterTemperatureSupply IsNot Nothing Then Return m_WaterTemperatureSupply.IsHeatingEnabled
                Return Document Is Nothing OrElse Document.RadiantDesignDefaults.IsHeatingEnabled
            End Get
        End Property

        ''' <summary>True when the supply feeding the manifold cools (or, with no supply, the project's system does).</summary>
        Public ReadOnly Property IsRadiantCooling As Boolean
            Get
                If m_WaterTemperatureSupply IsNot Nothing Then Return m_WaterTemperatureSupply.IsCoolingEnabled
                Return Document IsNot Nothing AndAlso Document.RadiantDesignDefaults.IsCoolingEnabled
            End Get
        End Property

        ''' <summary>The largest head loss of the manifold's circuits (as worked out by the design, else from its circuits).</summary>
        Public Property MaxCircuitHeadloss As Measure(Of UnitPressure)
            Set(value As Measure(Of UnitPressure))
                m_MaxCircuitHeadlossCalc = value
            End Set
            Get
                If m_MaxCircuitHeadlossCalc IsNot Nothing Then Return m_MaxCircuitHeadlossCalc
                Return Circuits.MaxHeadloss
            End Get
        End Property

        ''' <summary>The largest heating temperature drop of the manifold's circuits (as worked out by the design, else from its circuits).</summary>
        Public Property Heating_MaxDeltaT As Measure(Of UnitTemperatureDiff)
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Heating_MaxDeltaTCalc = value
            End Set
            Get
                If m_Heating_MaxDeltaTCalc IsNot Nothing Then Return m_Heating_MaxDeltaTCalc
                Return Circuits.MaxDeltaT
            End Get
        End Property

        ''' <summary>The largest cooling temperature rise of the manifold's circuits (as worked out by the design, else from its circuits).</summary>
        Public Property Cooling_MaxDeltaT As Measure(Of UnitTemperatureDiff)
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Cooling_MaxDeltaTCalc = value
            End Set
            Get
                If m_Cooling_MaxDeltaTCalc IsNot Nothing Then Return m_Cooling_MaxDeltaTCalc
                Return Circuits.Cooling_MaxDeltaT
            End Get
        End Property

        ''' <summary>The heating supply temperature of the supply feeding the manifold, or Nothing.</summary>
        Public ReadOnly Property Heating_SupplyTemperature As Measure(Of UnitTemperature)
            Get
                If m_WaterTemperatureSupply Is Nothing Then Return Nothing
                Return m_WaterTemperatureSupply.Heating_Temperature
            End Get
        End Property

        ''' <summary>The cooling supply temperature of the supply feeding the manifold, or Nothing.</summary>
        Public ReadOnly Property Cooling_SupplyTemperature As Measure(Of UnitTemperature)
            Get
                If m_WaterTemperatureSupply Is Nothing Then Return Nothing
                Return m_WaterTemperatureSupply.Cooling_Temperature
            End Get
        End Property

        ''' <summary>The fluid set for the manifold, else that of the supply feeding it, or Nothing.</summary>
        Public Property Fluid As Fluid
            Set(value As Fluid)
                m_OwnFluid = value
            End Set
            Get
                If m_OwnFluid IsNot Nothing Then Return m_OwnFluid
                If m_WaterTemperatureSupply Is Nothing Then Return Nothing
                Return m_WaterTemperatureSupply.Fluid
            End Get
        End Property

    End Class

End Namespace
