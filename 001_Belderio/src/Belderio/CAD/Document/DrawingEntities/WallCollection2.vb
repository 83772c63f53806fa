Imports System.Collections.ObjectModel

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' A list of walls, such as the walls around a room; a room's wall list converts to it.
    ''' </summary>
    Public Class WallCollection2
        Inherits Collection(Of Wall)

        ''' <summary>A list holding the walls of the given list.</summary>
        Public Shared Widening Operator CType(ByVal walls As List(Of Wall)) As WallCollection2
            If walls Is Nothing Then Return Nothing
            Dim c As New WallCollection2
            For Each w In walls
                c.Add(w)
            Next
            Return c
        End Operator

    End Class

End Namespace
