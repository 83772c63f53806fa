Namespace Belderio.HeatLoss.ASHRAE
    ''' <summary>
    ''' The ASHRAE method's disclaimer and logos.
    ''' </summary>
    Public NotInheritable Class ASHRAEData
        Private Sub New()
        End Sub

        ''' <summary>Text shown with the method's results.</summary>
        Public Const Disclaimer As String = "Heat losses are estimated following the ASHRAE Fundamentals residential procedure from the data entered. " &
            "The designer remains responsible for checking the inputs and the results."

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
    End Class
End Namespace
