' Checks what the radiant design works out and keeps on manifolds, water temperature supplies and
' design errors. A supply's temperature follows its manifolds' requirements until one is set;
' clearing the cached temperatures drops a design value but keeps a user value. A manifold's flow,
' mean water temperature and head loss are derived from its circuit and stored results, and
' ResetCachedData removes the stored results. Further tests cover the supply pick by temperature,
' the supply pipe run traced from the manifold's port, and the halt flag on errors. Each test
' builds its own document, so none needs the shared workspace.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Library
Imports Belderio.Units

Namespace Manifolds

    ''' <summary>Manifolds, their supplies and design errors: what the design works out and keeps on them.</summary>
    Public Class ManifoldDesignTests

        ''' <summary>
        ''' Wraps a number as a Fahrenheit temperature for the settings and assertions below.
        ''' </summary>
        Private Shared Function F(t As Double) As Measure(Of UnitTemperature)
            Return New Measure(Of UnitTemperature)(t, UnitTemperature.Fahernheit)
        End Function

        ' A manifold at the point with one circuit looping from it, on the drawing.
        Private Shared Function AddManifold(fp As FloorplanDrawing, name As String, x As Double) As Manifold
            Dim m As New Manifold(name, New PointG(x, 0))
            fp.Entities.Add(m)
            ' The circuit goes 50 units out from the manifold's point and back, with 1 US gpm.
            ' That 1 gpm is the flow the manifold reports in the second test until a flow is set.
            Dim c As New Circuit({New PointG(x, 0), New PointG(x, 50), New PointG(x, 0)}) With {.Manifold = m, .FlowRate = 1 * UnitVolumetricFlowRate.USGPM}
            fp.Entities.Add(c)
            Return m
        End Function

        <Fact>
        Public Sub SupplyReadsWhatItsManifoldsNeedUntilATemperatureIsSetAndAgainOnceTheDesignsIsCleared()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim supplies = doc.RadiantHeatingSystem.WaterTempSupplies
            Dim supply As New WaterTemperatureSupply("S")
            supplies.Add(supply)
            Dim m1 = AddManifold(fp, "M1", 0), m2 = AddManifold(fp, "M2", 200)
            Dim empty As New Manifold("M3", New PointG(400, 0))
            fp.Entities.Add(empty)
            ' All three manifolds share supply S, so S's temperature is worked out from all three.
            For Each m In {m1, m2, empty}
                m.WaterTemperatureSupply = supply
            Next
            m1.Heating_SupplyTempRequired = F(110)
            m2.Heating_SupplyTempRequired = F(125)
            ' A manifold without circuits gets 32 °F from the design; it takes no part in the spread.
            empty.Heating_SupplyTempRequired = F(32)
            ' The lowest requirement is 110 °F and the spread is 125 − 110 = 15 °F. S, with no
            ' temperature set, reads the highest requirement among its manifolds, 125 °F.
            Dim all = doc.ManifoldsAll
            Assert.Equal(110.0, all.Heating_LowestRequiredTemp.ConvertTo(UnitTemperature.Fahernheit), 6)
            Assert.Equal(15.0, all.Heating_TemperatureRange.ConvertTo(UnitTemperatureDiff.Fahernheit), 6)
            Assert.Equal(125.0, supply.Heating_Temperature.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' The design holds the supply at 120 °F (its maximum): that stands until it is cleared.
            supply.Heating_Temperature = F(120)
            Assert.Equal(120.0, supply.Heating_Temperature.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' Moving M2 to supply T and clearing the cached temperatures drops the 120 °F set on
            ' S, which then reads the one need left on it: 110 °F from M1.
            Dim other As New WaterTemperatureSupply("T")
            supplies.Add(other)
            m2.WaterTemperatureSupply = other
            supplies.ClearCachedTemps()
            Assert.Equal(110.0, supply.Heating_Temperature.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' The user's temperature survives clearing.
            supply.IsUserHeatingTemp = True
            supply.Heating_Temperature = F(130)
            supplies.ClearCachedTemps()
            Assert.Equal(130.0, supply.Heating_Temperature.ConvertTo(UnitTemperature.Fahernheit), 6)
        End Sub

        <Fact>
        Public Sub ManifoldKeepsWhatTheDesignWorkedOutUntilReset()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim m = AddManifold(fp, "M1", 0)
            ' A user temperature of 120 °F keeps the supply fixed while the manifold's values are
            ' checked.
            m.WaterTemperatureSupply = New WaterTemperatureSupply("S") With {.IsUserHeatingTemp = True, .Heating_Temperature = F(120)}
            m.Heating_DesignDeltaT = 20 * UnitTemperatureDiff.Fahernheit
            ' No flow has been set yet, so the manifold reads the 1 gpm of its one circuit.
            Assert.Equal(1.0, m.FlowRate.ConvertTo(UnitVolumetricFlowRate.USGPM), 6)
            m.FlowRate = 3 * UnitVolumetricFlowRate.USGPM
            Assert.Equal(3.0, m.Flow.ConvertTo(UnitVolumetricFlowRate.USGPM), 6)
            ' Head loss is worked out at the mean water temperature: supply less half the drop (the design drop until one is worked out).
            Assert.Equal(110.0, m.HeadLossCalculationTemp.ConvertTo(UnitTemperature.Fahernheit), 6)
            m.Heating_MaxDeltaT = 10 * UnitTemperatureDiff.Fahernheit
            ' With a worked-out drop of 10 °F, the mean is 120 − 10 / 2 = 115 °F; the 20 °F design
            ' drop no longer counts.
            Assert.Equal(115.0, m.HeadLossCalculationTemp.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' The pump overcomes the worst circuit, the body and the supply and return piping.
            m.MaxCircuitHeadloss = 4 * UnitPressure.Ft_Water
            m.BodyHeadloss = 1 * UnitPressure.Ft_Water
            m.SupplyReturnInfo.TubeHeadloss = 2 * UnitPressure.Ft_Water
            ' 4 + 1 + 2 = 7 ft of water.
            Assert.Equal(7.0, m.MaxHeadloss.ConvertTo(UnitPressure.Ft_Water), 6)
            ' The reset drops the set flow, the body loss and the worked-out drop. Flow therefore
            ' reads the circuit's 1 gpm again, and the mean returns to 120 − 20 / 2 = 110 °F,
            ' since the design drop and the supply are kept.
            m.ResetCachedData()
            Assert.Equal(1.0, m.FlowRate.ConvertTo(UnitVolumetricFlowRate.USGPM), 6)
            Assert.Null(m.BodyHeadloss)
            Assert.Equal(110.0, m.HeadLossCalculationTemp.ConvertTo(UnitTemperature.Fahernheit), 6)
        End Sub

        <Fact>
        Public Sub ManifoldTakesTheCoolestSupplyHotEnoughElseTheHottest()
            ' Built with no owning document; the pick below needs only the supplies' temperatures.
            Dim supplies As New WaterTempSupplyCollection(Nothing)
            For Each t In {100.0, 140.0, 120.0}
                supplies.Add(New WaterTemperatureSupply(t.ToString()) With {.Temperature = F(t)})
            Next
            ' For 110 °F, both 120 and 140 are hot enough, and 120 is the cooler. For 150 °F none
            ' is, so the hottest, 140, is taken.
            Assert.Equal("120", supplies.FindWaterTempSupply(F(110)).Name)
            Assert.Equal("140", supplies.FindWaterTempSupply(F(150)).Name)
        End Sub

        <Fact>
        Public Sub SupplyRunIsTheAttachedPipeAndThePipesUpstreamOfIt()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            ' The manifold's ports run from (88, 0) (supply) to (112, 0) (return).
            Dim m As New Manifold("M1", New PointG(100, 0))
            fp.Entities.Add(m)
            ' No pipe has been drawn yet, so nothing is attached.
            Assert.False(m.IsSupplyReturnDrawingAttached())
            Dim main As New Pipe(New Polyline({New PointG(0, 0), New PointG(40, 0)}))
            Dim toManifold As New Pipe(New Polyline({New PointG(40, 0), New PointG(88, 0)}))
            Dim branch As New Pipe(New Polyline({New PointG(40, 0), New PointG(40, 60)}))
            For Each p In {main, toManifold, branch}
                fp.Entities.Add(p)
            Next
            ' toManifold ends at the supply port (88, 0), so it is the attached pipe. main ends at
            ' (40, 0), where toManifold starts, so it lies upstream; branch only leaves that
            ' point.
            Assert.Same(toManifold, m.AttachedSupplyPipe())
            Assert.True(m.IsSupplyReturnDrawingAttached())
            ' 48 in to the manifold and 40 in from the source; the branch to elsewhere is not on the run.
            Assert.Equal(88.0, m.TotalLengthOfConnectedSR_Pipes.ConvertTo(UnitLength.Inches), 6)
        End Sub

        <Fact>
        Public Sub ErrorHaltsTheDesignAsItsRuleSaysElseWhenItIsAHardStop()
            Dim errors As New DesignErrorCollection
            Dim warning As New DesignErrorSimpleNoSolution("w", "w", "w", ErrorSeverity.Warning)
            Dim halt As New DesignErrorSimpleNoSolution("h", "h", "h", ErrorSeverity.Halt)
            ' By default the flag follows the severity: a Warning does not halt and a Halt error
            ' does.
            Assert.False(warning.HaltDesign)
            Assert.True(halt.HaltDesign)
            errors.Add(warning)
            errors.Add(halt)
            ' The collection goes by each error's HaltDesign flag, not by its severity, so
            ' flipping the flags flips the answer.
            Assert.True(errors.HasAnyHaltErrors)
            halt.HaltDesign = False
            Assert.False(errors.HasAnyHaltErrors)
            warning.HaltDesign = True
            Assert.True(errors.HasAnyHaltErrors)
        End Sub

    End Class

End Namespace
