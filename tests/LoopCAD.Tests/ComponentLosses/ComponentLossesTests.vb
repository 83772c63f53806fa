Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.ReportValuesAndPrices
Imports LoopCAD.Tests.RadiantRun

Namespace ComponentLosses

    ''' <summary>The Heat Loss Detail's component losses of an ASHRAE project.</summary>
    <Collection("Workspace")>
    Public Class ComponentLossesTests

        ''' <summary>
        ''' Two drawn rooms with circuits, the project switched to ASHRAE, Update, on a level over
        ''' another, a slab on grade and a basement: each room's Component Losses and its component
        ''' table's Total row are what the table's rows add to, the floor, slab or basement row with
        ''' the panel's back loss (infiltration and the added load stand beside them).
        ''' </summary>
        <Fact>
        Public Sub Component_losses_are_what_the_component_rows_add_to()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    doc.DesignSettings.HeatlossMethodID = ASHRAEHeatloss.MethodID
                    LoopCADAddOnBase.SafeGetHeatlossMethod(ASHRAEHeatloss.MethodID).ResetConstructionDefaults(doc)
                    For Each kind In {FloorplanStructureType.Floating, FloorplanStructureType.SlabOnGrade, FloorplanStructureType.Basement}
                        doc.CurrentFloorplan.StructureType = kind
                        LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                        Dim totals = ReportValuesAndPricesTests.RowsOf("Heat Loss Detail", "Total").Select(Function(r) r(r.Count - 2)).ToList()
                        Dim printed = ReportValuesAndPricesTests.RowsOf("Heat Loss Detail", "Component Losses:").Where(Function(r) Not r.Contains("Design Location:")).Select(Function(r) r(r.IndexOf("Component Losses:") + 1)).ToList()
                        Dim rooms = doc.CurrentFloorplan.Rooms.Cast(Of Room)().ToList()
                        Assert.Equal(rooms.Count, totals.Count)
                        For i = 0 To rooms.Count - 1
                            Dim sum = ReportFunctions.GetRoomComponentSummaryList(rooms(i)).Where(Function(c) c.Name <> "Total").Sum(Function(c) Double.Parse(c.Heatloss))
                            Assert.InRange(Double.Parse(totals(i)), sum - 1, sum + 1)
                            Assert.Equal(totals(i), printed(i))
                        Next
                    Next
                End Sub)
        End Sub

    End Class

End Namespace
