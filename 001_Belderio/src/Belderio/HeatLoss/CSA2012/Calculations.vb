Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>
    ''' The CSA F280-12 heat loss of a house, room by room: conduction A·ΔT/R through walls,
    ''' openings, ceilings and floors over spaces below; slab edge loss F·P·ΔT; basement wall and
    ''' floor losses along the ground heat flow paths; air leakage and ventilation ρ·cp·V·ΔT shared
    ''' by room volume; and a duct allowance for forced air ducts outside the conditioned space.
    ''' </summary>
    Public NotInheritable Class Calculations
        Private Sub New()
        End Sub

#Region "Constants"
        ''' <summary>Inside air film of a wall, RSI.</summary>
        Public Const InsideFilmRsi As Double = 0.12
        ''' <summary>Outside air film, RSI.</summary>
        Public Const OutsideFilmRsi As Double = 0.03
        ''' <summary>Resistance of a 200 mm concrete basement wall (k = 1.4 W/m·K), RSI.</summary>
        Public Const ConcreteWallRsi As Double = 0.2 / 1.4
        ''' <summary>Resistance of a 100 mm concrete floor slab and its inside film, RSI.</summary>
        Public Const ConcreteFloorRsi As Double = 0.1 / 1.4 + 0.16
        ''' <summary>Share of a forced air room's load lost by bare ducts outside the conditioned space.</summary>
        Public Const BareDuctLossFraction As Double = 0.15
        ''' <summary>Share of a forced air room's load lost by insulated ducts outside the conditioned space.</summary>
        Public Const InsulatedDuctLossFraction As Double = 0.05

        ''' <summary>Thermal conductivity of the soil, W/(m·K).</summary>
        Public Shared Function SoilConductivity(soil As SoilType) As Double
            Select Case soil
                Case SoilType.LowConductivity : Return 0.85
                Case SoilType.HighConductivity : Return 2.2
                Case Else : Return 1.4
            End Select
        End Function

        ''' <summary>The way a surface faces after turning by <paramref name="steps"/> eighths of a turn (positive toward the east of north: N, NE, E ...).</summary>
        Public Shared Function RotateExposure(exposure As Exposure, steps As Integer) As Exposure
            Return CType(((CInt(exposure) + steps) Mod 8 + 8) Mod 8, Exposure)
        End Function

        ''' <summary>The soil's thermal conductivity as a measure.</summary>
        Public Shared Function GetSoilKValue(soil As SoilType) As Measure(Of UnitThermalConductivity)
            Return SoilConductivity(soil) * UnitThermalConductivity.k_SI
        End Function

        ''' <summary>Depth of the water table below grade: 10 m normally, 2 m where shallow.</summary>
        Public Shared Function GetWaterTableDepth(waterTable As WaterTableType) As Measure(Of UnitLength)
            Return If(waterTable = WaterTableType.Shallow, 2.0, 10.0) * UnitLength.Meters
        End Function

        ''' <summary>
        ''' Works a room's floor, slab and basement losses out again from their present radiant
        ''' temperatures (after the panel design changed them) and updates the room's back losses.
        ''' </summary>
        Public Shared Sub UpdateRoomBackloss(rm As Room, building As CSABuilding)
            CalculateFloorLoss(rm, building)
        End Sub

        ''' <summary>
        ''' Slab edge loss factor F in W/(m·K) for the edge insulation (RSI): the ASHRAE perimeter
        ''' factors 1.26 uninsulated, 0.87 at RSI 0.88 (R-5), 0.69 at RSI 1.76 (R-10), 0.61 at
        ''' RSI 2.64 (R-15), straight lines between and constant past the last.
        ''' </summary>
        Public Shared Function SlabEdgeFactor(edgeInsulationRsi As Double) As Double
            Dim r() As Double = {0, 0.88, 1.76, 2.64}
            Dim f() As Double = {1.26, 0.87, 0.69, 0.61}
            If edgeInsulationRsi <= 0 Then Return f(0)
            For i = 1 To r.Length - 1
                If edgeInsulationRsi <= r(i) Then
                    Return f(i - 1) + (f(i) - f(i - 1)) * (edgeInsulationRsi - r(i - 1)) / (r(i) - r(i - 1))
                End If
            Next
            Return f(f.Length - 1)
        End Function

        ''' <summary>
        ''' Mean U factor of a wall from depth z1 to z2 below grade (m), the heat flowing along
        ''' circular paths through soil of conductivity k, in series with the wall's own resistance:
        ''' U = 2k / (π (z2 − z1)) · [ln(z2 + 2kR/π) − ln(z1 + 2kR/π)].
        ''' </summary>
        Public Shared Function BelowGradeWallU(z1 As Double, z2 As Double, soilK As Double, wallRsi As Double) As Double
            If z2 <= z1 Then Return 0
            Dim c As Double = 2 * soilK * wallRsi / Math.PI
            If c <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(wallRsi), "A basement wall needs a resistance.")
            Return 2 * soilK / (Math.PI * (z2 - z1)) * (Math.Log(z2 + c) - Math.Log(z1 + c))
        End Function

        ''' <summary>
        ''' Mean U factor of a basement floor of width w (m) at depth z (m) below grade:
        ''' U = 2k / (π w) · [ln(w/2 + z/2 + kR/π) − ln(z/2 + kR/π)].
        ''' </summary>
        Public Shared Function BasementFloorU(width As Double, depth As Double, soilK As Double, floorRsi As Double) As Double
            If width <= 0 Then Return 0
            Dim c As Double = soilK * floorRsi / Math.PI
            If depth / 2 + c <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(floorRsi), "A basement floor on grade needs a resistance.")
            Return 2 * soilK / (Math.PI * width) * (Math.Log(width / 2 + depth / 2 + c) - Math.Log(depth / 2 + c))
        End Function
#End Region

#Region "House"
        ''' <summary>
        ''' Computes every room's heat loss and the house's totals. Each room's results are replaced.
        ''' </summary>
        Public Shared Sub Calculate(building As CSABuilding)
            If building.DesignLocation Is Nothing Then Throw New InvalidOperationException("The house has no design location.")
            Dim rooms = building.Rooms
            Dim outdoor = SI.C(building.DesignLocation.OutdoorHeatingDesignTemp)
            Dim indoor = SI.C(building.IndoorHeatingTemp)

            ' Air: the house's natural air change rate and ventilation, shared by room volume.
            Dim totalVolume As Double = 0
            For Each rm In rooms
                If rm.IsHeated Then totalVolume += rm.Volume.ConvertTo(UnitVolume.Meters3)
            Next
            Dim ach = building.InfiltrationSettings.DesignAirChanges
            Dim houseFlowLs As Double = totalVolume * 1000.0 * ach / 3600.0
            Dim houseDeltaT = (indoor - outdoor) * UnitTemperatureDiff.Celcius
            building.VentilationHeating.TotalLoad = building.VentilationHeating.SensibleLoad(houseDeltaT)

            building.HeatLoss = New CSALoad
            For Each rm In rooms
                CalculateRoom(rm, building, If(totalVolume > 0, rm.Volume.ConvertTo(UnitVolume.Meters3) / totalVolume, 0), houseFlowLs)
                building.HeatLoss.Add(rm.HeatLoss)
            Next

            CalculateCooling(building, rooms, ach)

            With building.InfiltrationHeatLoss
                .Clear()
                .SensibleHeatloss = building.HeatLoss.Infiltration
                .InfiltrationFlowRate = houseFlowLs * UnitVolumetricFlowRate.Liters_Per_s
                .AirChanges = ach
            End With
            With building.InfiltrationHeatGain
                .Clear()
                .SensibleHeatloss = building.HeatGain.Infiltration
                .InfiltrationFlowRate = houseFlowLs * UnitVolumetricFlowRate.Liters_Per_s
                .AirChanges = ach
            End With
            Dim houseL = totalVolume * 1000.0
            building.VentilationHeating.AirChanges = If(houseL > 0, building.VentilationHeating.TotalFlowRate().ConvertTo(UnitVolumetricFlowRate.Liters_Per_s) * 3600.0 / houseL, 0)
            building.VentilationCooling.AirChanges = If(houseL > 0, building.VentilationCooling.TotalFlowRate().ConvertTo(UnitVolumetricFlowRate.Liters_Per_s) * 3600.0 / houseL, 0)
            CalculateAirFlows(building)
        End Sub

        Private Shared Sub CalculateRoom(rm As Room, building As CSABuilding, volumeShare As Double, houseFlowLs As Double)
            Dim result As New CSALoad With {.FloorArea = rm.Area}
            rm.HeatLoss = result
            If Not rm.IsHeated Then
                rm.InfiltrationLoss = UnitPower.Zero
                rm.VentilationLoss = UnitPower.Zero
                Return
            End If
            Dim ti = RoomTemp(rm, building)
            Dim tOut = SI.C(building.DesignLocation.OutdoorHeatingDesignTemp)

            ' Walls and their openings.
            Dim wallsW, windowsW, doorsW As Double
            For Each w In rm.Walls
                Dim cold = If(w.HeatingOverrideTemp Is Nothing, tOut, SI.C(w.HeatingOverrideTemp))
                Dim dt = If(w.IncludeHeating, ti - cold, 0)
                w.HeatLoss = SI.Power(SI.Conduction(SI.M2(w.NetArea), dt, SI.Rsi(w.Construction)))
                wallsW += SI.W(w.HeatLoss)
                For Each x In w.Windows
                    x.HeatLoss = SI.Power(SI.Conduction(SI.M2(x.Area), dt, SI.Rsi(x.Construction)))
                    windowsW += SI.W(x.HeatLoss)
                Next
                For Each x In w.Doors
                    x.HeatLoss = SI.Power(SI.Conduction(SI.M2(x.Area), dt, SI.Rsi(x.Construction)))
                    doorsW += SI.W(x.HeatLoss)
                Next
            Next
            result.AboveGradeWalls = SI.Power(wallsW)
            result.Windows = SI.Power(windowsW)
            result.Doors = SI.Power(doorsW)

            ' Ceilings and skylights.
            Dim ceilingW, skylightW As Double
            For Each c In rm.Ceilings
                Dim cold = If(c.HeatingOverrideTemp Is Nothing, tOut, SI.C(c.HeatingOverrideTemp))
                Dim dt = If(c.IncludeHeating AndAlso Not IsConditioned(c.SpaceAbove), ti - cold, 0)
                c.HeatLoss = SI.Power(SI.Conduction(SI.M2(c.NetArea), dt, SI.Rsi(c.Construction)))
                ceilingW += SI.W(c.HeatLoss)
                For Each s In c.Skylights
                    s.HeatLoss = SI.Power(SI.Conduction(SI.M2(s.Area), ti - tOut, SI.Rsi(s.Construction)))
                    skylightW += SI.W(s.HeatLoss)
                Next
            Next
            result.Ceiling = SI.Power(ceilingW)
            result.Skylights = SI.Power(skylightW)

            ' Floors, slab and basement.
            CalculateFloorLoss(rm, building)

            ' Air leakage and ventilation, by the room's share of the house volume.
            Dim roomFlow = (houseFlowLs * volumeShare) * UnitVolumetricFlowRate.Liters_Per_s
            Dim roomDt = (ti - tOut) * UnitTemperatureDiff.Celcius
            rm.InfiltrationLoss = HeatTransfer.AirSensible(roomFlow, roomDt)
            rm.VentilationLoss = SI.Power(SI.W(building.VentilationHeating.TotalLoad) * volumeShare)
            result.Infiltration = rm.InfiltrationLoss
            result.Ventilation = rm.VentilationLoss

            If rm.IsManual Then
                result.ManualLoad = rm.ManualHeatLoss
            End If

            ' Ducts outside the conditioned space lose a share of what the room needs.
            Dim ductFraction As Double = 0
            If rm.IsAirHeated AndAlso (rm.DuctLocation = DuctLocation.UnconditionedSpace OrElse rm.DuctLocation = DuctLocation.Attic) Then
                ductFraction = If(SI.Rsi(rm.DuctInsulation) > 0, InsulatedDuctLossFraction, BareDuctLossFraction)
            End If
            result.DuctLoad = SI.Power(ductFraction * (SI.W(result.TotalConductiveLessRadiantBackloss) + SI.W(result.Infiltration) + SI.W(result.Ventilation)))
            ' The added load joins the conductive loss after the ducts' share is taken.
            result.OtherLoad = If(rm.AdditionalHeatLoad, UnitPower.Zero)
        End Sub

        Private Shared Function RoomTemp(rm As Room, building As CSABuilding) As Double
            Return SI.C(If(rm.HeatingDesignTemperature, building.IndoorHeatingTemp))
        End Function

        Private Shared Function IsConditioned(space As SpaceCondition) As Boolean
            Return space = SpaceCondition.Conditioned OrElse space = SpaceCondition.ConditionedHeated
        End Function
#End Region

#Region "Cooling"
        ''' <summary>Sensible heat of an occupant, W.</summary>
        Public Const OccupantSensible As Double = 75
        ''' <summary>1 Btu/h·ft² in W/m².</summary>
        Private Const FluxSIPerIP As Double = 3.154591

        ''' <summary>Share of solar gain interior shading lets into the room.</summary>
        Public Shared Function ShadingFactor(shading As GlazingInteriorShading) As Double
            Select Case shading
                Case GlazingInteriorShading.Blinds, GlazingInteriorShading.RollerShades : Return 0.7
                Case GlazingInteriorShading.Drapes : Return 0.75
                Case GlazingInteriorShading.ReflectiveBlinds : Return 0.6
                Case Else : Return 1.0
            End Select
        End Function

        Private Shared Function Shgc(c As IBuildingConstruction) As Double
            Dim bc = TryCast(c, BuildingConstruction)
            Return If(bc Is Nothing, 0, bc.SHGC)
        End Function

        ''' <summary>
        ''' Cooling gains of the cooled rooms: conduction A·ΔT/R to the outdoor cooling temperature
        ''' (or the temperature given on the other side; floors only where one is given), glazing
        ''' solar gain A·SHGC·SHGF·shading by the way it faces, air leakage and ventilation by room
        ''' volume, occupants (75 W each, shared by floor area among rooms occupied at the peak) and
        ''' the latent gain (total/sensible factor − 1) × sensible. With no outdoor cooling
        ''' temperature the gains are zero.
        ''' </summary>
        Private Shared Sub CalculateCooling(building As CSABuilding, rooms As RoomCollection, ach As Double)
            building.HeatGain = New CSALoad With {.LatentGainMultiplier = building.LatentGainMultiplier, .IsGain = True}
            Dim tOutM = building.DesignLocation.OutdoorCoolingDesignTemp
            Dim cooledVolume As Double = 0
            Dim occupiedArea As Double = 0
            For Each rm In rooms
                If rm.IsCooled Then cooledVolume += rm.Volume.ConvertTo(UnitVolume.Meters3)
                If rm.IsCooled AndAlso rm.IsOccupiedAtPeakCooling Then occupiedArea += SI.M2(rm.Area)
            Next
            For Each rm In rooms
                Dim gain As New CSALoad With {.FloorArea = rm.Area, .LatentGainMultiplier = building.LatentGainMultiplier, .IsGain = True}
                rm.HeatGain = gain
                If Not rm.IsCooled OrElse tOutM Is Nothing Then Continue For
                Dim tOut = SI.C(tOutM)
                Dim ti = SI.C(If(rm.CoolingDesignTemperature, building.IndoorCoolingTemp))
                Dim wallsW, windowsW, doorsW, ceilingW, skylightW, floorW As Double
                For Each w In rm.Walls
                    Dim hot = If(w.CoolingOverrideTemp Is Nothing, tOut, SI.C(w.CoolingOverrideTemp))
                    Dim dt = If(w.IncludeCooling, hot - ti, 0)
                    w.HeatGain = SI.Power(SI.Conduction(SI.M2(w.NetArea), dt, SI.Rsi(w.Construction)))
                    wallsW += SI.W(w.HeatGain)
                    For Each x In w.Windows
                        Dim solar = If(w.IncludeCooling AndAlso Not w.IsPartition, SI.M2(x.Area) * Shgc(x.Construction) * ShadingFactor(x.InternalShading) *
                            ManualJ.JLoadCalculation.SolarHeatGainFactor(CType(CInt(x.Exposure), ManualJ.Fenestration.Exposure), False, False) * FluxSIPerIP, 0)
                        x.HeatGain = SI.Power(SI.Conduction(SI.M2(x.Area), dt, SI.Rsi(x.Construction)) + solar)
                        windowsW += SI.W(x.HeatGain)
                    Next
                    For Each x In w.Doors
                        x.HeatGain = SI.Power(SI.Conduction(SI.M2(x.Area), dt, SI.Rsi(x.Construction)))
                        doorsW += SI.W(x.HeatGain)
                    Next
                Next
                For Each c In rm.Ceilings
                    Dim hot = If(c.CoolingOverrideTemp Is Nothing, tOut, SI.C(c.CoolingOverrideTemp))
                    Dim dt = If(c.IncludeCooling AndAlso Not IsConditioned(c.SpaceAbove), hot - ti, 0)
                    c.HeatGain = SI.Power(SI.Conduction(SI.M2(c.NetArea), dt, SI.Rsi(c.Construction)))
                    ceilingW += SI.W(c.HeatGain)
                    For Each s In c.Skylights
                        Dim solar = SI.M2(s.Area) * Shgc(s.Construction) * ShadingFactor(s.InternalShading) *
                            ManualJ.JLoadCalculation.SolarHeatGainFactor(CType(CInt(s.Exposure), ManualJ.Fenestration.Exposure), s.Tilt < 30, False) * FluxSIPerIP
                        s.HeatGain = SI.Power(SI.Conduction(SI.M2(s.Area), tOut - ti, SI.Rsi(s.Construction)) + solar)
                        skylightW += SI.W(s.HeatGain)
                    Next
                Next
                For Each f In rm.Floors
                    Dim watts As Double = 0
                    If f.IncludeCooling AndAlso f.CoolingOverrideTemp IsNot Nothing Then
                        watts = SI.Conduction(SI.M2(f.Area), SI.C(f.CoolingOverrideTemp) - ti, SI.Rsi(f.Construction))
                    End If
                    f.HeatGain = SI.Power(watts)
                    floorW += watts
                Next
                Dim share = If(cooledVolume > 0, rm.Volume.ConvertTo(UnitVolume.Meters3) / cooledVolume, 0)
                Dim dtAir = (tOut - ti) * UnitTemperatureDiff.Celcius
                Dim flow = (cooledVolume * 1000.0 * ach / 3600.0 * share) * UnitVolumetricFlowRate.Liters_Per_s
                With gain
                    .AboveGradeWalls = SI.Power(wallsW)
                    .Windows = SI.Power(windowsW)
                    .Doors = SI.Power(doorsW)
                    .Ceiling = SI.Power(ceilingW)
                    .Skylights = SI.Power(skylightW)
                    .ExposedFloors = SI.Power(floorW)
                    .Infiltration = If(tOut > ti, HeatTransfer.AirSensible(flow, dtAir), UnitPower.Zero)
                    .Ventilation = If(tOut > ti, SI.Power(SI.W(building.VentilationCooling.SensibleLoad(dtAir)) * share), UnitPower.Zero)
                    If rm.IsOccupiedAtPeakCooling AndAlso occupiedArea > 0 Then
                        .InternalLoad = SI.Power(OccupantSensible * building.NumOfPersons * SI.M2(rm.Area) / occupiedArea)
                    End If
                    If building.LatentGainMultiplier > 1 Then .LatentGain = SI.Power(SI.W(.TotalSensible) * (building.LatentGainMultiplier - 1))
                End With
                building.HeatGain.Add(gain)
            Next
        End Sub
#End Region

#Region "Floors"
        ''' <summary>
        ''' Computes the room's floors over spaces below, its slab and its basement, and puts them
        ''' in the room's result: floors with no tubing under ExposedFloors, foundation floors and
        ''' basement walls under Foundation, and the radiant back losses out of the house and into
        ''' rooms below.
        ''' </summary>
        Public Shared Sub CalculateFloorLoss(rm As Room, building As CSABuilding)
            Dim ti = RoomTemp(rm, building)
            Dim tOut = SI.C(building.DesignLocation.OutdoorHeatingDesignTemp)
            Dim exposedW, radiantExternalW, radiantInternalW As Double
            For Each f In rm.Floors
                Dim watts As Double = 0
                If f.IncludeHeating AndAlso Not IsConditioned(f.SpaceBelow) Then
                    Dim cold = If(f.OverrideHeatingTempBelow Is Nothing, tOut, SI.C(f.OverrideHeatingTempBelow))
                    If f.IsRadiantHeated Then
                        Dim warm = If(f.RadiantTemperature Is Nothing, ti, SI.C(f.RadiantTemperature))
                        Dim r = If(SI.Rsi(f.RvBelowTubing) > 0, SI.Rsi(f.RvBelowTubing), SI.Rsi(f.Construction))
                        watts = SI.Conduction(SI.M2(f.Area), warm - cold, r)
                    Else
                        watts = SI.Conduction(SI.M2(f.Area), ti - cold, SI.Rsi(f.Construction))
                    End If
                End If
                f.HeatLoss = SI.Power(watts)
                If Not f.IsRadiantHeated Then
                    exposedW += watts
                ElseIf f.IsInternalPartition Then
                    radiantInternalW += watts
                Else
                    radiantExternalW += watts
                End If
            Next

            CalculateSlabFloor(rm, building)
            CalculateBasementLoss(rm, building)

            With rm.HeatLoss
                .ExposedFloors = SI.Power(exposedW)
                .Foundation = SI.Power(SI.W(rm.SlabFloor.NonHeatedLoss) + SI.W(rm.BasementFloor.NonHeatedFloorLoss) + SI.W(rm.BasementFloor.WallLoss))
                .FloorRadiantPanelLossInternal = SI.Power(radiantInternalW)
                .FloorRadiantPanelLossExternal = SI.Power(radiantExternalW + SI.W(rm.SlabFloor.HeatedPanelBackLoss) + SI.W(rm.BasementFloor.HeatedFloorBackloss))
            End With
        End Sub

        ''' <summary>
        ''' Slab on grade edge loss F·P·ΔT against the outdoor design temperature. The heated part
        ''' (its share of the exposed edge) is at the slab temperature, with the panel's own
        ''' insulation added to the edge insulation; the rest is at room temperature.
        ''' </summary>
        Public Shared Sub CalculateSlabFloor(rm As Room, building As CSABuilding)
            Dim slab = rm.SlabFloor
            If slab Is Nothing Then Return
            Dim p = SI.M(slab.ExposedLength)
            If SI.M2(slab.Area) <= 0 OrElse p <= 0 Then
                slab.NonHeatedLoss = UnitPower.Zero
                slab.HeatedPanelBackLoss = UnitPower.Zero
                Return
            End If
            Dim ti = RoomTemp(rm, building)
            Dim tOut = SI.C(building.DesignLocation.OutdoorHeatingDesignTemp)
            Dim edgeRsi = If(slab.SlabSettings Is Nothing, 0, SI.Rsi(slab.SlabSettings.EdgeInsulation))
            Dim heated = slab.EffectiveHeatedPortion
            slab.NonHeatedLoss = SI.Power(Math.Max(0, SlabEdgeFactor(edgeRsi) * p * (1 - heated) * (ti - tOut)))
            If heated > 0 Then
                Dim tSlab = If(slab.SlabTemperature Is Nothing, ti, SI.C(slab.SlabTemperature))
                Dim f = SlabEdgeFactor(edgeRsi + SI.Rsi(slab.AdditionalRadiantPanelInsulation))
                slab.HeatedPanelBackLoss = SI.Power(Math.Max(0, f * p * heated * (tSlab - tOut)))
            Else
                slab.HeatedPanelBackLoss = UnitPower.Zero
            End If
        End Sub

        ''' <summary>
        ''' Basement losses. The wall below grade loses U·A·(Ti − Tsoil) with U the ground path
        ''' mean from grade to the floor depth (insulated down to the insulation depth, bare below); the wall above grade loses A·(Ti − Tout)/R. The floor
        ''' loses U·A·(T − Tsoil) with U for a width of 4·area/exposed length (a square room's side
        ''' where no edge is exposed), its heated part at the slab temperature. A shallow water table
        ''' wets the soil under the floor (high conductivity).
        ''' </summary>
        Public Shared Sub CalculateBasementLoss(rm As Room, building As CSABuilding)
            Dim b = rm.BasementFloor
            If b Is Nothing Then Return
            Dim area = SI.M2(b.Area)
            If area <= 0 Then
                b.WallLoss = UnitPower.Zero
                b.NonHeatedFloorLoss = UnitPower.Zero
                b.HeatedFloorBackloss = UnitPower.Zero
                Return
            End If
            Dim ti = RoomTemp(rm, building)
            Dim tOut = SI.C(building.DesignLocation.OutdoorHeatingDesignTemp)
            Dim tSoil = If(building.DesignLocation.MeanSoilTemp Is Nothing, tOut, SI.C(building.DesignLocation.MeanSoilTemp))
            Dim k = SoilConductivity(building.SoilType)
            Dim depth = Math.Max(0, SI.M(b.DepthBelowGrade))
            Dim aboveGrade = Math.Max(0, SI.M(b.TotalHeight) - depth)
            Dim p = SI.M(b.ExposedLength)
            Dim wallInsulation = If(b.Settings Is Nothing, 0, SI.Rsi(b.Settings.WallInsulation))
            Dim floorInsulation = If(b.Settings Is Nothing, 0, SI.Rsi(b.Settings.FloorInsulation))

            Dim wallRsi = wallInsulation + ConcreteWallRsi + InsideFilmRsi
            Dim bareRsi = ConcreteWallRsi + InsideFilmRsi
            ' The insulation runs from grade to its depth (the full depth where none is given); below it the wall is bare.
            Dim insulatedTo = If(b.Settings Is Nothing OrElse b.Settings.InsulationDepth Is Nothing, depth, Math.Min(depth, Math.Max(0, SI.M(b.Settings.InsulationDepth))))
            Dim belowW = (BelowGradeWallU(0, insulatedTo, k, wallRsi) * insulatedTo + BelowGradeWallU(insulatedTo, depth, k, bareRsi) * (depth - insulatedTo)) * p * Math.Max(0, ti - tSoil)
            Dim aboveW = SI.Conduction(p * aboveGrade, ti - tOut, wallRsi + OutsideFilmRsi)
            b.WallLoss = SI.Power(belowW + aboveW)

            Dim floorK = If(building.WaterTable = WaterTableType.Shallow, SoilConductivity(SoilType.HighConductivity), k)
            Dim width = If(p > 0, 4 * area / p, Math.Sqrt(area))
            Dim u = BasementFloorU(width, depth, floorK, floorInsulation + ConcreteFloorRsi)
            Dim heated = b.EffectiveHeatedPortion
            b.NonHeatedFloorLoss = SI.Power(u * area * (1 - heated) * Math.Max(0, ti - tSoil))
            If heated > 0 Then
                Dim tSlab = If(b.SlabTemperature Is Nothing, ti, SI.C(b.SlabTemperature))
                Dim uHeated = BasementFloorU(width, depth, floorK, floorInsulation + ConcreteFloorRsi + SI.Rsi(b.AdditionalRadiantPanelInsulation))
                b.HeatedFloorBackloss = SI.Power(uHeated * area * heated * Math.Max(0, tSlab - tSoil))
            Else
                b.HeatedFloorBackloss = UnitPower.Zero
            End If
        End Sub
#End Region
    End Class
End Namespace
