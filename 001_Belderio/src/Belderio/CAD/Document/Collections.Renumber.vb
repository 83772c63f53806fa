Namespace Belderio.CAD.Document

    ' Renumbering a quick design manifold's circuits with names of their own.
    Partial Public Class CircuitsCollection

        ''' <summary>Numbers the circuits in their present order from start, and names each prefix, separator, number ("Circuit 1").</summary>
        Public Sub RenumberCircuits(ByVal prefix As String, ByVal separator As String, ByVal start As Integer)
            Dim n = start
            For Each c In Me
                c.Number = n
                c.Name = prefix & separator & n.ToString
                n += 1
            Next
        End Sub

    End Class

End Namespace
