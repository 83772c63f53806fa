Imports Belderio.LoopCAD
Imports Xunit

Namespace LoopCAD

    ''' <summary>
    ''' The panel temperature test's calculation: the log mean water to room temperature difference
    ''' (and its limits), and the mean surface temperature of the heated floor.
    ''' </summary>
    Public Class PanelCalcTestDialogTests

        <Fact>
        Public Sub LogMeanDifferenceAndSurfaceTemperature()
            ' 45/35 °C water in a 20 °C room: (25 - 15) / ln(25 / 15) = 19.576 K.
            Assert.Equal(19.576, PanelCalcTestDialog.LogMeanTemperatureDifference(45, 35, 20), 3)
            ' Equal supply and return: the plain difference, not 0/0.
            Assert.Equal(20.0, PanelCalcTestDialog.LogMeanTemperatureDifference(40, 40, 20), 6)
            ' 108 W/m² over a 20 °C room: 20 + 108 / 10.8 = 30 °C.
            Assert.Equal(30.0, PanelCalcTestDialog.AverageSurfaceTemperature(108, 20), 6)
        End Sub

        <Fact>
        Public Sub WaterNotWarmerThanTheRoomIsRefused()
            Assert.Throws(Of ArgumentException)(Function() PanelCalcTestDialog.LogMeanTemperatureDifference(40, 20, 20))
            Assert.Throws(Of ArgumentException)(Function() PanelCalcTestDialog.LogMeanTemperatureDifference(18, 16, 20))
        End Sub

    End Class

End Namespace
