Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports AirHandlerComponentLoss = Belderio.Duct.AirHandlerComponentLoss
Imports Belderio.Units

Namespace AirDucts

    ''' <summary>Air handler pressures, the duct network walk from a grill, duct node flows, and openings on walls.</summary>
    Public Class AirDuctTests

        Private Shared Function Duct(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As AirDuct
            Return New AirDuct(New Polyline(New PointCollection From {New PointG(x1, y1), New PointG(x2, y2)}))
        End Function

        <Fact>
        Public Sub AvailableStaticPressureIsExternalLessComponentLosses()
            Dim ah As New AirHandler With {.ESP = 0.8 * UnitPressure.IWC}
            ah.ComponentLosses = New AirHandlerComponentLoss With {
                .CoolingCoil = 0.25 * UnitPressure.IWC, .Filter = 0.1 * UnitPressure.IWC, .SupplyOutlet = 0.03 * UnitPressure.IWC,
                .ReturnGrille = 0.03 * UnitPressure.IWC, .BalancingDamper = 0.03 * UnitPressure.IWC, .Other = -1 * UnitPressure.IWC}
            ' A negative loss counts as none: 0.8 - 0.44 = 0.36.
            Assert.Equal(0.44, ah.ComponentLosses.Total.ConvertTo(UnitPressure.IWC), 6)
            Assert.Equal(0.36, ah.ASP.ConvertTo(UnitPressure.IWC), 6)
            ' Losses above the external pressure leave a negative pressure for the ducts.
            ah.ESP = 0.2 * UnitPressure.IWC
            Assert.True(ah.ASP.RawValue < 0)
        End Sub

        <Fact>
        Public Sub SupplyGrillFindsTheAirHandlerThroughItsDucts()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            ' The handler's supply connector is at (12, 0); two ducts lead from it to the grill,
            ' the second drawn end first.
            Dim ah As New AirHandler With {.Point = New PointG(0, 0)}
            Dim grill As New SupplyAirGrill With {.Point = New PointG(100, 100)}
            Dim second = Duct(100, 100, 100, 0)
            fp.Entities.Add(ah)
            fp.Entities.Add(Duct(12, 0, 100, 0))
            fp.Entities.Add(second)
            fp.Entities.Add(grill)
            Assert.Same(ah, grill.AirHandler)
            ' A gap in the run leaves the grill without a handler.
            second.Delete()
            Assert.Null(grill.AirHandler)
        End Sub

        <Fact>
        Public Sub DuctNodeSortsDuctsByTheWayTheAirRuns()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim node As New DuctNetworkNodeEntity(New PointG(50, 0))
            ' Supply air runs start to end: the first ends at the node (in), the second starts there (out).
            Dim supplyIn = Duct(0, 0, 50, 0), supplyOut = Duct(50, 0, 100, 0)
            ' Return air runs end to start: this one starts at the node, so its air comes in.
            Dim returnIn = Duct(50, 0, 50, 80)
            returnIn.DuctFlow = ConnectorFlowDirection.FlowIntoNode
            returnIn.PathSystem = ConnectorSystemSubType.DuctReturn
            For Each e As CADEntity In {node, supplyIn, supplyOut, returnIn}
                fp.Entities.Add(e)
            Next
            Assert.Equal({supplyIn, returnIn}, node.IncommingPaths.OrderBy(Function(d) d.Path.EndPoint.Y).ToArray())
            Assert.Equal({supplyOut}, node.OutgoingPaths.ToArray())
            ' The ducts continuing from the first duct's end are the other two.
            Assert.Equal(2, supplyIn.PipesAtEnd.Count)
            Assert.Empty(supplyOut.PipesAtEnd)
        End Sub

        <Fact>
        Public Sub OpeningSpansItsWidthOnTheWallLine()
            Dim wall As New Wall(New Vector(0, 0, 120, 0))
            Dim door As New Door(wall, 36 * UnitLength.Inches, 80 * UnitLength.Inches)
            ' Centred on the wall until placed.
            Assert.Equal(42.0, door.Vector.X1, 6)
            Assert.Equal(78.0, door.Vector.X2, 6)
            door.OffsetAlongWall = 20
            Assert.Equal(2.0, door.Vector.X1, 6)
            Assert.Equal(38.0, door.Vector.X2, 6)
        End Sub

        <Fact>
        Public Sub EnumListShowsEachValueOnce()
            ' The label details the views name in other words (Name, Full ...) are listed once each.
            Dim items = Belderio.EnumHelper.EnumHelper.EnumToList(GetType(LabelDetail)).Cast(Of KeyValuePair(Of [Enum], String)).ToList()
            Assert.Equal({"None", "Basic", "Custom", "All", "Simple"}, items.Select(Function(kv) kv.Value).ToArray())
        End Sub

    End Class

End Namespace
