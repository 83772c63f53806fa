Namespace Belderio.Reports

    ''' <summary>Writes yes/no settings as report text.</summary>
    Public NotInheritable Class BooleanHelper

        Private Sub New()
        End Sub

        ''' <summary>"Yes" for True, "No" for False.</summary>
        Public Shared Function ToYesNo(ByVal value As Boolean) As String
            Return If(value, "Yes", "No")
        End Function

    End Class

End Namespace
