Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>How the smallest flow allowed in a circuit is set.</summary>
    Public Enum CircuitMinFlowMode
        ''' <summary>A smallest flow rate.</summary>
        MinCircuitFlow
        ''' <summary>A smallest water velocity in the tube.</summary>
        MinCircuitVelocity
        ''' <summary>The smallest flow that keeps the tube's flow turbulent (the laminar Reynolds number).</summary>
        LaminarCircuitFlow
        ''' <summary>No smallest flow.</summary>
        None
        ''' <summary>Same as MinCircuitFlow.</summary>
        MinFlow = MinCircuitFlow
        ''' <summary>Same as MinCircuitFlow.</summary>
        VolumetricFlowRate = MinCircuitFlow
        ''' <summary>Same as MinCircuitVelocity.</summary>
        MinVelocity = MinCircuitVelocity
        ''' <summary>Same as MinCircuitVelocity.</summary>
        Velocity = MinCircuitVelocity
        ''' <summary>Same as MinCircuitVelocity.</summary>
        VelocityCircuitFlow = MinCircuitVelocity
        ''' <summary>Same as MinCircuitVelocity.</summary>
        ByVelocity = MinCircuitVelocity
        ''' <summary>Same as LaminarCircuitFlow.</summary>
        LaminarMinFlow = LaminarCircuitFlow
        ''' <summary>Same as LaminarCircuitFlow.</summary>
        ReynoldsNumber = LaminarCircuitFlow
    End Enum

    ''' <summary>
    ''' The radiant design values a project starts from: heating and cooling, snow melt, the spacing
    ''' circuits are drawn at, water temperature limits and circuit flow limits. Kept in °F, inches
    ''' and US gpm.
    ''' </summary>
    <Serializable()>
    Public Class RadiantDesignDefaults
        Inherits CADObjectBase

#Region "Fields"
        Private m_Document As CADDocument
        Private m_IsSnowMeltProject As Boolean
        Private m_IsHeatingEnabled As Boolean = True
        Private m_IsCoolingEnabled As Boolean
        Private m_PrimaryDesignMode As RadiantDesignMode = RadiantDesignMode.Heating
        Private m_SnowMeltMethodID As String = ""
        Private m_IsSnowmeltManualLoad As Boolean
        Private m_DrawCircuitSpacing As Double = 12
        Private m_MaxWaterTemperature As Double = 180
        Private m_MinCoolingSupplyWaterTemp As Double = 55
        Private m_MinCoolingFloorSurfaceTemp As Double = 66
        Private m_Cooling_DefaultDeltaT As Double = 5
        Private m_Heating_DefaultDeltaT As Double = 20
        Private m_MinCircuitFlowMode As CircuitMinFlowMode = CircuitMinFlowMode.MinCircuitFlow
        Private m_MinCircuitFlow As Double = 0.2
        Private m_MinCircuitVelocity As Double = 0.5
        Private m_MaxNumTemps As Integer = 2
        Private m_SpecifyMaxNumCircuits_SSMode As Boolean
        Private m_MaxNumCircuits_SSMode As Integer = 12
        Private m_SupplyReturnDefaults As New SupplyReturn.SupplyReturnDefaults
        Private m_DefaultHeatingFluid As Radiant.Fluid
        Private m_SnowMeltSettings As New SnowMeltSettings
        Private m_DefaultManifoldSettings As New Radiant.ManifoldSettings
        Private m_DefaultSnowMeltManifoldSettings As New Radiant.ManifoldSettings
        Private m_DefaultWaterTempControlSchemeSettings As New Radiant.WaterTempControlSchemeSettings
        Private m_DefaultSnowMeltWaterTempControlSchemeSettings As New Radiant.WaterTempControlSchemeSettings
        Private m_CoilMappingSettings As New Radiant.CoilMappingSettings
        Private m_MaterialsSettings As New Radiant.MaterialsSettings
        Private m_AutoPipeSizingSettings As New Radiant.Calculations.PipeSizingSettings
        Private m_DefaultSnowMeltFluid As Radiant.Fluid
        Private m_SnowMeltManualHeatloss As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero
        <NonSerialized()> Private m_OEMProjectSettings As New Library.Storage
#End Region

#Region "Events"
        ''' <summary>Raised when the spacing circuits are drawn at changes.</summary>
        <NonSerialized()> Public Event CircuitDrawSpacingChanged As EventHandler
#End Region

        ''' <summary>The document these values belong to, or Nothing for program-wide defaults.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return m_Document
            End Get
        End Property

        ''' <summary>Puts these values in a document.</summary>
        Friend Sub AttachDocument(ByVal document As CADDocument)
            m_Document = document
        End Sub

#Region "Kind of design"
        ''' <summary>True for a snow melt project.</summary>
        Public Property IsSnowMeltProject As Boolean
            Get
                Return m_IsSnowMeltProject
            End Get
            Set(value As Boolean)
                m_IsSnowMeltProject = value
            End Set
        End Property

        ''' <summary>Whether the radiant system heats.</summary>
        Public Property IsHeatingEnabled As Boolean
            Get
                Return m_IsHeatingEnabled
            End Get
            Set(value As Boolean)
                m_IsHeatingEnabled = value
            End Set
        End Property

        ''' <summary>Whether the radiant system cools.</summary>
        Public Property IsCoolingEnabled As Boolean
            Get
                Return m_IsCoolingEnabled
            End Get
            Set(value As Boolean)
                m_IsCoolingEnabled = value
            End Set
        End Property

        ''' <summary>Whether the circuits are sized for heating or for cooling.</summary>
        Public Property PrimaryDesignMode As RadiantDesignMode
            Get
                Return m_PrimaryDesignMode
            End Get
            Set(value As RadiantDesignMode)
                m_PrimaryDesignMode = value
            End Set
        End Property

        ''' <summary>The snow melt load method (its ID).</summary>
        Public Property SnowMeltMethodID As String
            Get
                Return m_SnowMeltMethodID
            End Get
            Set(value As String)
                m_SnowMeltMethodID = value
            End Set
        End Property

        ''' <summary>True when snow melt loads are typed in rather than worked out.</summary>
        Public Property IsSnowmeltManualLoad As Boolean
            Get
                Return m_IsSnowmeltManualLoad
            End Get
            Set(value As Boolean)
                m_IsSnowmeltManualLoad = value
            End Set
        End Property

        ''' <summary>The snow melt load per area typed in, used when the loads are typed in.</summary>
        Public Property SnowMeltManualHeatloss As Measure(Of UnitPowerFlux)
            Get
                Return m_SnowMeltManualHeatloss
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                m_SnowMeltManualHeatloss = value
            End Set
        End Property

        ''' <summary>Values the equipment maker's settings keep with the project for this session, by name.</summary>
        Public Property OEMProjectSettings As Library.Storage
            Get
                If m_OEMProjectSettings Is Nothing Then m_OEMProjectSettings = New Library.Storage
                Return m_OEMProjectSettings
            End Get
            Set(value As Library.Storage)
                m_OEMProjectSettings = value
            End Set
        End Property
#End Region

#Region "Circuits"
        ''' <summary>The spacing circuits are drawn at. Changing it raises CircuitDrawSpacingChanged.</summary>
        Public Property DrawCircuitSpacing As Measure(Of UnitLength)
            Get
                Return m_DrawCircuitSpacing * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                Dim inches = value.ConvertTo(UnitLength.Inches)
                If inches = m_DrawCircuitSpacing Then Return
                m_DrawCircuitSpacing = inches
                RaiseEvent CircuitDrawSpacingChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>How the smallest circuit flow is set.</summary>
        Public Property MinCircuitFlowMode As CircuitMinFlowMode
            Get
                Return m_MinCircuitFlowMode
            End Get
            Set(value As CircuitMinFlowMode)
                m_MinCircuitFlowMode = value
            End Set
        End Property

        ''' <summary>The smallest circuit flow rate.</summary>
        Public Property MinCircuitFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_MinCircuitFlow * UnitVolumetricFlowRate.USGPM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_MinCircuitFlow = value.ConvertTo(UnitVolumetricFlowRate.USGPM)
            End Set
        End Property

        ''' <summary>The smallest water velocity in a circuit's tube.</summary>
        Public Property MinCircuitVelocity As Measure(Of UnitVelocity)
            Get
                Return m_MinCircuitVelocity * UnitVelocity.Feet_per_Second
            End Get
            Set(value As Measure(Of UnitVelocity))
                m_MinCircuitVelocity = value.ConvertTo(UnitVelocity.Feet_per_Second)
            End Set
        End Property

        ''' <summary>Whether the number of circuits per manifold is capped in single-source mode.</summary>
        Public Property SpecifyMaxNumCircuits_SSMode As Boolean
            Get
                Return m_SpecifyMaxNumCircuits_SSMode
            End Get
            Set(value As Boolean)
                m_SpecifyMaxNumCircuits_SSMode = value
            End Set
        End Property

        ''' <summary>The cap on circuits per manifold in single-source mode.</summary>
        Public Property MaxNumCircuits_SSMode As Integer
            Get
                Return m_MaxNumCircuits_SSMode
            End Get
            Set(value As Integer)
                m_MaxNumCircuits_SSMode = value
            End Set
        End Property

        ''' <summary>The most water temperatures (supplies) a design may use.</summary>
        Public Property MaxNumTemps As Integer
            Get
                Return m_MaxNumTemps
            End Get
            Set(value As Integer)
                m_MaxNumTemps = value
            End Set
        End Property
#End Region

#Region "Temperatures"
        ''' <summary>The highest supply water temperature allowed.</summary>
        Public Property MaxWaterTemperature As Measure(Of UnitTemperature)
            Get
                Return New Measure(Of UnitTemperature)(m_MaxWaterTemperature, UnitTemperature.Fahernheit)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_MaxWaterTemperature = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The lowest cooling supply water temperature allowed.</summary>
        Public Property MinCoolingSupplyWaterTemp As Measure(Of UnitTemperature)
            Get
                Return New Measure(Of UnitTemperature)(m_MinCoolingSupplyWaterTemp, UnitTemperature.Fahernheit)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_MinCoolingSupplyWaterTemp = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The lowest floor surface temperature allowed in cooling.</summary>
        Public Property MinCoolingFloorSurfaceTemp As Measure(Of UnitTemperature)
            Get
                Return New Measure(Of UnitTemperature)(m_MinCoolingFloorSurfaceTemp, UnitTemperature.Fahernheit)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_MinCoolingFloorSurfaceTemp = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The supply-to-return temperature drop of heating circuits.</summary>
        Public Property Heating_DefaultDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return m_Heating_DefaultDeltaT * UnitTemperatureDiff.Fahernheit
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Heating_DefaultDeltaT = value.ConvertTo(UnitTemperatureDiff.Fahernheit)
            End Set
        End Property

        ''' <summary>The supply-to-return temperature difference of cooling circuits.</summary>
        Public Property Cooling_DefaultDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return m_Cooling_DefaultDeltaT * UnitTemperatureDiff.Fahernheit
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Cooling_DefaultDeltaT = value.ConvertTo(UnitTemperatureDiff.Fahernheit)
            End Set
        End Property
#End Region

        ''' <summary>The fluid of new heating and cooling supplies; water unless set.</summary>
        Public Property DefaultHeatingFluid As Radiant.Fluid
            Get
                If m_DefaultHeatingFluid Is Nothing Then m_DefaultHeatingFluid = Radiant.Fluid.Water
                Return m_DefaultHeatingFluid
            End Get
            Set(value As Radiant.Fluid)
                m_DefaultHeatingFluid = value
            End Set
        End Property

        ''' <summary>The fluid of new snow melt supplies; 40 % propylene glycol unless set.</summary>
        Public Property DefaultSnowMeltFluid As Radiant.Fluid
            Get
                If m_DefaultSnowMeltFluid Is Nothing Then m_DefaultSnowMeltFluid = New Radiant.Fluid(40, Radiant.Fluid.avGlycolType.Propylene)
                Return m_DefaultSnowMeltFluid
            End Get
            Set(value As Radiant.Fluid)
                m_DefaultSnowMeltFluid = value
            End Set
        End Property

        ''' <summary>The manifold model and fittings new heating and cooling manifolds get.</summary>
        Public Property DefaultManifoldSettings As Radiant.ManifoldSettings
            Get
                Return m_DefaultManifoldSettings
            End Get
            Set(value As Radiant.ManifoldSettings)
                m_DefaultManifoldSettings = value
            End Set
        End Property

        ''' <summary>The manifold model and fittings new snow melt manifolds get.</summary>
        Public Property DefaultSnowMeltManifoldSettings As Radiant.ManifoldSettings
            Get
                Return m_DefaultSnowMeltManifoldSettings
            End Get
            Set(value As Radiant.ManifoldSettings)
                m_DefaultSnowMeltManifoldSettings = value
            End Set
        End Property

        ''' <summary>How new heating and cooling supplies control their water temperature.</summary>
        Public Property DefaultWaterTempControlSchemeSettings As Radiant.WaterTempControlSchemeSettings
            Get
                Return m_DefaultWaterTempControlSchemeSettings
            End Get
            Set(value As Radiant.WaterTempControlSchemeSettings)
                m_DefaultWaterTempControlSchemeSettings = value
            End Set
        End Property

        ''' <summary>How new snow melt supplies control their water temperature.</summary>
        Public Property DefaultSnowMeltWaterTempControlSchemeSettings As Radiant.WaterTempControlSchemeSettings
            Get
                Return m_DefaultSnowMeltWaterTempControlSchemeSettings
            End Get
            Set(value As Radiant.WaterTempControlSchemeSettings)
                m_DefaultSnowMeltWaterTempControlSchemeSettings = value
            End Set
        End Property

        ''' <summary>How circuits are mapped to tubing coils.</summary>
        Public Property CoilMappingSettings As Radiant.CoilMappingSettings
            Get
                Return m_CoilMappingSettings
            End Get
            Set(value As Radiant.CoilMappingSettings)
                m_CoilMappingSettings = value
            End Set
        End Property

        ''' <summary>The materials list settings.</summary>
        Public Property MaterialsSettings As Radiant.MaterialsSettings
            Get
                Return m_MaterialsSettings
            End Get
            Set(value As Radiant.MaterialsSettings)
                m_MaterialsSettings = value
            End Set
        End Property

        ''' <summary>How pipes are sized automatically.</summary>
        Public Property AutoPipeSizingSettings As Radiant.Calculations.PipeSizingSettings
            Get
                Return m_AutoPipeSizingSettings
            End Get
            Set(value As Radiant.Calculations.PipeSizingSettings)
                m_AutoPipeSizingSettings = value
            End Set
        End Property

        ''' <summary>The snow melt design settings.</summary>
        Public Property SnowMeltSettings As SnowMeltSettings
            Get
                Return m_SnowMeltSettings
            End Get
            Set(value As SnowMeltSettings)
                m_SnowMeltSettings = value
            End Set
        End Property

        ''' <summary>The defaults of the supply and return piping.</summary>
        Public Property SupplyReturnDefaults As SupplyReturn.SupplyReturnDefaults
            Get
                Return m_SupplyReturnDefaults
            End Get
            Set(value As SupplyReturn.SupplyReturnDefaults)
                m_SupplyReturnDefaults = value
            End Set
        End Property

        ''' <summary>The state, with the default fluids as their glycol type and percentage (a fluid is no object state).</summary>
        Public Overrides Function SaveState() As Belderio.Library.Storage
            Dim heating = DefaultHeatingFluid, snowMelt = DefaultSnowMeltFluid
            Dim s = MyBase.SaveState()
            s.WriteValue("DefaultHeatingFluidGlycol", heating.GlycolType)
            s.WriteValue("DefaultHeatingFluidPercentage", heating.GlycolPercentage)
            s.WriteValue("DefaultSnowMeltFluidGlycol", snowMelt.GlycolType)
            s.WriteValue("DefaultSnowMeltFluidPercentage", snowMelt.GlycolPercentage)
            Return s
        End Function

        ''' <summary>Sets the state from one written by <see cref="SaveState"/>, the default fluids made from their glycol type and percentage.</summary>
        Public Overrides Sub RestoreState(ByVal storage As Belderio.Library.Storage)
            MyBase.RestoreState(storage)
            If storage Is Nothing OrElse Not storage.ContainsKey("DefaultHeatingFluidGlycol") Then Return
            m_DefaultHeatingFluid = New Radiant.Fluid(CDbl(storage.ReadValue("DefaultHeatingFluidPercentage")), CType(storage.ReadValue("DefaultHeatingFluidGlycol"), Radiant.Fluid.avGlycolType))
            m_DefaultSnowMeltFluid = New Radiant.Fluid(CDbl(storage.ReadValue("DefaultSnowMeltFluidPercentage")), CType(storage.ReadValue("DefaultSnowMeltFluidGlycol"), Radiant.Fluid.avGlycolType))
        End Sub

        ''' <summary>A copy of these values, in no document, with its own supply and return defaults.</summary>
        Public Function Clone() As RadiantDesignDefaults
            Dim c = DirectCast(MemberwiseClone(), RadiantDesignDefaults)
            c.m_Document = Nothing
            c.CircuitDrawSpacingChangedEvent = Nothing
            c.m_SupplyReturnDefaults = New SupplyReturn.SupplyReturnDefaults
            c.m_SupplyReturnDefaults.RestoreState(m_SupplyReturnDefaults.SaveState())
            c.CloneDefaultPanels(Me)
            Return c
        End Function

    End Class

End Namespace
