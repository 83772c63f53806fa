Imports Belderio.LoopCAD
Imports LoopCAD.Tests.SupplyUndo.SupplyUndoTests

Namespace FluidRepick

    ''' <summary>A fluid picked again after Edit > Undo of the same pick.</summary>
    <Collection("Workspace")>
    Public Class FluidRepickTests

        ''' <summary>
        ''' A manifold sharing its supply: another fluid picked in the Properties bar, Edit > Undo,
        ''' and the same pick again gives the first pick's supplies, fluid and flow.
        ''' </summary>
        <Fact>
        Public Sub A_fluid_picked_again_after_Undo_gives_the_first_picks_flow()
            WithManifoldOnSharedSupply(
                Sub(form, doc, designStep, manifold)
                    Dim glycol = LoopCADAddOnBase.Instance().FluidTypeList().First(Function(f) Not f.IsEqualTo(manifold.Fluid))
                    Dim pick = Function()
                                   PickFluid(designStep, glycol)
                                   Return doc.RadiantHeatingSystem.WaterTempSupplies.Count & " " & manifold.Fluid.Name & " " & manifold.FlowRate.ToString()
                               End Function
                    Dim first = pick()
                    Assert.True(form.Undo())
                    Assert.Equal(first, pick())
                End Sub)
        End Sub

    End Class

End Namespace
