Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' The Manual J (8th edition) residential load method: its identity.
    ''' </summary>
    Public NotInheritable Class ManualJ
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = "Manual J8"
        ''' <summary>Display name.</summary>
        Public Const Name As String = "Manual J 8th Edition"
        ''' <summary>One line description.</summary>
        Public Const Description As String = "Residential heating and cooling loads by the Manual J 8th edition procedure."

        ''' <summary>Logo (blank placeholder).</summary>
        Public Shared ReadOnly Property Logo As Image
            Get
                Return MethodLogo.Blank(120, 48)
            End Get
        End Property

        ''' <summary>Small logo (blank placeholder).</summary>
        Public Shared ReadOnly Property Logo_Small As Image
            Get
                Return MethodLogo.Blank(32, 16)
            End Get
        End Property
        ''' <summary>The constructions a new Manual J project starts from (new objects on each read).</summary>
        Public Shared ReadOnly Property DefaultConstructions As JDefaultConstructions
            Get
                Return New JDefaultConstructions
            End Get
        End Property
    End Class
End Namespace
