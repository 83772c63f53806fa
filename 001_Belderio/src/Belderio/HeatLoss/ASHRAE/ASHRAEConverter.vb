Namespace Belderio.HeatLoss.ASHRAE
    ''' <summary>Moves a project's inputs to the ASHRAE method.</summary>
    Public NotInheritable Class ASHRAEConverter
        Private Sub New()
        End Sub

        ''' <summary>The ASHRAE location in the same city and province or state; Nothing where there is none.</summary>
        Public Shared Function LocationSettings(location As DesignLocation) As DesignLocation
            Return ClimateData.Locations().FindEquivalentLocation(location)
        End Function
    End Class
End Namespace
