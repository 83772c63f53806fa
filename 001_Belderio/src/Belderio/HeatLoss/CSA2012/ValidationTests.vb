Imports Belderio.Units
Imports Belderio.HeatLoss.CSA2012.Basements

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>
    ''' Checks the library's ground heat path calculations against baseline cases worked by hand
    ''' (soil k 1.4 W/m·K, bare concrete).
    ''' </summary>
    Public NotInheritable Class CSAValidationTests
        Private Sub New()
        End Sub

        ''' <summary>Within this relative difference a computed value passes.</summary>
        Public Const Tolerance As Double = 0.001

        ''' <summary>
        ''' One item a baseline case: the computed value, the expected one and Pass or Fail; the
        ''' title counts the failures.
        ''' </summary>
        Public Shared Function BaselineTestReport() As ReportGroup
            Dim g As New ReportGroup
            Dim failed = 0
            Dim check = Sub(name As String, computed As Double, expected As Double)
                            Dim ok = Math.Abs(computed - expected) <= Tolerance * Math.Abs(expected)
                            If Not ok Then failed += 1
                            g.AddItem(name, computed.ToString("0.0000") & " (expected " & expected.ToString("0.0000") & ") " & If(ok, "Pass", "Fail"))
                        End Sub
            Dim wallRsi = Calculations.ConcreteWallRsi + Calculations.InsideFilmRsi
            check("Below grade wall U, 0 to 2 m (W/m²·K)", Calculations.BelowGradeWallU(0, 2, 1.4, wallRsi), 1.004968)
            check("Basement floor U, 10 m wide, 2 m deep (W/m²·K)", Calculations.BasementFloorU(10, 2, 1.4, Calculations.ConcreteFloorRsi), 0.152465)
            Dim loc As New DesignLocation With {.OutdoorHeatingDesignTemp = -20.0 * UnitTemperature.Celcius}
            Dim basement = CSABasementCalculation.CalculateFoundationHeating(loc, Nothing, 10.0 * UnitTemperature.Celcius, 1.4 * UnitThermalConductivity.k_SI,
                10.0 * UnitLength.Meters, 100.0 * UnitArea.Meters2, 10.0 * UnitLength.Meters, 40.0 * UnitLength.Meters, 2.0 * UnitLength.Meters, 2.5 * UnitLength.Meters,
                1.0 * UnitArea.Meters2, UnitArea.Zero, Nothing, 20.0 * UnitTemperature.Celcius)
            check("Basement 100 m², 20 °C inside, -20 °C outside, soil 10 °C (W)", basement.HeatLoad.ConvertTo(UnitPower.Watts), 899.802)
            g.Title = "CSA validation: " & If(failed = 0, "all cases pass", failed & " case(s) fail")
            Return g
        End Function
    End Class
End Namespace
