' Checks that a floorplan's background settings, made through the shared workspace, come back the
' same after the project is saved to a file and opened again, and that Clear leaves no background
' and no hidden layers.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Application

    <Collection("Workspace")>
    Public Class BackgroundSettingsTests

        <Fact>
        Public Sub A_floorplans_background_is_saved_with_the_project_and_cleared_to_nothing()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Dim doc = aw.NewDocument()
            Dim plan = doc.Floorplans.CreateFloorplan("Main")
            With plan.BackgroundSettings
                Assert.False(.IsBackgroundSet)
                .SetDrawingFile("plan.dwg")
                .InsertPoint = New PointG(10, 20)
                .Rotation = 90
                .LengthUnit = UnitLengthEnum.Feet
                .HiddenLayers.Add("Furniture")
                .Monochrome = True
                Assert.True(.IsBackgroundSet)
            End With
            ' A unique temp file. Finally closes the document and deletes the file even when an
            ' assert fails.
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".htg")
            Try
                aw.SaveDocument(file)
                ' OpenDocument reads the file into a new document, so every value checked below
                ' came from the file.
                Dim back = aw.OpenDocument(file).Floorplans(0).BackgroundSettings
                Assert.Equal(BackgroundType.Drawing_File, back.BackgroundType)
                Assert.Equal("plan.dwg", back.FileName)
                Assert.True(back.InsertPoint.IsEqualTo(New PointG(10, 20)))
                Assert.Equal(90.0, back.Rotation)
                Assert.Equal(UnitLengthEnum.Feet, back.LengthUnit)
                Assert.Equal({"Furniture"}, back.HiddenLayers)
                Assert.True(back.Monochrome)

                ' Clear empties the hidden layers as well as the file and the background type.
                back.Clear()
                Assert.False(back.IsBackgroundSet)
                Assert.Empty(back.HiddenLayers)
            Finally
                aw.CloseDocument()
                IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
