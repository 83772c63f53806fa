' Builds small drawings on a new document and checks two things: the flow each duct carries from
' an air handler out to supply grills, and which drawn ends are pulled onto a nearby grill. The
' helpers add each entity to the floorplan as they create it, so everything is in the drawing
' before the network or connectors are worked out.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units
Imports Xunit

Namespace RadCalc

    ''' <summary>The flows a duct network works out from its source to its terminals.</summary>
    Public Class PathNetworkTests

        Private Shared Function Duct(fp As CADDrawing, x1 As Double, y1 As Double, x2 As Double, y2 As Double) As AirDuct
            Dim d As New AirDuct(New Polyline({New PointG(x1, y1), New PointG(x2, y2)}))
            fp.Entities.Add(d)
            Return d
        End Function

        ''' <summary>
        ''' The grill's heating CFM is the demand that the ducts carry back toward the source.
        ''' </summary>
        Private Shared Function Grill(fp As CADDrawing, x As Double, y As Double, cfm As Double) As SupplyAirGrill
            Dim g As New SupplyAirGrill With {.Point = New PointG(x, y), .HeatingCFM = cfm * UnitVolumetricFlowRate.CFM}
            fp.Entities.Add(g)
            Return g
        End Function

        <Fact>
        Public Sub EachDuctCarriesTheGrillsBeyondItAndALoopDuctCarriesNothing()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            fp.Entities.Add(New AirHandler With {.Point = New PointG(0, 0)}) ' supply connector at (12, 0)
            Grill(fp, 100, 50, 100)
            Grill(fp, 200, 0, 150)
            Dim branchA = Duct(fp, 100, 50, 100, 0) ' drawn towards the source
            Dim main = Duct(fp, 12, 0, 100, 0)
            Dim branchB = Duct(fp, 100, 0, 200, 0)
            ' This duct joins the two grills directly and closes a loop; it is expected to carry 0
            ' cfm.
            Dim loopDuct = Duct(fp, 100, 50, 200, 0)

            Dim net = PathNetwork.CreateMainNetwork(doc, ConnectorSystemDomain.Ducting)
            net.UpdateAll()

            ' Main carries both grills, 100 + 150 = 250 cfm; each branch carries only its own
            ' grill, including branchA, which was drawn toward the source.
            Assert.Equal(250, main.PathRequirements.RequiredFlow.ConvertTo(UnitVolumetricFlowRate.CFM), 6)
            Assert.Equal(100, branchA.PathRequirements.RequiredFlow.ConvertTo(UnitVolumetricFlowRate.CFM), 6)
            Assert.Equal(150, branchB.PathRequirements.RequiredFlow.ConvertTo(UnitVolumetricFlowRate.CFM), 6)
            Assert.Equal(0, loopDuct.PathRequirements.RequiredFlow.ConvertTo(UnitVolumetricFlowRate.CFM), 6)
            ' The main duct heads the path tree, and all four ducts, the loop duct included, are
            ' paths in it.
            Assert.Same(main, net.PathTree.AllPaths(0))
            Assert.Equal(4, net.PathTree.AllPaths.Count)
        End Sub

        <Fact>
        Public Sub RefreshConnectorsMovesADuctEndOntoANearGrillButNotAPipeEnd()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Grill(fp, 100, 50, 100)
            Dim d = Duct(fp, 0, 50, 99, 51) ' 1.4 from the grill: within the connector tolerance
            ' This pipe also ends about 1.4 from the grill, at (99,49), yet it is left where it
            ' is.
            Dim p As New Pipe(New Polyline({New PointG(0, 40), New PointG(99, 49)}))
            fp.Entities.Add(p)

            fp.RefreshConnectors()

            Assert.True(d.Path.EndPoint.DistancePointToPoint(New PointG(100, 50)) < 0.000001)
            Assert.Equal(99, p.Path.EndPoint.X)
        End Sub

    End Class

End Namespace
