Namespace Belderio.CAD.Geometry

    Partial Public Class Polyline

        ''' <summary>
        ''' Rounds the corners (see Fillet()); corners that carry no radius of their own get radius
        ''' (0 or less keeps the default radius).
        ''' </summary>
        Public Sub Fillet(ByVal radius As Double)
            If radius > 0 Then
                For i As Integer = 1 To m_Points.Count - 2
                    Dim r As Double
                    If String.IsNullOrEmpty(m_Points(i).Tag) OrElse Not Double.TryParse(m_Points(i).Tag, r) OrElse r <= 0 Then m_Points(i).Tag = CStr(radius)
                Next
            End If
            Fillet()
        End Sub

    End Class

End Namespace
