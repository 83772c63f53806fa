' Checks CreateFloorplan given an ID and a settings object. The floorplan keeps that ID and gets
' its own copy of the settings, so changing the first floorplan's wall height from 9 ft to 8 ft
' leaves the second floorplan, made from the same settings, at 9 ft.
Imports Belderio.CAD.Document
Imports Belderio.Units

Namespace LoopCAD

    ''' <summary>A floorplan made from a template's floorplan keeps its ID and gets its own copy of the settings.</summary>
    Public Class TemplateFloorplanTests

        <Fact>
        Public Sub FloorplanFromATemplate_KeepsTheIdAndCopiesTheSettings()
            Dim settings As New FloorplanSettings With {.WallHeight = 9.0 * UnitLength.Feet}
            Dim id = Guid.NewGuid()
            Dim doc As New CADDocument

            Dim first = doc.Floorplans.CreateFloorplan("Main", id, settings)
            Dim second = doc.Floorplans.CreateFloorplan("Upper", Guid.NewGuid(), settings)

            Assert.Equal(id, first.ID)
            Assert.Equal(9.0, first.Settings.WallHeight.ConvertTo(UnitLength.Feet), 6)
            Assert.NotSame(settings, first.Settings)
            first.Settings.WallHeight = 8.0 * UnitLength.Feet
            Assert.Equal(9.0, second.Settings.WallHeight.ConvertTo(UnitLength.Feet), 6)
        End Sub

    End Class

End Namespace
