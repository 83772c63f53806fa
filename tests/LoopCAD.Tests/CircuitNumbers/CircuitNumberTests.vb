Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests
Imports LoopCAD.Tests.RadiantRun.RadiantRunTests

Namespace CircuitNumbers

    ''' <summary>A clicked circuit's number given in its Properties, through the program's start.</summary>
    <Collection("Workspace")>
    Public Class CircuitNumberTests

        ''' <summary>
        ''' Of two circuits joined to a manifold (1 and 2), the first clicked: 2 given with Edit >
        ''' Properties... OK is refused and the circuit stays 1, a free 3 is taken; then 0 typed in
        ''' the Properties bar's Number (below its 1) and taken with Enter is refused, though 1 is
        ''' free.
        ''' </summary>
        <Fact>
        Public Sub A_circuit_number_used_on_its_manifold_or_out_of_range_is_refused()
            WithTwoRoomDesign(
                Sub(form, doc)
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                    Dim circuit = doc.CurrentFloorplan.Manifolds.Single().Circuits.First()
                    Dim segment = circuit.Polyline.SequentialVectorization.Cast(Of Vector)().First(Function(v) v.Length > 10 AndAlso Math.Abs(v.GetMidPoint().Y - 60) < 50)
                    Click(circuitStep, segment.GetMidPoint().X, segment.GetMidPoint().Y)
                    Assert.Equal({1, 2}, circuit.Manifold.Circuits.Select(Function(c) c.Number))
                    Assert.Equal(1, RenumberSelectedCircuit(form, 2).Number)
                    Assert.Equal(3, RenumberSelectedCircuit(form, 3).Number)
                    Dim box = BarControl(Of CircuitProperties)(circuitStep).CircuitNameTextBox
                    box.SelectAll()
                    box.Paste("0")
                    GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(Keys.Enter)})
                    Assert.Equal({2, 3}, circuit.Manifold.Circuits.Select(Function(c) c.Number))
                End Sub)
        End Sub

    End Class

End Namespace
