Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' Manual J 8th edition design locations (first release of the tables).
    ''' </summary>
    Public NotInheritable Class ClimateData
        Private Sub New()
        End Sub

        ''' <summary>Source name the locations carry.</summary>
        Public Const Source As String = ManualJ.MethodID

        ''' <summary>The locations, in file order.</summary>
        Public Shared Function Locations() As DesignLocationCollection
            Return DesignLocationData.Locations(Source)
        End Function
    End Class

    ''' <summary>
    ''' Manual J 8th edition version 2 design locations (2014 tables), as the program ships them
    ''' now; the older "Manual J8 V2" source of earlier projects is the one the heat loss method
    ''' converter brings to these.
    ''' </summary>
    Public NotInheritable Class ClimateData2014
        Private Sub New()
        End Sub

        ''' <summary>Source name the locations carry.</summary>
        Public Const Source As String = "Manual J8 V2.5"

        ''' <summary>The locations, in file order.</summary>
        Public Shared Function Locations() As DesignLocationCollection
            Return DesignLocationData.Locations(Source)
        End Function
    End Class
End Namespace
