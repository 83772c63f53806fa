' Checks that a cloned settings object is independent of the project. Saving an untouched copy
' gives the same state as the project's, and a change made on the copy reaches the project only
' when the copy's saved state is restored into it.
Imports Belderio.CAD.Document

Namespace FileWalk

    Public Class SettingsCopyTests

        <Fact>
        Public Sub A_settings_tabs_copy_read_unchanged_saves_the_projects_state_so_leaving_the_tab_changes_nothing()
            Dim doc As New CADDocument
            ' A tab reads its copy's default panels and foundations (made the first time they are read).
            Dim radiant = doc.RadiantDesignDefaults.Clone()
            ' Only the copy's defaults are read before the comparison, and the copy's saved state
            ' must still equal a fresh copy of the project's.
            Dim panels = {radiant.DefaultPanelAboveGrade, radiant.DefaultPanelBelowGrade, radiant.DefaultSnowMeltPanel}
            Assert.True(radiant.Save().IsEqualTo(doc.RadiantDesignDefaults.Clone().Save()))
            Dim construction = doc.ConstructionDefaults.Clone()
            ' The foundations are read on the copy only, and the copy is then compared with the
            ' project's own SaveState rather than with a second clone.
            Dim foundations As Object() = {construction.CSABasement, construction.CSASlab, construction.CSABasementFoundation, construction.CSASlabFoundation}
            Assert.True(construction.SaveState().IsEqualTo(doc.ConstructionDefaults.SaveState()))
        End Sub

        <Fact>
        Public Sub A_Manual_J_setting_changed_on_a_copy_stays_off_the_project_until_applied_and_then_counts_as_a_change()
            Dim doc As New CADDocument
            Dim settings = doc.DesignSettings.Clone()
            Assert.True(settings.SaveState().IsEqualTo(doc.DesignSettings.SaveState()))
            settings.ManualJ.IncludeBlowerLoad = True
            Assert.False(doc.DesignSettings.ManualJ.IncludeBlowerLoad)
            Assert.False(settings.SaveState().IsEqualTo(doc.DesignSettings.SaveState()))
            ' RestoreState is the apply step. Afterwards the project holds the new value but keeps
            ' its own ManualJ object, as the NotSame check confirms.
            doc.DesignSettings.RestoreState(settings.SaveState())
            Assert.True(doc.DesignSettings.ManualJ.IncludeBlowerLoad)
            Assert.NotSame(settings.ManualJ, doc.DesignSettings.ManualJ)
        End Sub

    End Class

End Namespace
