Namespace Belderio.HeatLoss.ManualJ

    ''' <summary>Moves a Manual J project's inputs to the present Manual J tables.</summary>
    Public NotInheritable Class ManualJConverter

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The location of the Manual J 8th edition version 2 tables standing for
        ''' <paramref name="location"/>: same city and state or province, else same city, else
        ''' Chicago.
        ''' </summary>
        Public Shared Function LocationSettings(ByVal location As DesignLocation) As DesignLocation
            Return ClimateData2014.Locations().SafeFindEquivalentLocation(location, "Chicago")
        End Function

    End Class

End Namespace
