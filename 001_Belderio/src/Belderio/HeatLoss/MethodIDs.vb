Namespace Belderio.HeatLoss.CSAF28012
    ''' <summary>The CSA F280-12 heat loss and gain method: its identity.</summary>
    Public NotInheritable Class CSAF28012
        Private Sub New()
        End Sub

        ''' <summary>Key of the method (the source name its locations carry).</summary>
        Public Const MethodID As String = Belderio.HeatLoss.CSA2012.CSA2012Data.Source
    End Class
End Namespace

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>The Manual J heat loss method's key, as the method classes are known by.</summary>
    Public NotInheritable Class ManualJHeatloss
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = ManualJ.MethodID
    End Class
End Namespace

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>The CSA F280-12 heat loss method's key, as the method classes are known by.</summary>
    Public NotInheritable Class CSA2012Heatloss
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = Belderio.HeatLoss.CSAF28012.CSAF28012.MethodID
    End Class
End Namespace

Namespace Belderio.HeatLoss.CSA
    ''' <summary>The CSA F280-M90 heat loss method's key, as the method classes are known by.</summary>
    Public NotInheritable Class CSAHeatloss
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = CSAF280.MethodID
    End Class

    ''' <summary>The ASHRAE heat loss method's key, as the method classes are known by.</summary>
    Public NotInheritable Class ASHRAEHeatloss
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = Belderio.HeatLoss.ASHRAE.ASHRAE.MethodID
    End Class
End Namespace

Namespace Belderio.HeatLoss
    ''' <summary>The user entered (manual) heat loss method's key, as the method classes are known by.</summary>
    Public NotInheritable Class ManualHeatlossMethod
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = Manual.Manual.MethodID
    End Class
End Namespace
