Namespace Belderio.CAD.Geometry

    Partial Public Class Polyline

        ''' <summary>
        ''' Rounds the corners with the given radius; corners that carry their own radius (in their
        ''' point's Tag) keep it.
        ''' </summary>
        Public Sub Fillet(ByVal radius As Double)
            Dim untagged = m_Points.Cast(Of PointG)().Where(Function(p) String.IsNullOrEmpty(p.Tag)).ToList()
            Dim oldTags = untagged.Select(Function(p) p.Tag).ToList()
            For Each p In untagged
                p.Tag = radius.ToString()
            Next
            Try
                Fillet()
            Finally
                For i = 0 To untagged.Count - 1
                    untagged(i).Tag = oldTags(i)
                Next
            End Try
        End Sub

    End Class

    Partial Public Class Vector

        ''' <summary>
        ''' The vector cut into pieces of the given length, in order from Point1 (a remainder shorter
        ''' than a piece is left off). When fewer than minCount whole pieces fit, the vector is cut
        ''' into minCount equal pieces instead.
        ''' </summary>
        Public Function SubdivideToLengths(ByVal pieceLength As Double, ByVal minCount As Integer) As VectorCollection
            Dim result As New VectorCollection
            Dim total As Double = Length
            If total <= 0 Then Return result
            Dim count As Integer = If(pieceLength > 0, CInt(Math.Floor(total / pieceLength + 0.000000001)), 0)
            Dim size As Double = pieceLength
            If count < minCount Then
                count = Math.Max(1, minCount)
                size = total / count
            End If
            For i = 0 To count - 1
                Dim a = PointAlongVector(i * size, Point1)
                Dim b = PointAlongVector((i + 1) * size, Point1)
                result.Add(New Vector(a, b))
            Next
            Return result
        End Function

    End Class

End Namespace
