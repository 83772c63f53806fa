' Checks two things the settings tabs read from a CADDocument. The first is which project type its
' radiant system reports as the snow melt and commercial flags are set. The second is how its
' header's SaveState and RestoreState carry title block and building values from one document to
' another.
Imports Belderio.CAD.Document
Imports Xunit

Namespace SettingTabs

    ''' <summary>What the settings tabs read from the document: its project type and its title block's state.</summary>
    Public Class SettingTabsTests

        <Fact>
        Public Sub ProjectType_CommercialBeforeSnowMeltBeforeResidential()
            Dim doc As New CADDocument
            ' A new document is Residential. Snow melt then overrides it, and commercial overrides
            ' snow melt even while snow melt stays set.
            Assert.Equal(RadiantProjectType.Residential, doc.RadiantHeatingSystem.ProjectType)
            doc.RadiantDesignDefaults.IsSnowMeltProject = True
            Assert.Equal(RadiantProjectType.SnowMelt, doc.RadiantHeatingSystem.ProjectType)
            doc.DesignSettings.IsCommercialMode = True
            Assert.Equal(RadiantProjectType.Commercial, doc.RadiantHeatingSystem.ProjectType)
        End Sub

        <Fact>
        Public Sub Header_RestoreState_CarriesTitleBlockAndBuilding_KeepsWhatTheStateLacks()
            Dim source As New CADDocument
            source.Header.Name = "Smith House"
            source.Header.DocumentDate = New Date(2020, 5, 1)
            source.Header.BuildingInformation.City = "Calgary"
            Dim target As New CADDocument
            target.Header.Notes = "kept"
            ' The restore overwrites the target's Notes with the source's value, so the "kept"
            ' text is gone afterwards.
            target.Header.RestoreState(source.Header.SaveState())
            Assert.Equal("Smith House", target.Header.Name)
            Assert.Equal(New Date(2020, 5, 1), target.Header.DocumentDate)
            Assert.Equal("Calgary", target.Header.BuildingInformation.City)
            Assert.Equal("", target.Header.Notes)

            ' A state holding only Number changes Number and leaves Name from the earlier restore,
            ' so fields missing from a state are kept.
            Dim state As New Belderio.Library.Storage
            state.WriteValue("Number", "42")
            target.Header.RestoreState(state)
            Assert.Equal("42", target.Header.Number)
            Assert.Equal("Smith House", target.Header.Name)
        End Sub

    End Class

End Namespace
