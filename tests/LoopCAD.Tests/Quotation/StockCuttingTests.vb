Imports Belderio.Library
Imports Belderio.Quotation
Imports Belderio.StockCutting
Imports Belderio.Units

Namespace Quotation

    ''' <summary>Circuit lengths cut from coils in stock, and the mapping that records it.</summary>
    Public Class StockCuttingTests

        Private Shared Function Project(ByVal level As String, ParamArray lengths As Double()) As StockCuttingProject
            Dim p As New StockCuttingProject
            p.OptimizationLevel = p.OptimizationItems(level)
            For i = 0 To lengths.Length - 1
                p.Lengths.Add(New PartListItem("C" & (i + 1).ToString(), lengths(i), 1, "M1"))
            Next
            Return p
        End Function

        Private Shared Function Coils(ByVal solution As Solution) As String()
            Return solution.CutPatterns.Select(Function(c) c.Stock.PartNumber & ":" & String.Join(",", c.Parts.Select(Function(x) x.PartNumber))).ToArray()
        End Function

        <Fact>
        Public Sub CircuitsAreCutFromTheLeastCoilLength()
            ' 250 + 240 + 180 + 150 + 120 = 940 ft fit one 1000 ft coil (60 ft left); two 500 ft
            ' coils use as much and four 300 ft coils more, so the single coil is kept.
            Dim p = Project("QUICK", 250, 240, 180, 150, 120)
            p.Stock.Add(New StockListItem("300", 300, -1, False))
            p.Stock.Add(New StockListItem("500", 500, -1, False))
            p.Stock.Add(New StockListItem("1000", 1000, -1, False))
            p.Calculate()
            Assert.Equal({"1000:C1,C2,C3,C4,C5"}, Coils(p.Solution))
            Assert.Equal(60.0, p.Solution.TotalWaste, 6)

            ' Preferred coils are used while any fits: 250 + 240 on one 500, 180 + 150 + 120 on another.
            Dim preferred = Project("FAST", 250, 240, 180, 150, 120)
            preferred.Stock.Add(New StockListItem("500", 500, -1, True))
            preferred.Stock.Add(New StockListItem("1000", 1000, -1, False))
            preferred.Calculate()
            Assert.Equal({"500:C1,C2", "500:C3,C4,C5"}, Coils(preferred.Solution))

            ' With 10% added, 950 ft needs 1045 ft, more than any coil: it is left unassigned,
            ' while 300 ft (330 ft cut) goes on the 500.
            Dim tooLong = Project("DETAILED", 950, 300)
            tooLong.Settings.SafetyFactorPercent = 10
            tooLong.Stock.Add(New StockListItem("500", 500, -1, False))
            tooLong.Stock.Add(New StockListItem("1000", 1000, -1, False))
            tooLong.Calculate()
            Assert.Equal({"500:C2"}, Coils(tooLong.Solution))
            Assert.Equal("C1", tooLong.Solution.UnAssignedParts.Single().PartNumber)
            Assert.Equal(330.0, tooLong.Solution.CutPatterns(0).UsedLength, 6)
        End Sub

        <Fact>
        Public Sub DetailedLevelEmptiesLightCoilsIntoTheOthers()
            ' 410, 230, 300 and 390 ft on 300/500/1000 ft coils: every packing QUICK tries needs
            ' 1600 ft (e.g. 500 + 500 + 300 + 300). DETAILED moves 230 and then 300 beside 410
            ' (940 ft on a 1000 ft coil) and leaves 390 on a 500: 1500 ft.
            Dim quick = Project("QUICK", 410, 230, 300, 390)
            Dim detailed = Project("DETAILED", 410, 230, 300, 390)
            For Each p In {quick, detailed}
                p.Stock.Add(New StockListItem("300", 300, -1, False))
                p.Stock.Add(New StockListItem("500", 500, -1, False))
                p.Stock.Add(New StockListItem("1000", 1000, -1, False))
                p.Calculate()
            Next
            Assert.Equal(1600.0, quick.Solution.TotalStockLength, 6)
            Assert.Equal({"1000:C1,C2,C3", "500:C4"}, Coils(detailed.Solution))
        End Sub

        <Fact>
        Public Sub ManifoldGroupKeepsItsCircuitsTogetherWhenItCostsLittle()
            ' 400 ft (M1) and 380 ft (M2) open two 500 ft coils, 100 and 120 ft left. 70 ft of M2
            ' fits tightest beside 400 (30 ft left); beside 380 it leaves 50 ft, within twice 30,
            ' so a grouping factor of 2 keeps it with its manifold, a factor of 1 does not.
            For Each factor In {1.0, 2.0}
                Dim p As New StockCuttingProject
                p.OptimizationLevel = p.OptimizationItems("FAST")
                p.Settings.GroupingFactor = factor
                p.Stock.Add(New StockListItem("500", 500, -1, False))
                p.Lengths.Add(New PartListItem("C1", 400, 1, "M1"))
                p.Lengths.Add(New PartListItem("C2", 380, 1, "M2"))
                p.Lengths.Add(New PartListItem("C3", 70, 1, "M2"))
                p.Calculate()
                Assert.Equal(If(factor = 1.0, {"500:C1,C3", "500:C2"}, {"500:C1", "500:C2,C3"}), Coils(p.Solution))
            Next
        End Sub

        <Fact>
        Public Sub MappingReportsOverfilledCoilsWasteAndCopiesDeeply()
            Dim coil As New StockItem With {.StockID = "coil", .MaterialID = "PEX", .Length = 300 * UnitLength.Feet, .GroupTitle = "Level 1"}
            coil.Parts.Add(New PartItem With {.SourceID = "c1", .MaterialID = "PEX", .Length = 120 * UnitLength.Feet})
            coil.Parts.Add(New PartItem With {.SourceID = "c2", .MaterialID = "PEX", .Length = 150 * UnitLength.Feet})
            Dim mapping As New StockMapping
            mapping.StockItems.Add(coil)
            mapping.UnassignedParts.Add(New PartItem With {.SourceID = "c3", .MaterialID = "PEX", .MaterialName = "1/2 in. PEX", .Length = 80 * UnitLength.Feet})
            mapping.MappingErrors.Add(New MaterialsError("check", ErrorSeverity.Error))

            Assert.Equal(30.0, mapping.TotalWaste.ConvertTo(UnitLength.Feet), 6)
            Assert.Equal(10.0, mapping.PercentWaste, 6)
            Assert.Same(coil, mapping.GetStockForPart("c2"))
            Assert.Null(mapping.GetStockForPart("c3"))
            Assert.Equal(3, mapping.TotalPartCount)
            Assert.Equal("1/2 in. PEX", mapping.UnassignedParts.Materials()("PEX").Value)
            Assert.False(mapping.HasOverspecifiedStock)

            Dim copy = mapping.Clone()
            Assert.True(copy.SaveState().IsEqualTo(mapping.SaveState()))
            copy.StockItems(0).Parts(0).Length = 200 * UnitLength.Feet
            Assert.True(copy.HasOverspecifiedStock)
            Assert.False(mapping.HasOverspecifiedStock)
            Assert.Equal(ErrorSeverity.Error, copy.MappingErrors.Single().Severity)

            mapping.ClearAll()
            Assert.Equal(0, mapping.TotalPartCount)
            Assert.Empty(mapping.MappingErrors)
        End Sub

    End Class

End Namespace
