' Sets a radiant manifold's component count and heating body headloss, writing both back onto the
' manifold object passed in.
Imports Belderio.LoopCAD
Namespace Global.Belderio.Radiant.RadiantModel
Public Class ManifoldCalculator

    Public Overridable Sub CalculateManifold(manifold As Belderio.Radiant.RadiantModel.RadiantManifold)
        manifold.NumberOfManifoldComponents = 1
        ' Headloss uses the circuit count, the total flow, the flow of the highest-headloss
        ' circuit, the supply fluid and the headloss calculation temperature.
        manifold.Heating.BodyHeadloss = LoopCADAddOnBase.RadiantCalculations.CalculateManifoldBodyHeadloss(manifold.ManifoldSettings, manifold.NumberOfCircuits, manifold.Heating.Flowrate, manifold.Heating.FlowOfMaxHeadlossCircuit, manifold.WaterTemperatureSupply.Fluid, manifold.HeadLossCalculationTemp)
    End Sub
End Class
End Namespace
