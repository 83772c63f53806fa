Imports Belderio.CAD.Document

Namespace FileWalk

    Public Class SettingsCopyTests

        <Fact>
        Public Sub A_settings_tabs_copy_read_unchanged_saves_the_projects_state_so_leaving_the_tab_changes_nothing()
            Dim doc As New CADDocument
            ' A tab reads its copy's default panels and foundations (made the first time they are read).
            Dim radiant = doc.RadiantDesignDefaults.Clone()
            Dim panels = {radiant.DefaultPanelAboveGrade, radiant.DefaultPanelBelowGrade, radiant.DefaultSnowMeltPanel}
            Assert.True(radiant.Save().IsEqualTo(doc.RadiantDesignDefaults.Clone().Save()))
            Dim construction = doc.ConstructionDefaults.Clone()
            Dim foundations As Object() = {construction.CSABasement, construction.CSASlab, construction.CSABasementFoundation, construction.CSASlabFoundation}
            Assert.True(construction.SaveState().IsEqualTo(doc.ConstructionDefaults.SaveState()))
        End Sub

    End Class

End Namespace
