Imports Belderio.Units
Imports Belderio.HeatLoss.ManualJ.DuctLoads

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' Manual J room by room loads, in IP units. Heating: conduction U·A·HTD through walls,
    ''' openings, ceilings and floors (to the temperature on the other side where it is given);
    ''' slab edges F·P·HTD; below grade walls and basement floors along the ground heat flow paths;
    ''' air leakage 1.1·ACF·CFM·HTD plus humidification 0.68·ACF·CFM·Δgr. Cooling: conduction
    ''' U·A·CTD, glazing solar gain A·SHGC·SHGF·shading, internal gains (people 230 Btu/h sensible and 200 latent each, plants, appliances)
    ''' and air leakage 1.1·ACF·CFM·CTD sensible and 0.68·ACF·CFM·Δgr latent. ACF is the air
    ''' density ratio at the site's elevation.
    ''' </summary>
    Public NotInheritable Class JLoadCalculation
        Private Sub New()
        End Sub

#Region "Constants"
        ''' <summary>Sensible heat of people, Btu/h each.</summary>
        Public Const PersonSensible As Double = 230
        ''' <summary>Latent heat of people, Btu/h each.</summary>
        Public Const PersonLatent As Double = 200
        ''' <summary>1 Btu/h·ft·°F in W/m·K.</summary>
        Private Const EdgeFactorSIPerIP As Double = 1.730735

        ''' <summary>Air density ratio at an elevation (standard atmosphere): (1 − 6.8754e-6·ft)^5.2559.</summary>
        Public Shared Function AltitudeCorrection(elevation As Measure(Of UnitLength)) As Double
            If elevation Is Nothing Then Return 1.0
            Return Math.Pow(1 - 0.0000068754 * elevation.ConvertTo(UnitLength.Feet), 5.2559)
        End Function

        ''' <summary>Soil conductivity, Btu/h·ft·°F.</summary>
        Public Shared Function SoilConductivity(soil As JSoilType) As Double
            Select Case soil
                Case JSoilType.Light : Return 0.5
                Case JSoilType.Heavy : Return 1.27
                Case Else : Return 0.8
            End Select
        End Function

        ''' <summary>
        ''' Peak solar heat gain through clear glass at about 40° N, Btu/h·ft², by the way the glass
        ''' faces; skylights (near horizontal) take the horizontal value. Fall values are for the low sun.
        ''' </summary>
        Public Shared Function SolarHeatGainFactor(exposure As Fenestration.Exposure, horizontal As Boolean, fall As Boolean) As Double
            If horizontal OrElse exposure = Fenestration.Exposure.Skylight Then Return If(fall, 200, 246)
            Dim summer() As Double = {34, 180, 216, 170, 109, 170, 216, 180}
            Dim autumn() As Double = {25, 110, 185, 210, 200, 210, 185, 110}
            Return If(fall, autumn, summer)(CInt(exposure))
        End Function

        ''' <summary>Share of solar gain interior shading lets into the room.</summary>
        Public Shared Function ShadingFactor(shading As Fenestration.InternalShading) As Double
            Select Case shading
                Case Fenestration.InternalShading.InsectScreen : Return 0.8
                Case Fenestration.InternalShading.Blinds : Return 0.7
                Case Fenestration.InternalShading.Drapes : Return 0.75
                Case Else : Return 1.0
            End Select
        End Function
#End Region

#Region "House"
        ''' <summary>
        ''' Works out every room's load and the house's air leakage. Where the house may be turned
        ''' for the largest cooling load, every surface's exposure is turned by the eighth of a turn
        ''' that gives the largest sensible gain, and that orientation is kept.
        ''' </summary>
        Public Shared Sub Calculate(building As JBuilding)
            If building.LocationData.HeatingDryBulb Is Nothing Then Throw New InvalidOperationException("The site has no heating design temperature.")
            If building.AutoRotationForMaxSolarGain Then
                Dim best As Integer = 0
                Dim bestGain As Double = Double.MinValue
                For eighth = 0 To 7
                    Rotate(building, If(eighth = 0, 0, 1))
                    CalculateRooms(building)
                    Dim gain = building.ZoneLoad().Summer.HeatGain.ConvertTo(UnitPower.Btu_per_Hour)
                    If gain > bestGain + 0.000001 Then
                        bestGain = gain
                        best = eighth
                    End If
                Next
                ' After eight turns the house faces as it started; turn it to the best one.
                Rotate(building, 1 + best)
            End If
            CalculateRooms(building)
            CheckInputs(building)
        End Sub

        ''' <summary>
        ''' Flags what the designer should know: rooms with no floor area (error), cooling with no
        ''' outdoor cooling temperature, glazing of cooled rooms with no SHGC, and glazing gain
        ''' without adequate exposure diversity (warnings).
        ''' </summary>
        Private Shared Sub CheckInputs(b As JBuilding)
            b.Flags.Clear()
            Dim anyCooled = False
            For Each r In b.AllRooms
                Dim name = If(String.IsNullOrEmpty(r.Name), "(unnamed room)", r.Name)
                If (r.IsHeated OrElse r.IsCooled) AndAlso Ft2(r.Area) <= 0 Then b.Flags.Add(New JFlag(name, name & " has no floor area.", Library.ErrorSeverity.Err))
                If r.IsCooled Then
                    anyCooled = True
                    Dim glass = r.Windows.Cast(Of JSurface).Concat(r.Skylights.Cast(Of JSurface))
                    If glass.Any(Function(g) Shgc(g.Construction) <= 0) Then b.Flags.Add(New JFlag(name, name & " has glazing with no solar heat gain coefficient; its sun gain is left out.", Library.ErrorSeverity.Warning))
                End If
            Next
            If anyCooled AndAlso b.LocationData.CoolingDryBulb Is Nothing Then
                b.Flags.Add(New JFlag("House", "The location has no cooling design temperature; cooling conduction and air loads are zero.", Library.ErrorSeverity.Warning))
            End If
            If anyCooled AndAlso Not b.ZoneLoad().PeakCoolingSeasonLoad.IsAED Then
                b.Flags.Add(New JFlag("House", "The glazing gain lacks adequate exposure diversity: its afternoon peak exceeds 1.3 times its daily average.", Library.ErrorSeverity.Warning))
            End If
        End Sub

        Private Shared Sub Rotate(building As JBuilding, eighths As Integer)
            Dim steps = eighths Mod 8
            If steps = 0 Then Return
            For Each r In building.AllRooms
                For Each w In r.Walls
                    w.Exposure = Turn(w.Exposure, steps)
                    For Each x In w.Windows
                        x.Exposure = Turn(x.Exposure, steps)
                    Next
                    For Each x In w.Doors
                        x.Exposure = Turn(x.Exposure, steps)
                    Next
                Next
                For Each w In r.BelowGradeWalls
                    w.Exposure = Turn(w.Exposure, steps)
                Next
                For Each s In r.Skylights
                    s.Exposure = Turn(s.Exposure, steps)
                Next
            Next
        End Sub

        Private Shared Function Turn(e As Fenestration.Exposure, steps As Integer) As Fenestration.Exposure
            Return CType((CInt(e) + steps) Mod 8, Fenestration.Exposure)
        End Function

        Private Shared Sub CalculateRooms(building As JBuilding)
            Dim rooms = building.AllRooms
            Dim cooledArea As Double = 0
            For Each r In rooms
                If r.IsCooled Then cooledArea += r.Area.ConvertTo(UnitArea.Feet2)
            Next
            Dim winter As New JAirLoad
            Dim summer As New JAirLoad
            Dim wS, wL, wF, sS, sL, sF As Double
            Dim totalVolume = rooms.Sum(Function(x) x.Volume.ConvertTo(UnitVolume.Feet3))
            Dim achW = building.Infiltration.DesignAirChanges(totalVolume, True)
            Dim achS = building.Infiltration.DesignAirChanges(totalVolume, False)
            For Each r In rooms
                ' Internal gains: the house's block shared by floor area, the room's own, or the
                ' house's occupants shared by floor area (230 / 200 Btu/h each).
                Dim share = If(r.IsCooled AndAlso cooledArea > 0, r.Area.ConvertTo(UnitArea.Feet2) / cooledArea, 0)
                Dim gainS, gainL As Double
                If building.InternalLoadsMode = JLoadScope.Block Then
                    gainS = building.InternalLoadsBlock.TotalSensible.ConvertTo(UnitPower.Btu_per_Hour) * share
                    gainL = building.InternalLoadsBlock.TotalLatent.ConvertTo(UnitPower.Btu_per_Hour) * share
                ElseIf r.InternalLoads IsNot Nothing Then
                    gainS = r.InternalLoads.TotalSensible.ConvertTo(UnitPower.Btu_per_Hour)
                    gainL = r.InternalLoads.TotalLatent.ConvertTo(UnitPower.Btu_per_Hour)
                Else
                    Dim people As Double = If(r.Occupants > 0, r.Occupants, building.NumOccupants * share)
                    gainS = people * PersonSensible
                    gainL = people * PersonLatent
                End If
                CalculateRoom(r, building, gainS, gainL, achW, achS)
                wS += r.InfiltrationWinter.Sensible.ConvertTo(UnitPower.Btu_per_Hour)
                wL += r.InfiltrationWinter.Latent.ConvertTo(UnitPower.Btu_per_Hour)
                wF += r.InfiltrationWinter.NetFlow.ConvertTo(UnitVolumetricFlowRate.CFM)
                sS += r.InfiltrationSummer.Sensible.ConvertTo(UnitPower.Btu_per_Hour)
                sL += r.InfiltrationSummer.Latent.ConvertTo(UnitPower.Btu_per_Hour)
                sF += r.InfiltrationSummer.NetFlow.ConvertTo(UnitVolumetricFlowRate.CFM)
            Next
            building.InfiltrationWinter = New JAirLoad With {.Sensible = wS * UnitPower.Btu_per_Hour, .Latent = wL * UnitPower.Btu_per_Hour, .NetFlow = wF * UnitVolumetricFlowRate.CFM}
            building.InfiltrationSummer = New JAirLoad With {.Sensible = sS * UnitPower.Btu_per_Hour, .Latent = sL * UnitPower.Btu_per_Hour, .NetFlow = sF * UnitVolumetricFlowRate.CFM}
            ' The fall condition uses the summer design temperatures.
            building.InfiltrationFall = New JAirLoad With {.Sensible = sS * UnitPower.Btu_per_Hour, .Latent = sL * UnitPower.Btu_per_Hour, .NetFlow = sF * UnitVolumetricFlowRate.CFM}
            Dim houseVolume = rooms.Sum(Function(r) r.Volume.ConvertTo(UnitVolume.Feet3))
            If houseVolume > 0 Then
                building.InfiltrationWinter.NetAirChanges = (wF * 60 / houseVolume) * UnitRate.PerHour
                building.InfiltrationSummer.NetAirChanges = (sF * 60 / houseVolume) * UnitRate.PerHour
                building.InfiltrationFall.NetAirChanges = building.InfiltrationSummer.NetAirChanges
            End If
            CalculateVentilation(building)
            CalculateDucts(building)
            EquipmentLoads(building)
            SupplyAir(building)
        End Sub

        ''' <summary>
        ''' Loads of the equipment itself, shared by floor area: the blower motor's heat (where
        ''' included) among the cooled rooms, the air an atmospheric burner draws (where there is
        ''' one) among the heated rooms.
        ''' </summary>
        Private Shared Sub EquipmentLoads(b As JBuilding)
            Dim rooms = b.AllRooms
            Dim cooledArea = rooms.Where(Function(r) r.IsCooled).Sum(Function(r) Ft2(r.Area))
            Dim heatedArea = rooms.Where(Function(r) r.IsHeated).Sum(Function(r) Ft2(r.Area))
            Dim blower = If(b.CoolingSystem.IncludeBlowerPower AndAlso b.CoolingSystem.BlowerPower IsNot Nothing, b.CoolingSystem.BlowerPower.ConvertTo(UnitPower.Btu_per_Hour), 0)
            Dim combustion = If(b.HeatingSystem.AtmosphericCombustion AndAlso b.HeatingSystem.AtmosphericCombustionLoad IsNot Nothing, b.HeatingSystem.AtmosphericCombustionLoad.ConvertTo(UnitPower.Btu_per_Hour), 0)
            For Each r In rooms
                If r.IsCooled AndAlso cooledArea > 0 AndAlso blower > 0 Then
                    r.ZoneLoad.Summer.AddPart("Blower", blower * Ft2(r.Area) / cooledArea)
                    r.ZoneLoad.Fall.AddPart("Blower", blower * Ft2(r.Area) / cooledArea)
                End If
                If r.IsHeated AndAlso heatedArea > 0 AndAlso combustion > 0 Then
                    r.ZoneLoad.Winter.Other_Sensible = Btuh(r.ZoneLoad.Winter.Other_Sensible.ConvertTo(UnitPower.Btu_per_Hour) + combustion * Ft2(r.Area) / heatedArea)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Each forced air room's supply air: its sensible load over 1.1 × ACF × the supply
        ''' temperature difference (the system's, else a 50 °F rise heating and a 20 °F drop cooling).
        ''' </summary>
        Private Shared Sub SupplyAir(b As JBuilding)
            Dim acf = AltitudeCorrection(b.LocationData.Elevation)
            Dim dh = If(b.HeatingSystem.DesignDeltaT Is Nothing, 50.0, b.HeatingSystem.DesignDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit))
            Dim dc = If(b.CoolingSystem.DesignDeltaT Is Nothing, 20.0, b.CoolingSystem.DesignDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit))
            For Each r In b.AllRooms
                Dim h = If(r.IsHeated AndAlso r.AirHeated AndAlso dh > 0, r.ZoneLoad.Winter.TotalSensibleLessRadiantLoad.ConvertTo(UnitPower.Btu_per_Hour) / (1.1 * acf * dh), 0)
                Dim c = If(r.IsCooled AndAlso r.AirCooled AndAlso dc > 0, r.ZoneLoad.PeakCoolingSeasonLoad.HeatGain.ConvertTo(UnitPower.Btu_per_Hour) / (1.1 * acf * dc), 0)
                r.EstimatedHeatingCFM = h * UnitVolumetricFlowRate.CFM
                r.EstimatedCoolingCFM = c * UnitVolumetricFlowRate.CFM
            Next
        End Sub

        ''' <summary>
        ''' Duct losses and gains of each duct system: supply ducts of 27 % and return ducts of 5 %
        ''' of the floor served (or the areas entered), R = insulation + 0.7 film. The spaces ducts
        ''' run in sit a share of the design temperature difference from indoors (winter: attic
        ''' and open crawl 1, closed crawl and under slab 0.5, unconditioned basement 0.25; summer:
        ''' attic its rise above outdoors plus CTD, open crawl 0.5, closed crawl 0.25 of CTD, below
        ''' grade 0). Conduction A·ΔT/R and leakage 1.08·f·CFM·ΔT of the supply (at the discharge
        ''' temperature, 20 °F below indoors in summer) and of the return, with the system air
        ''' from the load served; the humid air drawn into the return adds 0.68·f·CFM·Δgr. Each
        ''' forced air room served takes the system's loss as the same share of its own load.
        ''' </summary>
        Private Shared Sub CalculateDucts(b As JBuilding)
            Dim htd = b.HTD.ConvertTo(UnitTemperatureDiff.Fahernheit)
            Dim ctd = Math.Max(0, b.CTD.ConvertTo(UnitTemperatureDiff.Fahernheit))
            Dim ti = F(b.HeatingDesignTemp)
            For Each ds In b.DuctSystems
                Dim st = ds.DuctSettings
                Dim rooms = ds.Rooms
                Dim floorArea = rooms.Sum(Function(r) Ft2(r.Area))
                Dim areaS = If(st.IsSupplyAreaOverridden, Ft2(st.SupplyArea), 0.27 * floorArea)
                Dim areaR = If(st.IsReturnAreaOverridden, Ft2(st.ReturnArea), 0.05 * floorArea)
                Dim rDuct = RIP(st.DuctInsulation) + 0.7
                Dim rise = If(st.AtticConstruction Is Nothing, 0, st.AtticConstruction.SummerTempRise)
                Dim sp = st.SupplyDuctPercents, rp = st.ReturnDuctPercents
                Dim WinterShare = Function(p As JDuctPercents) (p.AtticPercent + p.OpenCrawlPercent + 0.5 * p.ClosedCrawlPercent + 0.5 * p.SupplyUnderSlabPercent + 0.25 * p.BasementClosedCrawlPercent) / 100
                Dim SummerExcess = Function(p As JDuctPercents) (p.AtticPercent * (ctd + rise) + p.OpenCrawlPercent * 0.5 * ctd + p.ClosedCrawlPercent * 0.25 * ctd) / 100
                Dim Outside = Function(p As JDuctPercents) Math.Max(0, 100 - p.ConditionedPercent) / 100
                Dim fS = If(st.DuctLeakage Is Nothing, 0, st.DuctLeakage.SupplyFraction)
                Dim fR = If(st.DuctLeakage Is Nothing, 0, st.DuctLeakage.ReturnFraction)

                ' Winter.
                Dim heated = rooms.Where(Function(r) r.IsHeated AndAlso r.AirHeated).ToList
                Dim qHeat = heated.Sum(Function(r) r.ZoneLoad.Winter.TotalSensibleLessRadiantLoad.ConvertTo(UnitPower.Btu_per_Hour))
                Dim rise_h = Math.Max(1, F(st.HeatingDischargeTemp) - ti)
                Dim cfmH = qHeat / (1.08 * rise_h)
                Dim dSupplyW = Outside(sp) * rise_h + WinterShare(sp) * htd
                Dim dReturnW = WinterShare(rp) * htd
                Dim lossW = areaS / rDuct * dSupplyW + areaR / rDuct * dReturnW + 1.08 * cfmH * (fS * dSupplyW + fR * dReturnW)
                Dim saa = If(floorArea > 0, areaS / (0.27 * floorArea), 0)
                ds.WinterResults = New JDuctResults With {.DuctLoad = Btuh(lossW), .HeatLossFactor = If(qHeat > 0, lossW / qHeat, 0), .Ks = fS, .Kr = fR, .SAA = saa,
                                                          .SupplySurfaceArea = areaS * UnitArea.Feet2, .ReturnSurfaceArea = areaR * UnitArea.Feet2}
                For Each r In heated
                    Dim own = r.ZoneLoad.Winter.TotalSensibleLessRadiantLoad.ConvertTo(UnitPower.Btu_per_Hour)
                    r.ZoneLoad.Winter.DuctLoad_Sensible = Btuh(own * ds.WinterResults.HeatLossFactor)
                Next

                ' Summer and fall.
                Dim cooled = rooms.Where(Function(r) r.IsCooled AndAlso r.AirCooled).ToList
                Dim cooledArea = cooled.Sum(Function(r) Ft2(r.Area))
                For Each fall In {False, True}
                    Dim season = Function(r As JRoom) If(fall, r.ZoneLoad.Fall, r.ZoneLoad.Summer)
                    Dim qCool = cooled.Sum(Function(r) season(r).HeatGain.ConvertTo(UnitPower.Btu_per_Hour))
                    Dim cfmC = qCool / (1.08 * 20)
                    Dim dSupplyS = Outside(sp) * 20 + SummerExcess(sp)
                    Dim dReturnS = SummerExcess(rp)
                    Dim gain = areaS / rDuct * dSupplyS + areaR / rDuct * dReturnS + 1.08 * cfmC * (fS * dSupplyS + fR * dReturnS)
                    Dim latent = 0.68 * cfmC * fR * Outside(rp) * Math.Max(0, b.CoolingGrainsDifference_Summer)
                    Dim res As New JDuctResults With {.DuctLoad = Btuh(gain), .SensibleFactor = If(qCool > 0, gain / qCool, 0), .LatentGain = Btuh(latent),
                                                      .Ks = fS, .Kr = fR, .SAA = saa, .LGA = If(qCool > 0, latent / qCool, 0),
                                                      .SupplySurfaceArea = areaS * UnitArea.Feet2, .ReturnSurfaceArea = areaR * UnitArea.Feet2}
                    If fall Then ds.FallResults = res Else ds.SummerResults = res
                    For Each r In cooled
                        Dim z = season(r)
                        Dim own = z.HeatGain.ConvertTo(UnitPower.Btu_per_Hour)
                        z.AddPart("DuctLoad_Sensible", own * res.SensibleFactor)
                        If cooledArea > 0 Then z.AddLatent("DuctLoad", latent * Ft2(r.Area) / cooledArea)
                    Next
                Next
            Next
        End Sub

        ''' <summary>
        ''' Ventilation: the default rate is 0.01 CFM per ft² of floor plus 7.5 CFM per occupant
        ''' (at least one), or the code's fresh air requirement where larger; a ventilation set to use
        ''' the default runs at it. The heating load of
        ''' the outdoor air (humidification only where included) is shared among heated rooms and
        ''' the summer load among cooled rooms, by floor area. The fall condition uses the summer
        ''' design temperatures.
        ''' </summary>
        Private Shared Sub CalculateVentilation(b As JBuilding)
            Dim rooms = b.AllRooms
            Dim floorArea = rooms.Sum(Function(r) Ft2(r.Area))
            Dim volume = rooms.Sum(Function(r) r.Volume.ConvertTo(UnitVolume.Feet3)) * UnitVolume.Feet3
            Dim codeRate = b.CodeFreshAirRequirements.RequiredFlow(volume).ConvertTo(UnitVolumetricFlowRate.CFM)
            Dim defaultRate = Math.Max(0.01 * floorArea + 7.5 * Math.Max(1, b.NumOccupants), codeRate) * UnitVolumetricFlowRate.CFM
            Dim acf = AltitudeCorrection(b.LocationData.Elevation)
            Dim hv = b.HeatingSystem.Ventilation
            Dim cv = b.CoolingSystem.Ventilation
            hv.DefaultVentilationRate = defaultRate
            cv.DefaultVentilationRate = defaultRate
            If hv.UseDefaultVentilation Then hv.Rate = defaultRate
            If cv.UseDefaultVentilation Then cv.Rate = defaultRate
            hv.Load = hv.AirLoad(b.HTD.ConvertTo(UnitTemperatureDiff.Fahernheit), If(b.HeatingSystem.IncludeHumidification, b.HeatingGrainsDifference_Winter, 0), acf)
            b.HeatingSystem.HumidityLoad = If(b.HeatingSystem.IncludeHumidification, Btuh(hv.Load.Latent.ConvertTo(UnitPower.Btu_per_Hour) + b.InfiltrationWinter.Latent.ConvertTo(UnitPower.Btu_per_Hour)), UnitPower.Zero)
            cv.LoadSummer = cv.AirLoad(b.CTD.ConvertTo(UnitTemperatureDiff.Fahernheit), b.CoolingGrainsDifference_Summer, acf)
            cv.LoadFall = cv.AirLoad(b.CTD.ConvertTo(UnitTemperatureDiff.Fahernheit), b.CoolingGrainsDifference_Summer, acf)

            Dim heatedArea = rooms.Where(Function(r) r.IsHeated).Sum(Function(r) Ft2(r.Area))
            Dim cooledArea = rooms.Where(Function(r) r.IsCooled).Sum(Function(r) Ft2(r.Area))
            For Each r In rooms
                Dim hShare = If(r.IsHeated AndAlso heatedArea > 0, Ft2(r.Area) / heatedArea, 0)
                Dim cShare = If(r.IsCooled AndAlso cooledArea > 0, Ft2(r.Area) / cooledArea, 0)
                r.VentilationWinter = New JAirLoad With {
                    .Sensible = Btuh(hv.Load.Sensible.ConvertTo(UnitPower.Btu_per_Hour) * hShare),
                    .Latent = Btuh(hv.Load.Latent.ConvertTo(UnitPower.Btu_per_Hour) * hShare),
                    .NetFlow = (hv.Load.NetFlow.ConvertTo(UnitVolumetricFlowRate.CFM) * hShare) * UnitVolumetricFlowRate.CFM}
                r.ZoneLoad.Winter.Ventilation_Sensible = r.VentilationWinter.Sensible
                r.ZoneLoad.Winter.Humidity = Btuh(r.ZoneLoad.Winter.Humidity.ConvertTo(UnitPower.Btu_per_Hour) + r.VentilationWinter.Latent.ConvertTo(UnitPower.Btu_per_Hour))
                r.ZoneLoad.Summer.AddPart("Ventilation_Sensible", cv.LoadSummer.Sensible.ConvertTo(UnitPower.Btu_per_Hour) * cShare)
                r.ZoneLoad.Summer.AddLatent("Ventilation", cv.LoadSummer.Latent.ConvertTo(UnitPower.Btu_per_Hour) * cShare)
                r.ZoneLoad.Fall.AddPart("Ventilation_Sensible", cv.LoadFall.Sensible.ConvertTo(UnitPower.Btu_per_Hour) * cShare)
                r.ZoneLoad.Fall.AddLatent("Ventilation", cv.LoadFall.Latent.ConvertTo(UnitPower.Btu_per_Hour) * cShare)
            Next
        End Sub
#End Region

#Region "Room"
        Private Shared Function F(t As Measure(Of UnitTemperature)) As Double
            Return t.ConvertTo(UnitTemperature.Fahernheit)
        End Function

        Private Shared Function Ft2(a As Measure(Of UnitArea)) As Double
            If a Is Nothing Then Return 0
            Return a.ConvertTo(UnitArea.Feet2)
        End Function

        Private Shared Function RIP(c As IBuildingConstruction) As Double
            If c Is Nothing Then Throw New InvalidOperationException("A surface has no construction.")
            Dim r = c.Rv.ConvertTo(UnitRValue.R)
            If r <= 0 Then Throw New InvalidOperationException("Construction '" & c.Name & "' has no R value.")
            Return r
        End Function

        Private Shared Function RIP(r As Measure(Of UnitRValue)) As Double
            If r Is Nothing Then Return 0
            Return r.ConvertTo(UnitRValue.R)
        End Function

        Private Shared Function Btuh(v As Double) As Measure(Of UnitPower)
            Return v * UnitPower.Btu_per_Hour
        End Function

        Private Shared Function Shgc(c As IBuildingConstruction) As Double
            Dim bc = TryCast(c, BuildingConstruction)
            If bc Is Nothing Then Return 0
            Return bc.SHGC
        End Function

        ''' <summary>Sets a surface's winter load and its HTM.</summary>
        Private Shared Sub SetWinter(s As JSurface, btuh As Double)
            s.Load.Winter.Heatloss = JLoadCalculation.Btuh(btuh)
            Dim a = Ft2(s.NetArea)
            s.Load.Winter.HTM = If(a > 0, btuh / a, 0)
        End Sub

        ''' <summary>Sets a surface's summer and fall gains and the summer HTM.</summary>
        Private Shared Sub SetSummer(s As JSurface, summerBtuh As Double, fallBtuh As Double)
            ' The hourly curves are rebuilt after this (glazing only), so earlier runs' hours go.
            s.Load.Summer.AEDCurve.Clear()
            s.Load.Fall.AEDCurve.Clear()
            s.Load.Summer.HeatGain = Btuh(summerBtuh)
            s.Load.Fall.HeatGain = Btuh(fallBtuh)
            Dim a = Ft2(s.NetArea)
            s.Load.Summer.HTM = If(a > 0, summerBtuh / a, 0)
            s.Load.Fall.HTM = If(a > 0, fallBtuh / a, 0)
        End Sub

        Private Shared Sub CalculateRoom(r As JRoom, b As JBuilding, internalSensible As Double, internalLatent As Double, achWinter As Double, achSummer As Double)
            Dim ti = F(If(r.TempHeating, b.HeatingDesignTemp))
            Dim tc = F(If(r.TempCooling, b.CoolingDesignTemp))
            Dim tOut = F(b.LocationData.HeatingDryBulb)
            Dim tOutSummer = If(b.LocationData.CoolingDryBulb Is Nothing, tc, F(b.LocationData.CoolingDryBulb))
            Dim acf = AltitudeCorrection(b.LocationData.Elevation)
            Dim latitude = If(b.LocationData.Latitude = 0, 40.0, b.LocationData.Latitude)
            Dim z As New JZoneLoad
            z.Rooms.Add(r)
            Dim heat = r.IsHeated
            Dim cool = r.IsCooled

            ' Walls above grade and their openings.
            Dim walls, windows, doors As Double
            For Each w In r.Walls
                Dim cold = If(w.HeatingOverrideTemp Is Nothing, tOut, F(w.HeatingOverrideTemp))
                Dim hot = If(w.CoolingOverrideTemp Is Nothing, tOutSummer, F(w.CoolingOverrideTemp))
                Dim htd = If(heat AndAlso w.IncludeHeating, Math.Max(0, ti - cold), 0)
                Dim ctd = If(cool AndAlso w.IncludeCooling, Math.Max(0, hot - tc), 0)
                Dim u = 1 / RIP(w.Construction)
                SetWinter(w, u * Ft2(w.NetArea) * htd)
                SetSummer(w, u * Ft2(w.NetArea) * ctd, u * Ft2(w.NetArea) * ctd)
                walls += u * Ft2(w.NetArea) * htd
                z.Summer.AddPart("AboveGradeWalls", u * Ft2(w.NetArea) * ctd)
                For Each x In w.Windows
                    Dim ux = 1 / RIP(x.Construction)
                    Dim a = Ft2(x.NetArea)
                    Dim solar = If(cool AndAlso w.IncludeCooling AndAlso Not w.IsPartition, a * Shgc(x.Construction) * If(x.Adjustments Is Nothing, ShadingFactor(x.InternalShading), x.Adjustments.SolarFactor()), 0)
                    SetWinter(x, ux * a * htd)
                    Dim shade = OverhangShade(x, latitude)
                    SetSummer(x, ux * a * ctd + solar * ShadedGainFactor(x.Exposure, shade, latitude, False), ux * a * ctd + solar * ShadedGainFactor(x.Exposure, shade, latitude, True))
                    HourlyGlazing(x, ux * a * ctd, solar, x.Exposure, False, latitude, z, shade)
                    windows += ux * a * htd
                    z.Summer.AddPart("Windows", x.Load.Summer.HeatGain.ConvertTo(UnitPower.Btu_per_Hour))
                Next
                For Each x In w.Doors
                    Dim ux = 1 / RIP(x.Construction)
                    SetWinter(x, ux * Ft2(x.NetArea) * htd)
                    SetSummer(x, ux * Ft2(x.NetArea) * ctd, ux * Ft2(x.NetArea) * ctd)
                    doors += ux * Ft2(x.NetArea) * htd
                    z.Summer.AddPart("Doors", ux * Ft2(x.NetArea) * ctd)
                Next
            Next

            ' Walls below grade: mean U along the ground paths over the wall's depth.
            Dim below As Double
            Dim k = SoilConductivity(b.SoilType)
            For Each w In r.BelowGradeWalls
                Dim depth = w.Height.ConvertTo(UnitLength.Feet)
                Dim u = CSA2012.Calculations.BelowGradeWallU(0, depth, k, RIP(w.Construction))
                Dim htd = If(heat AndAlso w.IncludeHeating, Math.Max(0, ti - If(w.HeatingOverrideTemp Is Nothing, tOut, F(w.HeatingOverrideTemp))), 0)
                SetWinter(w, u * Ft2(w.NetArea) * htd)
                SetSummer(w, 0, 0)
                below += u * Ft2(w.NetArea) * htd
            Next

            ' Ceilings and skylights.
            Dim ceilings, skylights As Double
            For Each c In r.Ceilings
                Dim cold = If(c.HeatingOverrideTemp Is Nothing, tOut, F(c.HeatingOverrideTemp))
                Dim hot = If(c.CoolingOverrideTemp Is Nothing, tOutSummer, F(c.CoolingOverrideTemp))
                Dim htd = If(heat AndAlso c.IncludeHeating, Math.Max(0, ti - cold), 0)
                Dim ctd = If(cool AndAlso c.IncludeCooling, Math.Max(0, hot - tc), 0)
                Dim u = 1 / RIP(c.Construction)
                SetWinter(c, u * Ft2(c.NetArea) * htd)
                SetSummer(c, u * Ft2(c.NetArea) * ctd, u * Ft2(c.NetArea) * ctd)
                ceilings += u * Ft2(c.NetArea) * htd
                z.Summer.AddPart("Ceilings", u * Ft2(c.NetArea) * ctd)
                For Each s In c.SkyLights
                    Dim us = 1 / RIP(s.Construction)
                    Dim a = Ft2(s.NetArea)
                    Dim hdt = If(heat, Math.Max(0, ti - tOut), 0)
                    Dim cdt = If(cool, Math.Max(0, tOutSummer - tc), 0)
                    Dim solar = If(cool, a * Shgc(s.Construction) * (1 - Math.Max(0, Math.Min(1, s.InternalShadingCoverage)) * (1 - ShadingFactor(s.InternalShading))), 0)
                    Dim flat = s.Tilt < 30
                    SetWinter(s, us * a * hdt)
                    SetSummer(s, us * a * cdt + solar * SolarHeatGainFactor(s.Exposure, flat, False), us * a * cdt + solar * SolarHeatGainFactor(s.Exposure, flat, True))
                    HourlyGlazing(s, us * a * cdt, solar, s.Exposure, flat, latitude, z)
                    skylights += us * a * hdt
                    z.Summer.AddPart("Skylights", s.Load.Summer.HeatGain.ConvertTo(UnitPower.Btu_per_Hour))
                Next
            Next

            ' Floors.
            Dim floors, panelOut, panelIn As Double
            For Each fl In r.Floors
                FloorLoss(r, fl, b)
                Dim loss = fl.Load.Winter.Heatloss.ConvertTo(UnitPower.Btu_per_Hour)
                If Not fl.IsRadiant Then
                    floors += loss
                ElseIf fl.InternalPartition Then
                    panelIn += loss
                Else
                    panelOut += loss
                End If
                Dim gain As Double = 0
                If cool AndAlso fl.IncludeCooling AndAlso (fl.SpaceBelow = JSpaceBelow.Exterior OrElse fl.SpaceBelow = JSpaceBelow.Outdoor OrElse fl.SpaceBelow = JSpaceBelow.OpenStructure) Then
                    Dim hot = If(fl.CoolingOverrideTemp Is Nothing, tOutSummer, F(fl.CoolingOverrideTemp))
                    gain = Math.Max(0, hot - tc) * Ft2(fl.Area) / FloorR(fl)
                End If
                SetSummer(fl, gain, gain)
                z.Summer.AddPart("Floors", gain)
            Next

            ' Air leakage of the room's own volume.
            Dim volume = r.Volume.ConvertTo(UnitVolume.Feet3)
            Dim cfmW = If(heat, achWinter * volume / 60.0, 0)
            Dim cfmS = If(cool, achSummer * volume / 60.0, 0)
            r.InfiltrationWinter = New JAirLoad With {
                .NetFlow = cfmW * UnitVolumetricFlowRate.CFM, .NetAirChanges = If(heat, achWinter, 0) * UnitRate.PerHour,
                .Sensible = Btuh(1.1 * acf * cfmW * Math.Max(0, ti - tOut)),
                .Latent = Btuh(0.68 * acf * cfmW * Math.Max(0, b.HeatingGrainsDifference_Winter))}
            r.InfiltrationSummer = New JAirLoad With {
                .NetFlow = cfmS * UnitVolumetricFlowRate.CFM, .NetAirChanges = If(cool, achSummer, 0) * UnitRate.PerHour,
                .Sensible = Btuh(1.1 * acf * cfmS * Math.Max(0, tOutSummer - tc)),
                .Latent = Btuh(0.68 * acf * cfmS * Math.Max(0, b.CoolingGrainsDifference_Summer))}

            With z.Winter
                .AboveGradeWalls = Btuh(walls)
                .BelowGradeWalls = Btuh(below)
                .Windows = Btuh(windows)
                .Doors = Btuh(doors)
                .Skylights = Btuh(skylights)
                .Ceilings = Btuh(ceilings)
                .Floors = Btuh(floors)
                .RadiantPanelLossExternal = Btuh(panelOut)
                .RadiantPanelLossInternal = Btuh(panelIn)
                .Infiltration_Sensible = r.InfiltrationWinter.Sensible
                .Ventilation_Sensible = If(r.VentilationWinter.Sensible, UnitPower.Zero)
                .Humidity = r.InfiltrationWinter.Latent
                .Other_Sensible = If(heat, If(r.AdditionalHeatingLoad, UnitPower.Zero), UnitPower.Zero)
            End With
            z.Summer.AddPart("Infiltration_Sensible", r.InfiltrationSummer.Sensible.ConvertTo(UnitPower.Btu_per_Hour))
            z.Summer.AddPart("Internal_Sensible", If(cool, internalSensible, 0))
            z.Summer.AddLatent("Infiltration", r.InfiltrationSummer.Latent.ConvertTo(UnitPower.Btu_per_Hour))
            z.Summer.AddLatent("Internal", If(cool, internalLatent, 0))
            ' Fall: the same gains but for the glazing under the low sun.
            For Each kv In z.Summer.Parts
                If kv.Key <> "Windows" AndAlso kv.Key <> "Skylights" Then z.Fall.AddPart(kv.Key, kv.Value)
            Next
            z.Fall.AddPart("Windows", r.Windows.Sum(Function(x) x.Load.Fall.HeatGain.ConvertTo(UnitPower.Btu_per_Hour)))
            z.Fall.AddPart("Skylights", r.Skylights.Sum(Function(x) x.Load.Fall.HeatGain.ConvertTo(UnitPower.Btu_per_Hour)))
            For Each kv In z.Summer.LatentParts
                z.Fall.AddLatent(kv.Key, kv.Value)
            Next
            r.ZoneLoad = z
        End Sub

        ''' <summary>
        ''' A glazing's hourly gain, summer and fall: its conduction plus A·SHGC·shading (the
        ''' <paramref name="solarArea"/>) times the clear sky irradiance on it each hour; added to
        ''' the room's curves.
        ''' </summary>
        ''' <summary>
        ''' The share of a window an overhang shades at a solar hour in summer (False) or fall (True);
        ''' Nothing where the window has no overhang.
        ''' </summary>
        Private Shared Function OverhangShade(x As JWindow, latitude As Double) As Func(Of Double, Boolean, Double)
            Dim adj = x.Adjustments
            If adj Is Nothing OrElse adj.Overhang Is Nothing OrElse adj.Overhang.ConvertTo(UnitLength.Feet) <= 0 OrElse x.Height Is Nothing Then Return Nothing
            Dim projection = adj.Overhang.ConvertTo(UnitLength.Feet), height = x.Height.ConvertTo(UnitLength.Feet)
            Dim gap = If(adj.OverhangHeightAbove Is Nothing, 0, adj.OverhangHeightAbove.ConvertTo(UnitLength.Feet))
            Return Function(hour, fall) SolarGeometry.OverhangShadedFraction(latitude, hour, x.Exposure, fall, projection, gap, height)
        End Function

        ''' <summary>
        ''' Peak solar gain factor of glass an overhang partly shades: the shaded share, worked out at
        ''' the hour the exposure's sun is strongest, takes the north (shaded glass) factor.
        ''' </summary>
        Private Shared Function ShadedGainFactor(exposure As Fenestration.Exposure, shade As Func(Of Double, Boolean, Double), latitude As Double, fall As Boolean) As Double
            Dim sunlit = SolarHeatGainFactor(exposure, False, fall)
            If shade Is Nothing Then Return sunlit
            Dim peakHour = Enumerable.Range(JAEDCurve.MinHour, JAEDCurve.MaxHour - JAEDCurve.MinHour + 1).
                OrderByDescending(Function(h) SolarGeometry.Irradiance(latitude, h, exposure, False, fall)).First
            Dim fs = shade(peakHour, fall)
            Return (1 - fs) * sunlit + fs * SolarHeatGainFactor(Fenestration.Exposure.N, False, fall)
        End Function

        Private Shared Sub HourlyGlazing(s As JSurface, conduction As Double, solarArea As Double, exposure As Fenestration.Exposure, horizontal As Boolean, latitude As Double, z As JZoneLoad,
                                         Optional shade As Func(Of Double, Boolean, Double) = Nothing)
            Dim sun = Function(hour As Integer, fall As Boolean) As Double
                          Dim full = SolarGeometry.Irradiance(latitude, hour, exposure, horizontal, fall)
                          If shade Is Nothing Then Return full
                          Dim fs = shade(hour, fall)
                          Return (1 - fs) * full + fs * SolarGeometry.Irradiance(latitude, hour, Fenestration.Exposure.N, False, fall)
                      End Function
            For solarHour As Integer = JAEDCurve.MinHour To JAEDCurve.MaxHour
                Dim summer = conduction + solarArea * sun(solarHour, False)
                Dim fall = conduction + solarArea * sun(solarHour, True)
                s.Load.Summer.AEDCurve.AddAt(solarHour, summer)
                s.Load.Fall.AEDCurve.AddAt(solarHour, fall)
                z.Summer.AED.AddAt(solarHour, summer)
                z.Fall.AED.AddAt(solarHour, fall)
            Next
        End Sub

        Private Shared Function FloorR(fl As JFloor) As Double
            Return RIP(fl.Construction) + RIP(fl.CrawlspaceInsulation)
        End Function

        ''' <summary>
        ''' A floor's winter loss. Over a space below: A·(T − Tbelow)/R, T the radiant surface
        ''' temperature of a heated floor, else the room's. Slab: F·P·(T − Tout) with F for the
        ''' edge insulation (plus the panel's own for a heated slab). Basement: mean U of the floor
        ''' for its shortest width and depth, times A·(T − Tout). A floor over a heated space or a
        ''' partition with no temperature given below loses nothing.
        ''' </summary>
        Private Shared Sub FloorLoss(r As JRoom, fl As JFloor, b As JBuilding)
            Dim ti = F(If(r.TempHeating, b.HeatingDesignTemp))
            Dim tOut = F(b.LocationData.HeatingDryBulb)
            Dim warm = If(fl.IsRadiant AndAlso fl.RadiantSurfaceTemp IsNot Nothing, F(fl.RadiantSurfaceTemp), ti)
            Dim loss As Double = 0
            If r.IsHeated AndAlso fl.IncludeHeating Then
                Select Case fl.SpaceBelow
                    Case JSpaceBelow.SlabOnGrade
                        ' A configuration with no insulation ignores the R value entered.
                        Dim config = MJSlabConfigCollection.Find(fl.SlabInsulationConfig)
                        Dim slabR = If(config IsNot Nothing AndAlso Not config.UsesInsulation, 0, RIP(fl.SlabInsulation))
                        Dim edgeRsi = (slabR + If(fl.IsRadiant, RIP(fl.AdditionalPanelInsulation), 0)) * 0.1761102
                        Dim fIP = CSA2012.Calculations.SlabEdgeFactor(edgeRsi) / EdgeFactorSIPerIP
                        loss = fIP * fl.Perimeter.ConvertTo(UnitLength.Feet) * Math.Max(0, warm - tOut)
                    Case JSpaceBelow.Basement
                        Dim width = fl.SlabShortestWidth.ConvertTo(UnitLength.Feet)
                        If width <= 0 Then width = Math.Sqrt(Ft2(fl.Area))
                        Dim u = CSA2012.Calculations.BasementFloorU(width, r.AverageDepthBelowGrade.ConvertTo(UnitLength.Feet), SoilConductivity(b.SoilType), RIP(fl.SlabInsulation) + 0.77)
                        loss = u * Ft2(fl.Area) * Math.Max(0, warm - tOut)
                    Case JSpaceBelow.Heated, JSpaceBelow.None, JSpaceBelow.NotApplicable
                        If fl.HeatingOverrideTemp IsNot Nothing Then
                            loss = Ft2(fl.Area) * Math.Max(0, warm - F(fl.HeatingOverrideTemp)) / FloorR(fl)
                        End If
                    Case Else
                        Dim cold = If(fl.HeatingOverrideTemp Is Nothing, tOut, F(fl.HeatingOverrideTemp))
                        loss = Ft2(fl.Area) * Math.Max(0, warm - cold) / FloorR(fl)
                End Select
            End If
            SetWinter(fl, loss)
        End Sub

        ''' <summary>
        ''' Works a radiant floor's loss out again from its present surface temperature and puts the
        ''' change into the room's winter load.
        ''' </summary>
        Public Shared Sub UpdateRadiantFloorLoss(room As JRoom, floor As JFloor, building As JBuilding)
            Dim before = floor.Load.Winter.Heatloss.ConvertTo(UnitPower.Btu_per_Hour)
            FloorLoss(room, floor, building)
            Dim change = floor.Load.Winter.Heatloss.ConvertTo(UnitPower.Btu_per_Hour) - before
            Dim w = room.ZoneLoad.Winter
            If Not floor.IsRadiant Then
                w.Floors = Btuh(w.Floors.ConvertTo(UnitPower.Btu_per_Hour) + change)
            ElseIf floor.InternalPartition Then
                w.RadiantPanelLossInternal = Btuh(w.RadiantPanelLossInternal.ConvertTo(UnitPower.Btu_per_Hour) + change)
            Else
                w.RadiantPanelLossExternal = Btuh(w.RadiantPanelLossExternal.ConvertTo(UnitPower.Btu_per_Hour) + change)
            End If
        End Sub
#End Region
    End Class
End Namespace
