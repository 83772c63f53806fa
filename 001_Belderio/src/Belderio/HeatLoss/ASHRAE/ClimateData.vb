Namespace Belderio.HeatLoss.ASHRAE
    ''' <summary>
    ''' ASHRAE Fundamentals design locations.
    ''' </summary>
    Public NotInheritable Class ClimateData
        Private Sub New()
        End Sub

        ''' <summary>Source name of the earlier ASHRAE locations (the method's key), that a project made with them still carries.</summary>
        Public Const Source As String = ASHRAE.MethodID

        ''' <summary>Source name the present locations carry (the method checks for an "ASHRAE Fundamentals 20..." source).</summary>
        Public Const CurrentSource As String = "ASHRAE Fundamentals 2017"

        ''' <summary>The present locations, in file order.</summary>
        Public Shared Function Locations() As DesignLocationCollection
            Return DesignLocationData.Locations(CurrentSource)
        End Function
    End Class
End Namespace
