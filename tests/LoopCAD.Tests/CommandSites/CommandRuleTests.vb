' Runs three separate checks. The first meshes a finite-volume plate section with a water tube on
' its left edge and runs one iteration. The second saves a template into a folder that does not
' exist and inspects the exception. The third writes a stock panel structure as custom-structure
' JSON, loads it into a new structure and compares the two. Each check builds its own objects, and
' the file-based checks work under the temp folder.
Imports System.Drawing
Imports Belderio.Radiant.PanelNumericalModel
Imports Belderio.Units

Namespace CommandSites

    ''' <summary>What the placed commands rest on.</summary>
    Public Class CommandRuleTests

        <Fact>
        Public Sub A_tube_on_the_sections_line_of_symmetry_meshes_only_the_section()
            ' As Test FVM's heat transfer plate section: the tube centred on the left edge x = 0.
            Dim areas As New MaterialAreasCollection(New ModelGridSettings) With {
                .WaterTemperature = 40 * UnitTemperature.Celcius, .RoomTemperature = 20 * UnitTemperature.Celcius}
            ' Insulation covers x 0 to 100 and y 0 to 100, and plywood lies on it from y 100 to
            ' 119, so the section is 100 wide.
            areas.Add(New MaterialArea("Insulation", 0, 0, 100, 100, 0.04, Color.Khaki))
            areas.Add(New MaterialArea("Plywood", 0, 100, 100, 19, 0.13, Color.BurlyWood))
            ' The water area takes one number fewer than the rectangles and is held at a fixed 40,
            ' which matches the model's WaterTemperature.
            areas.Add(New MaterialArea("Water", 0, 92, 6, 0.6, Color.Blue) With {.FixedTemp = 40})
            areas.FVMModel.Initialize()
            ' Every node produced by Initialize must belong to a material area and lie within x 0
            ' to 100. The mesh therefore covers only the section, not the half of the tube that
            ' lies left of x = 0.
            For Each n As FVMNode In areas.FVMModel.Data
                Assert.NotNull(n.MaterialArea)
                Assert.InRange(n.xPos, 0, 100)
            Next
            ' One iteration with water at 40 °C and room air at 20 °C must already give the top
            ' surface a positive average temperature.
            areas.FVMModel.DoInteration()
            Assert.True(areas.FVMModel.AverageTopTemp() > 0)
        End Sub

        <Fact>
        Public Sub A_template_saved_to_a_missing_folder_fails_with_the_reason_inside()
            ' Save as Template's form offers the standard folder when the reason is a missing folder.
            Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N"), "t.htgt")
            Dim storage As New Belderio.Library.Storage
            ' SaveToFile reports the failure as an IOException that carries the
            ' DirectoryNotFoundException as its inner exception.
            Dim failure = Assert.Throws(Of IO.IOException)(Sub() storage.SaveToFile(path))
            Assert.IsType(Of IO.DirectoryNotFoundException)(failure.InnerException)
        End Sub

        <Fact>
        Public Sub An_exported_panel_structure_imports_as_the_same_structure()
            ' Export Panel Structures writes each custom structure's JSON; Import Panel Structures reads it back.
            Dim panel = Belderio.Radiant.GenericMaterials.LoopCADData.Instance.PanelStructures.First(Function(p) p.ID = "STAPLE_UP")
            Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".txt")
            ' The JSON is written in the same form as the export: indented, with null values left
            ' out.
            IO.File.WriteAllText(path, Newtonsoft.Json.JsonConvert.SerializeObject(New Belderio.LoopCAD.CustomPanelStructure(panel), Newtonsoft.Json.Formatting.Indented, New Newtonsoft.Json.JsonSerializerSettings With {.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore}))
            Try
                Dim imported As New Belderio.Radiant.RadiantPanelStructure
                ' LoadFromFile returns an empty string when it succeeds.
                Assert.Equal(String.Empty, imported.LoadFromFile(path))
                Assert.True(imported.IsEqualTo(panel))
                ' A structure read from a file counts as custom even though it was exported from a
                ' stock one.
                Assert.True(imported.IsCustom)
            Finally
                ' The temp file is deleted in Finally, so a failing assertion does not leave it
                ' behind.
                IO.File.Delete(path)
            End Try
        End Sub

    End Class

End Namespace
