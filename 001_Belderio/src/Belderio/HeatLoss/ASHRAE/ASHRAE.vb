Namespace Belderio.HeatLoss.ASHRAE
    ''' <summary>
    ''' The ASHRAE Fundamentals heat loss method: its identity.
    ''' </summary>
    Public NotInheritable Class ASHRAE
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = "ASHRAE"
        ''' <summary>Display name.</summary>
        Public Const Name As String = "ASHRAE Fundamentals"
    End Class
End Namespace
