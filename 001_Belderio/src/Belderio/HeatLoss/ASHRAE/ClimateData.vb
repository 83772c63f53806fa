Namespace Belderio.HeatLoss.ASHRAE
    ''' <summary>
    ''' ASHRAE Fundamentals design locations.
    ''' </summary>
    Public NotInheritable Class ClimateData
        Private Sub New()
        End Sub

        ''' <summary>Source name the locations carry.</summary>
        Public Const Source As String = ASHRAE.MethodID

        ''' <summary>The locations, in file order.</summary>
        Public Shared Function Locations() As DesignLocationCollection
            Return DesignLocationData.Locations(Source)
        End Function
    End Class
End Namespace
