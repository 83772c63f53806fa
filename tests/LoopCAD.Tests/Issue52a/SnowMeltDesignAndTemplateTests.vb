Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.Issue36a
Imports LoopCAD.Tests.Issue40
Imports LoopCAD.Tests.RadiantRun

Namespace Issue52a

    ''' <summary>The Snow Melt Design report of renamed areas.</summary>
    <Collection("Workspace")>
    Public Class SnowMeltDesignAndTemplateTests

        ''' <summary>
        ''' Three snow melt areas (Rectangle at x = 0, 200 and 400), a Circuit Entry in each, Auto
        ''' Connect, the areas renamed out of their drawn order, Update: the Snow Melt Design report
        ''' names each circuit's own area.
        ''' </summary>
        <Fact>
        Public Sub The_snow_melt_design_of_areas_renamed_out_of_drawn_order_names_each_circuits_area()
            RadiantRunTests.WithSnowMeltArea(
                Sub(form, doc)
                    Dim snowMeltStep = form.Views.OfType(Of SnowMeltStep)().Single()
                    Dim input = snowMeltStep.CADTool.InputHandler
                    For Each x In {200, 400}
                        SnowMeltLoadTests.ClickTool(snowMeltStep.ToolPalettes.OfType(Of SnowMeltTools)().Single(), "Rectangle")
                        input.MouseMove(MouseButtons.None, 0, 0, x, 0)
                        input.MouseDown(MouseButtons.Left, 0, 0, x, 0)
                        input.MouseUp(MouseButtons.Left, 0, 0, x, 0)
                    Next
                    SnowMeltLoadTests.PlaceOnCircuitStep(form, Tuple.Create("Manifold", 20.0F), Tuple.Create("Circuit Entry", 60.0F), Tuple.Create("Circuit Entry", 260.0F), Tuple.Create("Circuit Entry", 460.0F))
                    App.AW.MainForm.StartDrawingOperation(New ManifoldAutoConnectOperation(doc.CurrentFloorplan.Manifolds.Single()))
                    form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep)).CADTool.InputHandler.MouseUp(MouseButtons.Left, 0, 0, 520, 60)
                    Dim areas = doc.AllSnowMeltAreas
                    For i = 0 To 2
                        areas(i).Name = {"Walkway", "Driveway", "Patio"}(i)
                    Next
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Assert.Equal(3, doc.CurrentFloorplan.Circuits.Count)
                    For Each circuit In doc.CurrentFloorplan.Circuits
                        Dim middle = circuit.Polyline.Points(circuit.Polyline.Points.Count \ 2)
                        Assert.Equal(areas.Single(Function(a) a.Polygon.IsPointInside(middle, True)).Name, ReportValuesAndPricesTests.RowsOf("Snow Melt Design", circuit.FullNumber).First()(1))
                    Next
                End Sub)
        End Sub

    End Class

End Namespace
