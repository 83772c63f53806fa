Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.DrawingEntities

    ' What the manifold editors do to a manifold: copy it, name it, connect the circuits drawn to it.
    Partial Public Class Manifold

        ''' <summary>
        ''' A copy of the manifold (same settings, own point, new ID), on no drawing, numbered and
        ''' named one after the highest number of the manifolds of this one's document (this one
        ''' included), as a placed manifold is.
        ''' </summary>
        Public Function Copy() As Manifold
            Dim m = DirectCast(Clone(), Manifold)
            If m_Point IsNot Nothing Then m.m_Point = m_Point.Clone()
            m.SetNumberAndName(HighestManifoldNumber(Nothing) + 1)
            Return m
        End Function

        ''' <summary>
        ''' Numbers the manifold one after the highest number of the other manifolds of its document
        ''' (or of its drawing) and names it "Manifold" and that number.
        ''' </summary>
        Public Sub SetDefaultManifoldName()
            SetNumberAndName(HighestManifoldNumber(Me) + 1)
        End Sub

        ''' <summary>The highest number of the manifolds of this one's document (or drawing) but except, or 0.</summary>
        Private Function HighestManifoldNumber(ByVal except As Manifold) As Integer
            Dim others As IEnumerable(Of Manifold)
            If Document IsNot Nothing Then
                others = Document.ManifoldsAll
            ElseIf ParentDrawing IsNot Nothing Then
                others = ParentDrawing.Manifolds
            Else
                others = Enumerable.Empty(Of Manifold)()
            End If
            Return others.Where(Function(m) m IsNot except).Select(Function(m) m.Number).DefaultIfEmpty(0).Max()
        End Function

        Private Sub SetNumberAndName(ByVal value As Integer)
            Number = value
            Name = "Manifold " & value.ToString()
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
