Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry

Namespace Grids

    ''' <summary>Level stacking and pieces of a run.</summary>
    Public Class GridsTests

        <Fact>
        Public Sub ALevelStackedOnAnotherGoesRightAboveIt()
            Dim doc As New CADDocument
            Dim basement = doc.Floorplans.CreateFloorplan("Basement")
            Dim main = doc.Floorplans.CreateFloorplan("Main")
            Dim added = doc.Floorplans.CreateFloorplan("Added")
            added.FloorplanBelow = basement
            Assert.Equal({"Basement", "Added", "Main"}, doc.Floorplans.Select(Function(f) f.Name).ToArray())
            Assert.Same(added, main.FloorplanBelow)
            ' Stacked on nothing, a level has no level below, wherever it is listed.
            main.FloorplanBelow = Nothing
            Assert.Null(main.FloorplanBelow)
        End Sub

        <Fact>
        Public Sub ARunIsCutIntoWholePiecesOrIntoTheLeastNumber()
            Dim run As New Vector(0, 0, 30, 0)
            Dim pieces = run.SubdivideToLengths(14, 1)
            Assert.Equal(2, pieces.Count)
            Assert.Equal(14.0, pieces(1).Length, 6)
            Assert.Equal(28.0, pieces(1).Point2.X, 6)
            ' Shorter than a piece: the least number of equal pieces.
            Dim short9 = New Vector(0, 0, 9, 0).SubdivideToLengths(14, 1)
            Assert.Equal(1, short9.Count)
            Assert.Equal(9.0, short9(0).Length, 6)
        End Sub

    End Class

End Namespace
