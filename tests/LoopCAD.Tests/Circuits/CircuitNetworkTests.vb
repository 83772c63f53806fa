' Tests that build a CADDocument and its entities directly, without starting the program. They
' cover four things: which pipes a hydronic source reaches, and through them its manifolds' water
' supplies and connectors; how a circuit's leaving temperature, temperature drop and mean
' temperature derive from one another; how a circuit list numbers its circuits and totals head
' loss; and how a circuit's required supply temperature and output come from its tubing areas.
' Each test makes its own objects, so no test depends on another or on their order.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Radiant
Imports Belderio.Units

Namespace Circuits

    ''' <summary>Supply and return piping from a source to manifolds; circuit water temperatures and list totals.</summary>
    Public Class CircuitNetworkTests

        ''' <summary>
        ''' Builds one straight two-point pipe. The domain defaults to SupplyReturn, so only pipes
        ''' of another system, such as plumbing, need to name theirs.
        ''' </summary>
        Private Shared Function Pipe(x1 As Double, y1 As Double, x2 As Double, y2 As Double, Optional domain As ConnectorSystemDomain = ConnectorSystemDomain.SupplyReturn) As Pipe
            Return New Pipe(New Polyline({New PointG(x1, y1), New PointG(x2, y2)})) With {.Domain = domain}
        End Function

        <Fact>
        Public Sub SourcePipingReachesItsManifoldsAndRoutesBack()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim source As New HydronicSource
            fp.Entities.Add(source)
            ' Source at the origin; a main to (100,0), a branch up to (100,100) and one on to (200,0);
            ' a plumbing pipe joins the far end but belongs to another system.
            Dim main = Pipe(0, 0, 100, 0), up = Pipe(100, 100, 100, 0), across = Pipe(100, 0, 200, 0)
            ' This pipe shares the (200,0) end with across but is in the Plumbing domain. It
            ' therefore stays out of the source's pipes, yet the document still lists it under
            ' Plumbing.
            Dim plumbing = Pipe(200, 0, 300, 0, ConnectorSystemDomain.Plumbing)
            ' Touches no other pipe, so it is never reached from the source.
            Dim loose = Pipe(500, 500, 600, 500)
            For Each p In {main, up, across, plumbing, loose}
                fp.Entities.Add(p)
            Next
            Dim tee As New PipeNetworkNodeEntity(New PointG(100, 0))
            Dim top As New PipeNetworkNodeEntity(New PointG(100, 100))
            fp.Entities.Add(tee)
            fp.Entities.Add(top)

            ' The source reaches main, up and across, in that order, and neither the plumbing pipe
            ' nor the loose one.
            Assert.Equal({main, up, across}, source.AllPipes.ToArray())
            ' Four of the five pipes are counted across all systems.
            Assert.Equal(4, doc.AllPipes(ConnectorSystemDomain.Source_AllSystem).Count)
            Assert.Equal({plumbing}, doc.AllPipes(ConnectorSystemDomain.Plumbing).ToArray())
            ' From the top node the parent paths run back toward the source: up first, then main.
            Assert.Equal(Of PathEntityBase)({up, main}, top.AllParentPaths())
            ' A node at the loose pipe's end has no path back to a source.
            Assert.Empty(New PipeNetworkNodeEntity(New PointG(600, 500)).AllParentPaths())
            ' Only the two nodes added to the floorplan are reported.
            Assert.Equal(Of PathNetworkNode)({tee, top}, doc.AllPipes(ConnectorSystemDomain.SupplyReturn).GetNodes())

            ' Manifolds whose supply connector (12 left of their point) meets a pipe end.
            Dim warm As New WaterTemperatureSupply("Warm"), hot As New WaterTemperatureSupply("Hot")
            ' M1's supply connector sits at (100,100), which is up's far end, and M2's sits at
            ' (200,0), which is across's far end, so the source feeds both manifolds.
            Dim m1 As New Manifold("M1", New PointG(112, 100)) With {.WaterTemperatureSupply = warm}
            Dim m2 As New Manifold("M2", New PointG(212, 0)) With {.WaterTemperatureSupply = warm}
            fp.Entities.Add(m1)
            fp.Entities.Add(m2)
            Assert.Same(warm, source.WaterTempSupply)
            Assert.False(source.ContainsMultipleWaterSupplies)
            ' Giving M2 a different supply makes the source report more than one.
            m2.WaterTemperatureSupply = hot
            Assert.True(source.ContainsMultipleWaterSupplies)

            Dim supplySide = m1.Connectors.First(Function(c) c.SystemSubType = ConnectorSystemDomain.SupplyReturnSystem_Supply)
            Dim returnSide = m1.Connectors.First(Function(c) c.SystemSubType = ConnectorSystemDomain.SupplyReturnSystem_Return)
            Assert.Equal(Of PathEntityBase)({up}, supplySide.AttachedPaths)
            ' No return pipe is drawn, so only the supply connector has a path attached.
            Assert.Empty(returnSide.AttachedPaths)
        End Sub

        <Fact>
        Public Sub CircuitTemperaturesFollowTheLeavingWater()
            Dim supply As New WaterTemperatureSupply("S") With {.Heating_Temperature = 120 * UnitTemperature.Fahernheit, .Cooling_Temperature = 55 * UnitTemperature.Fahernheit}
            Dim c As New Circuit With {.Manifold = New Manifold With {.WaterTemperatureSupply = supply}}
            ' No drop until the leaving temperature is worked out.
            Assert.Equal(0.0, c.Heating_ActualDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit), 6)
            ' With 120 F supplied and 100 F leaving, the drop is 20 F and the mean is (120 + 100)
            ' / 2 = 110 F.
            c.Heating_Tout = 100 * UnitTemperature.Fahernheit
            Assert.Equal(20.0, c.Heating_ActualDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit), 6)
            Assert.Equal(110.0, c.Heating_ActualAverageTemperature.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' Setting the drop writes the leaving temperature back: 120 - 10 = 110 F.
            c.Heating_ActualDeltaT = 10 * UnitTemperatureDiff.Fahernheit
            Assert.Equal(110.0, c.Heating_Tout.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' Cooling works the other way: 61 - 55 = 6 F of rise and a mean of 58 F.
            c.Cooling_Tout = 61 * UnitTemperature.Fahernheit
            Assert.Equal(6.0, c.Cooling_ActualDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit), 6)
            Assert.Equal(58.0, c.Cooling_ActualAverageTemperature.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' Without a supply there is no mean temperature.
            Assert.Null(New Circuit().Heating_ActualAverageTemperature)
        End Sub

        <Fact>
        Public Sub CircuitListsNumberPerManifoldAndTellVariableDrops()
            Dim m1 As New Manifold("M1", New PointG(0, 0)), m2 As New Manifold("M2", New PointG(0, 0))
            Dim a As New Circuit With {.Manifold = m1, .Headloss = 3 * UnitPressure.Psi}
            Dim b As New Circuit With {.Manifold = m2, .Headloss = 2 * UnitPressure.Psi}
            Dim c As New Circuit With {.Manifold = m1, .Headloss = 1 * UnitPressure.Psi}
            m2.SupplyReturnInfo.TubeHeadloss = 1.5 * UnitPressure.Psi
            m2.BodyHeadloss = 0.5 * UnitPressure.Psi
            Dim list As New CircuitsCollection({a, b, c})

            ' Numbering restarts at 5 for each manifold. a and c on M1 get 5 and 6, b on M2 gets
            ' 5, and each name joins the prefix, the separator and the number.
            list.RenumberCircuits("Circuit", " ", 5)
            Assert.Equal({5, 5, 6}, list.Select(Function(x) x.Number).ToArray())
            Assert.Equal("Circuit 6", c.Name)

            ' Head loss to the supply adds the manifold's body and supply and return piping.
            Assert.Equal(4.0, b.HeadlossToSupply.ConvertTo(UnitPressure.Psi), 6)
            ' b's 2 psi plus M2's 1.5 psi of piping and 0.5 psi of body gives 4 psi, the largest
            ' in the list.
            Assert.Equal(4.0, list.MaxHeadlossToSupply.ConvertTo(UnitPressure.Psi), 6)

            Assert.False(list.AnyVariableDeltaT)
            ' A single circuit set to manual flow is enough to make the list report a variable
            ' drop.
            c.DeltaTMode = CircuitDeltaTMode.ManualFlow
            Assert.True(list.AnyVariableDeltaT)
        End Sub

        <Fact>
        Public Sub RequiredSupplyTemperatureCoversTheAreasAndTheWarmestRoom()
            Dim F = UnitTemperature.Fahernheit
            Dim bath As New Room("Bath", New RectangleG(0, 0, 120, 96).Polygon) With {.HeatingDesignTemperature = 70 * F}
            bath.FloorRadiantPanel.Heating_RequiredUnitPanelOutput = 50 * UnitPowerFlux.Watts_Per_m2
            Dim c As New Circuit With {.Heating_DesignDeltaT = 20 * UnitTemperatureDiff.Fahernheit}
            Dim inBath As New RadiantTubingArea With {.Circuit = c, .Room = bath, .Area = 10 * UnitArea.Meters2,
                .Heating_TemperatureAverageRequired = 95 * F, .Cooling_SupplyTempRequired = 60 * F,
                .Heating_ActualUnitOutput = 60 * UnitPowerFlux.Watts_Per_m2, .Heating_Backloss = 100 * UnitPower.Watts}
            Dim passing As New RadiantTubingArea With {.Circuit = c, .Heating_TemperatureAverageRequired = 85 * F, .Cooling_SupplyTempRequired = 58 * F}
            Assert.Null(c.Heating_SupplyTempRequired)
            c.TubingAreas.Add(inBath)
            c.TubingAreas.Add(passing)

            ' The highest mean temperature needed plus half the design drop.
            Assert.Equal(105.0, c.Heating_SupplyTempRequired.ConvertTo(F), 6)
            ' Cooling takes the lowest supply needed over the areas: 58 F from the passing area,
            ' below the bath's 60 F.
            Assert.Equal(58.0, c.Cooling_SupplyTempRequired.ConvertTo(F), 6)
            ' Never below the warmest room plus the design drop, nor below 75 F.
            inBath.Heating_TemperatureAverageRequired = 60 * F
            passing.Heating_TemperatureAverageRequired = 50 * F
            ' The areas would need only 60 + 10 = 70 F, but the bath's 70 F plus the 20 F design
            ' drop lifts this to 90 F.
            Assert.Equal(90.0, c.Heating_SupplyTempRequired.ConvertTo(F), 6)
            inBath.Room = Nothing
            ' With no room, only the 75 F floor is left.
            Assert.Equal(75.0, c.Heating_SupplyTempRequired.ConvertTo(F), 6)
            inBath.Room = bath

            ' 600 W given where 500 W is needed, with 100 W back loss: the design load counts only what is needed.
            Assert.Equal(600.0, c.Heating_TotalActualDesignPower.ConvertTo(UnitPower.Watts), 6)
            ' Capacity adds the 100 W back loss to the 600 W (10 m² at 60 W/m²).
            Assert.Equal(700.0, c.Heating_capacity.ConvertTo(UnitPower.Watts), 6)
            Dim other As New Circuit
            other.TubingAreas.Add(New RadiantTubingArea With {.Circuit = other, .Heating_TemperatureAverageRequired = 120 * F, .Cooling_SupplyTempRequired = 62 * F})
            Dim list As New CircuitsCollection({c, other})
            ' The list takes the highest circuit: other's 130 F, above c's 90 F.
            Assert.Equal(130.0, list.MaxRequiredSupplyTemp.ConvertTo(F), 6)
            ' The lowest cooling supply needed over both circuits is c's 58 F, below other's 62 F.
            Assert.Equal(58.0, list.Cooling_MinRequiredSupplyTemp.ConvertTo(F), 6)
            ' The list total equals c's 700 W capacity.
            Assert.Equal(700.0, list.TotalRadiantOuputAtPeak.ConvertTo(UnitPower.Watts), 6)
        End Sub

    End Class

End Namespace
