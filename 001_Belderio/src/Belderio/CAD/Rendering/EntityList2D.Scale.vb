Namespace Belderio.CAD.Rendering

    Partial Public Class EntityList2D

        ''' <summary>A copy scaled about the origin by factor.</summary>
        Public Function Scale(ByVal factor As Double) As EntityList2D
            Return Transform(factor, 0)
        End Function

    End Class

End Namespace
