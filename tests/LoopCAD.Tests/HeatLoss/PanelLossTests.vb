Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.Radiant

Namespace HeatLoss

    ''' <summary>Back losses of a radiant floor panel, worked from the tubing plane temperature.</summary>
    Public Class PanelLossTests

        ''' <summary>100 mm of concrete (k 1.4) with the tubes 50 mm down, over RSI 1.76 of insulation.</summary>
        Private Shared Function Panel() As RadiantPanelStructure
            Dim p As New RadiantPanelStructure With {.Name = "Slab"}
            p.PanelAssembly.Layers.Add(New TubingLayer With {.Material = New BuildingMaterial("Concrete", 1.4 * UnitThermalConductivity.k_SI),
                                       .Thickness = 100 * UnitLength.mm, .TubeOffset = 50 * UnitLength.mm})
            p.PanelAssembly.Layers.Add(New BuildingLayerSimple("Insulation", 50 * UnitLength.mm, 1.76 * UnitRValue.RSI))
            Return p
        End Function

        <Fact>
        Public Sub BackLossFromTheTubingPlane()
            Dim calc As New CSAPanelLossCalculations
            Dim q = 50.0 * UnitPowerFlux.Watts_Per_m2
            Dim covering = 0.1 * UnitRValue.RSI
            ' Tubes at 27 + (0.1 + 0.05/1.4) × 50 = 33.79 °C.
            Assert.Equal(33.786, CSAPanelLossCalculations.TubeTemperature(Panel(), q, 27.0 * UnitTemperature.Celcius, covering).ConvertTo(UnitTemperature.Celcius), 3)
            ' Over a 10 °C space: 20 m² × 23.79 K / (1.76 + 0.0357).
            Dim suspended = calc.PanelLossSuspended(Panel(), q, 20.0 * UnitArea.Meters2, 27.0 * UnitTemperature.Celcius, 10.0 * UnitTemperature.Celcius, covering)
            Assert.Equal(264.9, suspended.ConvertTo(UnitPower.Watts), 1)

            ' On grade the panel's insulation counts under the whole heated area even on an uninsulated slab.
            Dim bare As New Belderio.HeatLoss.CSA.CSASlab
            Dim slabLoss = calc.PanelLossSlab(Panel(), bare, q, 20.0 * UnitArea.Meters2, 18.0 * UnitLength.Meters, 27.0 * UnitTemperature.Celcius, covering, 10.0 * UnitTemperature.Celcius, 1.0)
            Dim insulated As New Belderio.HeatLoss.CSA.CSASlab With {.SlabTable = Belderio.HeatLoss.CSA.CSABasementTable.FromName("9C"), .Insulation = 1.76 * UnitRValue.RSI}
            Dim expected = insulated.CalculateSlabLoss(18.0 * UnitLength.Meters, 20.0 * UnitArea.Meters2, 10.0 * UnitTemperature.Celcius, 33.786 * UnitTemperature.Celcius, 1.0)
            Assert.Equal(expected.ConvertTo(UnitPower.Watts), slabLoss.ConvertTo(UnitPower.Watts), 1)
            Assert.True(slabLoss.ConvertTo(UnitPower.Watts) < bare.CalculateSlabLoss(18.0 * UnitLength.Meters, 20.0 * UnitArea.Meters2, 10.0 * UnitTemperature.Celcius, 33.786 * UnitTemperature.Celcius, 1.0).ConvertTo(UnitPower.Watts))
        End Sub
    End Class
End Namespace
