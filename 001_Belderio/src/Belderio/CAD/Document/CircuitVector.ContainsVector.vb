Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    Partial Public Class CircuitVectorCollection

        ''' <summary>True when one of the circuit vectors lies on the same two points as vector (in either direction).</summary>
        Public Function ContainsVector(ByVal vector As Vector) As Boolean
            If vector Is Nothing Then Return False
            For Each cv As CircuitVector In Me
                Dim v = cv.Vector
                If v Is Nothing Then Continue For
                If (v.Point1.IsEqualTo(vector.Point1) AndAlso v.Point2.IsEqualTo(vector.Point2)) OrElse
                   (v.Point1.IsEqualTo(vector.Point2) AndAlso v.Point2.IsEqualTo(vector.Point1)) Then Return True
            Next
            Return False
        End Function

    End Class

End Namespace
