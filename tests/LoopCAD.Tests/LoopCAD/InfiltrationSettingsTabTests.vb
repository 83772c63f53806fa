Imports Belderio.CAD.Application
Imports Belderio.LoopCAD

Namespace LoopCAD

    <Collection("Workspace")>
    Public Class InfiltrationSettingsTabTests

        <Fact>
        Public Sub The_settings_tab_edits_a_copy_and_applies_it_as_one_undoable_change()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New Application.TestAddOn)
            Dim doc = aw.NewDocument()
            Dim before = doc.InfiltrationSettings.AIM2.ACH_50Pa
            Using tab As New InfiltrationSettingsCSA2012
                CType(tab, ISettingsTab).ReadProperties()
                Dim achField = AllControls(tab).OfType(Of Belderio.UI.MeasureInputTextBox).First(Function(b) b.DataBindings.Count > 0 AndAlso b.DataBindings(0).BindingMemberInfo.BindingField = "ACH_50Pa")
                achField.Text = "7.5"
                Assert.True(achField.CommitEntry())
                Assert.Equal(before, doc.InfiltrationSettings.AIM2.ACH_50Pa)
                CType(tab, ISettingsTab).ApplyProperties()
            End Using
            Assert.Equal(7.5, doc.InfiltrationSettings.AIM2.ACH_50Pa.ConvertTo(Belderio.Units.UnitRate.PerHour), 6)
            doc.Undo()
            Assert.Equal(before, doc.InfiltrationSettings.AIM2.ACH_50Pa)
            ' The workspace is left with no project, as the next test's program start expects.
            aw.CurrentDocument = Nothing
        End Sub

    End Class

End Namespace
