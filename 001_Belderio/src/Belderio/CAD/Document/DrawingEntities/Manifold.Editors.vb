Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.DrawingEntities

    ' What the manifold editors do to a manifold: copy it, name it, connect the circuits drawn to it.
    Partial Public Class Manifold

        ''' <summary>A copy of the manifold (same settings, own point, new ID), on no drawing.</summary>
        Public Function Copy() As Manifold
            Dim m = DirectCast(Clone(), Manifold)
            If m_Point IsNot Nothing Then m.m_Point = m_Point.Clone()
            Return m
        End Function

        ''' <summary>
        ''' Numbers the manifold one after the highest number of the other manifolds of its document
        ''' (or of its drawing) and names it "Manifold" and that number.
        ''' </summary>
        Public Sub SetDefaultManifoldName()
            Dim others As IEnumerable(Of Manifold)
            If Document IsNot Nothing Then
                others = Document.ManifoldsAll
            ElseIf ParentDrawing IsNot Nothing Then
                others = ParentDrawing.Manifolds
            Else
                others = Enumerable.Empty(Of Manifold)()
            End If
            Dim highest = others.Where(Function(m) m IsNot Me).Select(Function(m) m.Number).DefaultIfEmpty(0).Max()
            Number = highest + 1
            Name = "Manifold " & Number.ToString()
        End Sub

        ''' <summary>
        ''' Connects to the manifold the circuits of its drawing that have no manifold and start and
        ''' end on its point (see ManifoldCollection.CreateCircuits).
        ''' </summary>
        Public Sub CreateCircuits()
            Dim own As New ManifoldCollection
            own.Add(Me)
            own.CreateCircuits()
        End Sub

        ''' <summary>Turns the manifold by angleRadians (counterclockwise) about center: its point moves round center and its symbol turns with it.</summary>
        Public Sub Rotate(ByVal center As PointG, ByVal angleRadians As Double)
            If center IsNot Nothing AndAlso m_Point IsNot Nothing Then
                Dim dx = m_Point.X - center.X, dy = m_Point.Y - center.Y
                Dim c = Math.Cos(angleRadians), s = Math.Sin(angleRadians)
                m_Point.X = center.X + dx * c - dy * s
                m_Point.Y = center.Y + dx * s + dy * c
            End If
            m_Rotation += angleRadians
        End Sub

    End Class

End Namespace
