Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests
Imports LoopCAD.Tests.RadiantRun

Namespace CutCircuitUpdate

    ''' <summary>The automatic update after a circuit is cut.</summary>
    <Collection("Workspace")>
    Public Class CutCircuitUpdateTests

        ''' <summary>
        ''' Two rooms on a manifold, a circuit segment deleted with the Delete key in Circuits: the
        ''' automatic update gives the two pieces their flows and loads at once, and every circuit
        ''' the flow and load Update Calculations then gives it.
        ''' </summary>
        <Fact>
        Public Sub A_segment_deleted_is_worked_out_by_the_automatic_update()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                    Dim segment = doc.CurrentFloorplan.Circuits.SelectMany(Function(c) c.Polyline.SequentialVectorization.Cast(Of Vector)()).First(Function(v) v.Length > 10 AndAlso v.GetMidPoint().X > 300)
                    Click(circuitStep, segment.GetMidPoint().X, segment.GetMidPoint().Y)
                    circuitStep.CADTool.InputHandler.KeyDown(Keys.Delete, 0)
                    Dim results = Function() doc.CurrentFloorplan.Circuits.Select(Function(c) (c.FlowRate.RawValue, c.Heating_TotalRequiredPower.RawValue)).ToList()
                    Dim automatic = results()
                    Assert.Equal(3, automatic.Count)
                    Assert.All(automatic, Sub(r) Assert.True(r.Item1 > 0 AndAlso r.Item2 > 0))
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Assert.Equal(results(), automatic)
                End Sub)
        End Sub

    End Class

End Namespace
