' Checks that ManualProjectInitializer gives a document a first floor plan only when it has none
' and is not a snow melt project. An existing set of floors and the chosen current floor are left
' unchanged.
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.NewProject

Namespace LoopCAD

    ''' <summary>A project from the new-project wizard gets a current floor plan unless it is a snow melt project.</summary>
    Public Class NewProjectTests

        <Fact>
        Public Sub ManualProjectInitializer_AddsAFirstFloorOnlyWhereNeeded()
            Dim initializer As New ManualProjectInitializer

            ' A fresh document gets exactly one floor plan, and that plan becomes current.
            Dim empty As New CADDocument
            initializer.InitializeProject(empty)
            Assert.Equal(1, empty.Floorplans.Count)
            Assert.Same(empty.Floorplans(0), empty.CurrentFloorplan)

            ' Two floors with the second current: the count stays 2 and index 1 stays current.
            Dim withFloors As New CADDocument
            withFloors.Floorplans.CreateFloorplan("Basement")
            withFloors.Floorplans.CreateFloorplan("Main")
            withFloors.CurrentFloorplan = withFloors.Floorplans(1)
            initializer.InitializeProject(withFloors)
            Assert.Equal(2, withFloors.Floorplans.Count)
            Assert.Same(withFloors.Floorplans(1), withFloors.CurrentFloorplan)

            ' Snow melt projects get no floor plan at all.
            Dim snowMelt As New CADDocument
            snowMelt.RadiantDesignDefaults.IsSnowMeltProject = True
            initializer.InitializeProject(snowMelt)
            Assert.Equal(0, snowMelt.Floorplans.Count)
        End Sub

    End Class

End Namespace
