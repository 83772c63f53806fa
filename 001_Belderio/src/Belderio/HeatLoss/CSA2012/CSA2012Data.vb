Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>
    ''' The CSA F280-12 method's design locations, disclaimer and logos.
    ''' </summary>
    Public NotInheritable Class CSA2012Data
        Private Sub New()
        End Sub

        ''' <summary>Source name the locations carry.</summary>
        Public Const Source As String = "CSA F280-12"

        ''' <summary>Text shown with the method's results.</summary>
        Public Const Disclaimer As String = "Heat losses and gains are estimated following the CSA F280-12 procedure from the data entered. " &
            "The designer remains responsible for checking the inputs and the results against the standard."

        ''' <summary>The locations, in file order.</summary>
        Public Shared Function Locations() As DesignLocationCollection
            Return DesignLocationData.Locations(Source)
        End Function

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
