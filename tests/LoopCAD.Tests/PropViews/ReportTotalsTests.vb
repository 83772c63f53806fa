' Tests materials-list model objects built directly, without a document: circuit collections'
' average length, snow melt filter and delta-T mode checks, manifold and supply collections,
' spacing texts and zone short names. The Circuit helper both makes a circuit and adds it to its
' manifold, so per-manifold and combined collections can be checked against the same circuits.
Imports Belderio.CAD.Document
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units

Namespace PropViews

    ''' <summary>The totals, filters and texts the materials list reports and property views read.</summary>
    Public Class ReportTotalsTests

        ''' <summary>
        ''' Sets ID and FullNumber to the same number and the length in feet, then adds the circuit
        ''' to m's Circuits so that m1.Circuits("1-2") can find it.
        ''' </summary>
        Private Shared Function Circuit(m As MLManifold, number As String, feet As Double, mode As CircuitDeltaTMode) As MLCircuit
            Dim c As New MLCircuit(Nothing, m) With {.ID = number, .FullNumber = number, .Length = feet * UnitLength.Feet, .DeltaTMode = mode}
            m.Circuits.Add(c)
            Return c
        End Function

        <Fact>
        Public Sub CircuitTotalsSplitBySupplyAndDeltaTMode()
            Dim heating As New MLWaterTemperature("W1")
            Dim snow As New MLWaterTemperature("W2") With {.IsSnowMelt = True, .Fluid = New Fluid(40, Fluid.avGlycolType.Propylene)}
            Dim m1 As New MLManifold("M1", Nothing, heating) With {.Name = "M1"}
            Dim m2 As New MLManifold("M2", Nothing, snow) With {.Name = "M2"}
            Dim a = Circuit(m1, "1-1", 300, CircuitDeltaTMode.FixedDeltaT)
            Circuit(m1, "1-2", 200, CircuitDeltaTMode.DesignDeltaT)
            Dim s = Circuit(m2, "2-1", 100, CircuitDeltaTMode.DeltaT)

            Dim all As New MLCircuitCollection
            For Each c In {a, m1.Circuits("1-2"), s}
                all.Add(c)
            Next
            ' (300 + 200 + 100) / 3 = 200 ft; the empty collection on the next line must give 0
            ' instead of failing on a division by zero.
            Assert.Equal(200.0, all.AverageLength.ConvertTo(UnitLength.Feet), 6)
            Assert.Equal(0.0, New MLCircuitCollection().AverageLength.ConvertTo(UnitLength.Feet), 9)
            ' Only s hangs on the W2 supply, which is marked snow melt.
            Assert.Equal(1, all.SnowMeltCircuits.Count)
            ' The one DeltaT circuit makes the whole set variable, while m1's FixedDeltaT and
            ' DesignDeltaT circuits pass the all-fixed-or-forced check.
            Assert.True(all.AnyVariableDeltaTMode)
            Assert.False(all.All_FixedDeltaT_OR_ForceDeltaT_Mode)
            Assert.True(m1.Circuits.All_FixedDeltaT_OR_ForceDeltaT_Mode)
            Assert.False(m1.Circuits.AnyVariableDeltaT_OR_FixedFlow_Mode)

            Dim manifolds As New MLManifoldCollection
            manifolds.Add(m1)
            manifolds.Add(m2)
            ' Names are joined with ", " in the order the manifolds were added.
            Assert.Equal("M1, M2", manifolds.ManifoldsString)
            ' Only M1 counts as radiant; M2 is fed by the snow melt supply.
            Assert.Equal(1, manifolds.RadiantManifolds.Count)

            Dim supplies As New MLWaterTemperatureCollection
            supplies.Add(heating)
            ' W1's fluid is left unset while W2 carries 40 propylene glycol, so the collection
            ' reports several fluid types only once W2 is added.
            Assert.False(supplies.HasMultipleFluidTypes)
            supplies.Add(snow)
            Assert.True(supplies.HasMultipleFluidTypes)
        End Sub

        <Fact>
        Public Sub SpacingsListedOnceWithinTheTolerance()
            Dim spacings As New MeasureCollection(Of UnitLength) From {12 * UnitLength.Inches, 6 * UnitLength.Inches, 6.04 * UnitLength.Inches, Nothing}
            Dim template As New MeasureInputTemplate(Of UnitLength)(UnitLength.Inches, "0")
            ' 6 and 6.04 lie within 0.1 in of each other and print once; Nothing is left out and
            ' the rest are listed in ascending order with the "0" format.
            Assert.Equal("6/12", spacings.ListText(template, 0.1 * UnitLength.Inches, "/"))
            Assert.Equal("6 - 12", spacings.RangeText(template, 0.1 * UnitLength.Inches))
            Dim close As New MeasureCollection(Of UnitLength) From {6 * UnitLength.Inches, 6.04 * UnitLength.Inches}
            ' When every value falls within the tolerance, the range collapses to a single number.
            Assert.Equal("6", close.RangeText(template, 0.1 * UnitLength.Inches))
        End Sub

        <Fact>
        Public Sub ZoneShortNameStopsAtTheFirstDash()
            ' The name is cut at the first " - "; a name with no dash is kept whole.
            Assert.Equal("Zone 1", New Zone("Zone 1 - Living").ShortName)
            Assert.Equal("Kitchen", New Zone("Kitchen").ShortName)
        End Sub

    End Class

End Namespace
