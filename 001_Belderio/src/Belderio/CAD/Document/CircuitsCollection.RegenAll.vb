Namespace Belderio.CAD.Document

    ' Regenerating every circuit of a list at once, after a drawing setting (fillets, leaders) or
    ' a view's values changed.
    Partial Public Class CircuitsCollection

        ''' <summary>Regenerates each circuit of the list (Circuit.Regen), so a changed drawing setting takes effect on them.</summary>
        Public Sub RegenAll()
            For Each c In Me
                c.Regen()
            Next
        End Sub

    End Class

End Namespace
