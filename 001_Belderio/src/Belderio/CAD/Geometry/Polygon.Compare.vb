Namespace Belderio.CAD.Geometry

    Partial Public Class Polygon

        ''' <summary>
        ''' True when other has the same corners in the same cyclic order, in either direction and
        ''' from any starting corner (a closing point repeating the first is ignored).
        ''' </summary>
        Public Function IsEqualTo(ByVal other As Polygon, Optional ByVal tol As Double = -1.0) As Boolean
            If other Is Nothing Then Return False
            Dim a = Corners(Me), b = Corners(other)
            If a.Count <> b.Count Then Return False
            If a.Count = 0 Then Return True
            Dim n = a.Count
            For start As Integer = 0 To n - 1
                If Not a(0).IsEqualTo(b(start), tol) Then Continue For
                Dim forward = True, backward = True
                For i As Integer = 0 To n - 1
                    If forward AndAlso Not a(i).IsEqualTo(b((start + i) Mod n), tol) Then forward = False
                    If backward AndAlso Not a(i).IsEqualTo(b((start - i + n) Mod n), tol) Then backward = False
                Next
                If forward OrElse backward Then Return True
            Next
            Return False
        End Function

        Private Shared Function Corners(ByVal pg As Polygon) As List(Of PointG)
            Dim pts As New List(Of PointG)(pg.Points)
            If pts.Count > 1 AndAlso pts(0).IsEqualTo(pts(pts.Count - 1)) Then pts.RemoveAt(pts.Count - 1)
            Return pts
        End Function

    End Class

End Namespace
