Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.SupplyReturn
Imports Belderio.Radiant
Imports Belderio.Units

''' <summary>
''' The steps of the radiant calculation the other parts of this class call: the heating passes
''' before and after the circuits are designed, the delta T modes of a circuit, the water
''' temperature supplies and the events raised when a calculation ends.
''' </summary>
Partial Public Class RadiantCalculations

#Region " Events "

    ''' <summary>Raised when the water temperature supplies have been worked out, after every circuit and manifold.</summary>
    Public Event OnCalculationsComplete As EventHandler(Of EventArgs)

    ''' <summary>Raised when a snow melt project's circuits, manifolds and supplies have been worked out.</summary>
    Public Event RadiantCalculationsUpdated As EventHandler(Of EventArgs)

#End Region

#Region " Fields "

    ''' <summary>
    ''' The tee number of each snow melt circuit: its place, counted from 1, along its manifold's
    ''' header in circuit number order.
    ''' </summary>
    Protected m_CircuitTeeNumbers As New Dictionary(Of Circuit, Integer)

#End Region

#Region " Heating passes "

    ''' <summary>
    ''' Heating part 1 of the rooms: the required unit output, surface temperature, mean water
    ''' temperature and back loss of each room, and the required mean water temperature of each of
    ''' its tubing areas.
    ''' </summary>
    Private Sub CalculateRoomCoolingPart1(ByVal proj As CADDocument)
        XcalculateRequiredSurfaceTemps_OnlyWaterTemp(proj)
    End Sub

    ''' <summary>
    ''' Hydronic part 1: each manifold's required supply temperature, then the water temperature
    ''' supplies grouped from them and assigned to the manifolds (a supply not set by the user
    ''' then runs at the highest temperature its manifolds need). The supply groups do not change
    ''' after this step.
    ''' </summary>
    Private Sub CalculateHydronicCoolingPart1(ByVal proj As CADDocument)
        CalculateZoneTemps(proj)
        XcalculateRequiredSurfaceTemps(proj)
    End Sub

    ''' <summary>
    ''' A circuit whose supply is colder than the supply temperature it needs (a supply set by the
    ''' user, or held at the maximum water temperature) gives only the output that supply water
    ''' carries at its flow: its areas' outputs are worked out again at the supply temperature, and
    ''' the rooms it heats get the heat it no longer covers as supplemental heat.
    ''' </summary>
    Private Sub CalculateDeratedLoadToSupplyWaterTemps(ByVal proj As CADDocument)
        Dim derated As New List(Of Room)
        For Each crc As Circuit In proj.RadiantHeatingSystem.CircuitsConnected
            If crc.Manifold Is Nothing OrElse crc.Manifold.WaterTemperatureSupply Is Nothing OrElse Not crc.IsRadiantHeating Then Continue For
            Dim required As Measure(Of UnitTemperature) = crc.Heating_SupplyTempRequired
            Dim supply As Measure(Of UnitTemperature) = crc.Heating_SupplyTemperature
            If required Is Nothing OrElse supply Is Nothing OrElse supply >= required Then Continue For
            CalculateOutputAtFlowRate(crc)
            For Each ta As RadiantTubingArea In crc.TubingAreas
                If ta.Room IsNot Nothing AndAlso Not derated.Contains(ta.Room) Then derated.Add(ta.Room)
            Next
        Next
        For Each rr As Room In derated
            Dim uncovered As Measure(Of UnitPower) = rr.Heatloss - rr.FloorRadiantPanel.RadiantTubingAreas.Heating_TotalActualOutput
            rr.AutoSupplementalHeat = Measure(Of UnitPower).Max(UnitPower.Zero, uncovered)
        Next
    End Sub

    ''' <summary>
    ''' The hydronics after the design passes: each connected circuit's head loss, its manifold's
    ''' flow and calculation, then each water temperature supply (maximum head loss, valve
    ''' settings), which raises OnCalculationsComplete.
    ''' </summary>
    Private Sub CalculateCircuitsWaterTemp(ByVal proj As CADDocument)
        XcalculateManifoldWaterTempFlows(proj)
        CalculateRadiantWaterTemperatureSupplies(proj)
    End Sub

    ''' <summary>The flow of each manifold fed by a water temperature supply: the sum of its circuits' flows.</summary>
    Private Sub CalculateWaterTempSupplyFlows(ByVal proj As CADDocument)
        For Each wt As WaterTemperatureSupply In proj.RadiantHeatingSystem.WaterTempSupplies
            For Each mnf As Manifold In wt.Manifolds
                mnf.FlowRate = mnf.Circuits.TotalFlow
            Next
        Next
    End Sub

    ''' <summary>
    ''' The supply temperature each manifold needs: the highest its circuits need. A manifold is
    ''' one temperature zone of the supplies.
    ''' </summary>
    Private Sub CalculateZoneTemps(ByVal proj As CADDocument)
        For Each fp As FloorplanDrawing In proj.Floorplans
            For Each mnf As Manifold In fp.Manifolds
                mnf.Heating_SupplyTempRequired = mnf.Circuits.MaxRequiredSupplyTemp
            Next
        Next
    End Sub

    ''' <summary>
    ''' Numbers the tees of each manifold's circuits along its header (1, 2, ...), in circuit
    ''' number order.
    ''' </summary>
    Private Sub DetermineCircuitTeeNumbers(ByVal proj As CADDocument)
        m_CircuitTeeNumbers.Clear()
        For Each fp As FloorplanDrawing In proj.Floorplans
            For Each mnf As Manifold In fp.Manifolds
                Dim tee As Integer = 0
                For Each crc As Circuit In mnf.Circuits
                    tee += 1
                    m_CircuitTeeNumbers(crc) = tee
                Next
            Next
        Next
    End Sub

#End Region

#Region " Water temperatures "

    ''' <summary>The mean water temperature a room's floor needs for the unit load.</summary>
    Private Function CalculateRoomWaterTemp(ByVal room As Room, ByVal unitLoad As Measure(Of UnitPowerFlux)) As Measure(Of UnitTemperature)
        Return CalculateRoomDesignWaterTemp(room, unitLoad)
    End Function

    ''' <summary>Sets up the water temperature supplies of all the project's manifolds.</summary>
    Protected Sub SetupRadiantHeatingWaterTempSupplies(ByVal proj As CADDocument)
        m_DesignFlowCircuit = Nothing
        SetupRadiantHeatingWaterTempSupplies(proj, proj.RadiantHeatingSystem.Manifolds)
    End Sub

    ''' <summary>
    ''' Gives a manifold no supply can serve a supply of its own, outside the project's list, at
    ''' the project's maximum water temperature and in its default heating fluid, so that it can
    ''' still be calculated.
    ''' </summary>
    Private Sub AssignDummyRadiantHeatingWaterTempSupply(ByVal manifold As Manifold, ByVal proj As CADDocument)
        Dim dummy As New WaterTemperatureSupply(GetWaterTemperatureLabel(proj.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings.SchemeID))
        dummy.Document = proj
        ' held at the maximum, not worked out from the manifold's need
        dummy.IsUserHeatingTemp = True
        dummy.Heating_Temperature = proj.RadiantDesignDefaults.MaxWaterTemperature
        dummy.Fluid = proj.RadiantDesignDefaults.DefaultHeatingFluid
        manifold.WaterTemperatureSupply = dummy
    End Sub

    ''' <summary>
    ''' Gives the manifold the project's first water temperature supply; a project without one
    ''' gets a new supply.
    ''' </summary>
    Private Sub AssignFirstWaterTemp(ByVal manifold As Manifold, ByVal document As CADDocument)
        If document.RadiantHeatingSystem.WaterTempSupplies.Count > 0 Then
            manifold.WaterTemperatureSupply = document.RadiantHeatingSystem.WaterTempSupplies(0)
        Else
            CreateNewWaterTemperatureSupply(manifold, document)
        End If
    End Sub

#End Region

#Region " Circuit delta T modes "

    ' The circuit whose design flow AutoCalculateDefaultDeltaT worked out last (cleared as each
    ' heating pass sets up its supplies).
    Private m_DesignFlowCircuit As Circuit

    ''' <summary>
    ''' Default delta T: the flow that carries the areas' output at the circuit's design drop, the
    ''' outlet lowered further where the supply is warmer than the circuit needs
    ''' (CalculateCircuitFlowRate). Run again for the same circuit once its flow has been raised
    ''' to the default flow, the drop, the outlet temperature and the areas' outputs follow from
    ''' that flow.
    ''' </summary>
    Protected Overridable Sub AutoCalculateDefaultDeltaT(ByVal circuit As Circuit)
        If circuit Is m_DesignFlowCircuit Then
            m_DesignFlowCircuit = Nothing
            CalculateOutputAtFlowRate(circuit)
        Else
            m_DesignFlowCircuit = circuit
            CalculateCircuitFlowRate(circuit)
        End If
    End Sub

    ''' <summary>
    ''' Manual delta T: the outlet is the supply less the circuit's design drop, and the flow is
    ''' the one that carries the areas' output at that drop.
    ''' </summary>
    Protected Overridable Sub AutoCalculateManualDeltaT(ByVal circuit As Circuit)
        CalculateRadiantFlowRate(circuit)
    End Sub

    ''' <summary>
    ''' Manual supply valve setting: the valve fixes the flow, so the drop and the outputs follow
    ''' from it. Overrides with valve data work the flow out of the setting.
    ''' </summary>
    Protected Overridable Sub AutoCalculateManualValveSetting(ByVal circuit As Circuit)
        CalculateOutputAtFlowRate(circuit)
    End Sub

    ''' <summary>
    ''' Manual output valve setting: the valve fixes the flow (never raised to the minimum), so the
    ''' drop and the outputs follow from it.
    ''' </summary>
    Protected Overridable Sub AutoCalculateOutputValveSetting(ByVal circuit As Circuit)
        CalculateOutputAtFlowRate(circuit)
    End Sub

    ''' <summary>Snow melt, manual delta T: the flow that carries the areas' output at the design drop.</summary>
    Private Sub CalculateCircuitFlowRateDTMan(ByVal circuit As Circuit)
        CalculateSMRadiantFlowRate(circuit)
    End Sub

    ''' <summary>Snow melt, given flow: the drop, the outlet temperature and the areas' outputs at the circuit's flow.</summary>
    Private Sub CalculateCircuitDTManualFlow(ByVal circuit As Circuit)
        CalculateWaterTemperatureLeavingCircuit(circuit)
    End Sub

    ''' <summary>Snow melt output at the circuit's flow.</summary>
    Private Sub CalculateSMOutputAtFlowRate(ByVal circuit As Circuit)
        CalculateWaterTemperatureLeavingCircuit(circuit)
    End Sub

    ''' <summary>Snow melt, minimum flow: the circuit runs at the project's minimum circuit flow, and the drop follows.</summary>
    Private Sub CalculateCircuitFlowRateAtMinFlow(ByVal circuit As Circuit)
        circuit.FlowRate = circuit.Document.RadiantDesignDefaults.MinCircuitFlow
        CalculateCircuitDTManualFlow(circuit)
    End Sub

#End Region

#Region " Supply and return "

    ''' <summary>True when supply and return fittings exist for the tube.</summary>
    Private Function CheckSupplyReturnFittingAvailability(ByVal tube As TubeType, ByVal settings As ManifoldSettings, ByVal defaults As SupplyReturnDefaults, ByVal projectStorage As Belderio.Library.Storage) As Boolean
        Return SupplyTubeHasFittingsAvailable(tube, settings, defaults, projectStorage)
    End Function

#End Region

#Region " Checks "

    ''' <summary>
    ''' True when a quick design can be calculated: every radiant area with circuits has a quick
    ''' design manifold fed by a water temperature supply, and a tube spacing above zero.
    ''' </summary>
    Private Function AreQuickDesignCadPropertiesSetupCorrectly(ByVal cadDoc As CADDocument) As Boolean
        For Each fp As FloorplanDrawing In cadDoc.Floorplans
            For Each ra As IRadiantArea In fp.RadiantAreas
                Dim info = TryCast(ra, IQuickDrawingDesignPanelInfo)
                If info Is Nothing OrElse Not ra.IsRadiantConditioned OrElse info.NumCircuits = 0 Then Continue For
                If ra.QuickDesignManifold Is Nothing OrElse ra.QuickDesignManifold.WaterTemperatureSupply Is Nothing Then Return False
                If info.Spacing Is Nothing OrElse info.Spacing.RawValue <= 0 Then Return False
            Next
        Next
        Return True
    End Function

#End Region

End Class
