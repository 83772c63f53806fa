Imports Belderio.CAD.Document
Imports Belderio.Units

Namespace Surfaces

    ''' <summary>The design and construction defaults the heat loss methods read.</summary>
    Public Class DesignDefaultsSurfaceTests

        <Fact>
        Public Sub SoilFactorCategoryAndCopiesFollowTheSettings()
            Dim doc As New CADDocument
            doc.DesignSettings.CSASettings.SoilType = Belderio.HeatLoss.CSA2012.SoilType.HighConductivity
            Assert.Equal(2.2 / 1.4, doc.DesignSettings.SoilType.Factor, 9)
            doc.DesignSettings.IsCommercialMode = True
            Assert.Equal(Belderio.Radiant.ProjectCategoryEnum.Commercial, doc.DesignSettings.ProjectCategory)
            ' A copy's air handler settings and foundations are its own.
            Dim copy = doc.DesignSettings.Clone()
            copy.AirHandlerDefaultSettings.HeatingDeltaT = 40 * UnitTemperatureDiff.Fahernheit
            Assert.Null(doc.DesignSettings.AirHandlerDefaultSettings.HeatingDeltaT)
            Dim defaults = doc.ConstructionDefaults
            Dim copied = defaults.Clone()
            copied.CSASlab.Insulation = 10 * UnitRValue.R
            Assert.Equal(0.0, defaults.CSASlab.Insulation.ConvertTo(UnitRValue.R), 9)
            ' Set to Nothing, the project's basement width is the default one again.
            defaults.BasementWidth = 30 * UnitLength.Feet
            defaults.BasementWidth = Nothing
            Assert.Equal(24.0, defaults.BasementWidth.ConvertTo(UnitLength.Feet), 9)
            Assert.Equal(3.0, (9 * UnitArea.Feet2).Sqrt.ConvertTo(UnitLength.Feet), 9)
        End Sub

    End Class

End Namespace
