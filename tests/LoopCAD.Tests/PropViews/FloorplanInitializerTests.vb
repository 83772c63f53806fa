Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.NewProject

Namespace PropViews

    ''' <summary>A new project's levels laid out over the bottom construction chosen.</summary>
    Public Class FloorplanInitializerTests

        <Fact>
        Public Sub LevelsStackOverTheChosenBottom()
            Dim doc As New CADDocument
            FloorplanInitializer.SetupFloorplans(doc, 3, FloorplanStructureType.Basement)
            Assert.Equal({"Basement", "Main Floor", "Second Floor"}, doc.Floorplans.Select(Function(f) f.Name).ToArray())
            Assert.Equal(FloorplanStructureType.Basement, doc.Floorplans.BottomFloorplan.StructureType)

            ' Laid out again: the old levels go; a slab bottom is itself the main floor.
            FloorplanInitializer.SetupFloorplans(doc, 2, FloorplanStructureType.SlabOnGrade)
            Assert.Equal({"Main Floor", "Second Floor"}, doc.Floorplans.Select(Function(f) f.Name).ToArray())
            Assert.Equal(FloorplanStructureType.Floating, doc.Floorplans(1).StructureType)
        End Sub

    End Class

End Namespace
