Imports System.Collections.ObjectModel

Namespace Belderio.CAD.Document.DrawingEntities

    ' A copy of a pipe has fittings of its own, so changing the fittings of one pipe (a split, a
    ' join, a copy moved) leaves the other's alone.
    Partial Public Class Pipe

        ''' <summary>A copy with its own path and its own copies of the inline fittings (new IDs), on no drawing.</summary>
        Public Overrides Function Clone() As CADEntity
            Dim c = DirectCast(MyBase.Clone(), Pipe)
            c.m_InlineFittings = New Collection(Of InlineFitting)
            For Each f In m_InlineFittings
                c.m_InlineFittings.Add(New InlineFitting(f.FittingType) With {.Name = f.Name, .Position = f.Position, .LastLocation = If(f.LastLocation Is Nothing, Nothing, f.LastLocation.Clone())})
            Next
            Return c
        End Function

    End Class

End Namespace
