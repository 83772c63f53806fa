' Checks that FloorplanSettingsControl2 holds edits until ApplyChanges and reports IsChanged while
' edits are pending. It leaves the structure type alone and maps each back loss check box to a
' BackLossMode value. Being in the Workspace collection keeps it from running alongside the other
' tests of that collection.
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports Xunit

Namespace LoopCAD

    ''' <summary>
    ''' The floorplan settings control: edits reach the floorplan only through ApplyChanges and only
    ''' when something changed; an empty name keeps the old one; clearing the back loss check is no
    ''' back loss.
    ''' </summary>
    <Collection("Workspace")>
    Public Class FloorplanSettingsControl2Tests

        <Fact>
        Public Sub EditsReachTheFloorplanOnlyWhenApplied()
            Dim doc As New CADDocument
            Dim floorplan = doc.Floorplans.CreateFloorplan("Main", FloorplanStructureType.Basement)
            floorplan.BacklossMode = BackLossMode.Calculated
            Using control As New FloorplanSettingsControl2
                control.Init(floorplan)
                ' Init alone leaves the control unchanged.
                Assert.False(control.IsChanged)

                control.NameTextBox.Text = "Lower"
                ' 9 ft, read back below as 108 in.
                control.WallHeightInputBox.Value = 9 * UnitLength.Feet
                control.IncludeBackLossesCheckBox.Checked = False
                Assert.True(control.IsChanged)
                ' The floorplan still has its old name until ApplyChanges.
                Assert.Equal("Main", floorplan.Name)

                control.ApplyChanges()
                Assert.Equal("Lower", floorplan.Name)
                Assert.Equal(108.0, floorplan.Settings.WallHeight.ConvertTo(UnitLength.Inches), 6)
                Assert.Equal(BackLossMode.None, floorplan.BacklossMode)
                Assert.Equal(FloorplanStructureType.Basement, floorplan.StructureType)
                Assert.False(control.IsChanged)

                ' A name of spaces only counts as empty, so the old name is kept.
                control.NameTextBox.Text = "  "
                ' Checking this second box is expected to give BackLossMode.Auto on apply.
                control.IncludeBacklossCheckbox2.Checked = True
                control.ApplyChanges()
                Assert.Equal("Lower", floorplan.Name)
                Assert.Equal(BackLossMode.Auto, floorplan.BacklossMode)
            End Using
        End Sub

    End Class

End Namespace
