Namespace Belderio.HeatLoss.Manual
    ''' <summary>
    ''' The user entered (manual) heat loss method: its identity.
    ''' </summary>
    Public NotInheritable Class Manual
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = "Manual"
    End Class
End Namespace
