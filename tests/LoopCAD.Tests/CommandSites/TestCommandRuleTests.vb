Imports System.Drawing
Imports Belderio.Radiant.PanelNumericalModel
Imports Belderio.Units

Namespace CommandSites

    ''' <summary>What the Testing menu's commands rest on.</summary>
    Public Class TestCommandRuleTests

        <Fact>
        Public Sub A_tube_on_the_sections_line_of_symmetry_meshes_only_the_section()
            ' As Test FVM's heat transfer plate section: the tube centred on the left edge x = 0.
            Dim areas As New MaterialAreasCollection(New ModelGridSettings) With {
                .WaterTemperature = 40 * UnitTemperature.Celcius, .RoomTemperature = 20 * UnitTemperature.Celcius}
            areas.Add(New MaterialArea("Insulation", 0, 0, 100, 100, 0.04, Color.Khaki))
            areas.Add(New MaterialArea("Plywood", 0, 100, 100, 19, 0.13, Color.BurlyWood))
            areas.Add(New MaterialArea("Water", 0, 92, 6, 0.6, Color.Blue) With {.FixedTemp = 40})
            areas.FVMModel.Initialize()
            For Each n As FVMNode In areas.FVMModel.Data
                Assert.NotNull(n.MaterialArea)
                Assert.InRange(n.xPos, 0, 100)
            Next
            areas.FVMModel.DoInteration()
            Assert.True(areas.FVMModel.AverageTopTemp() > 0)
        End Sub

    End Class

End Namespace
