Namespace Belderio.Radiant

    ''' <summary>The panel structures offered for heating only.</summary>
    Partial Public Class PanelStructureCollection

        ''' <summary>The structures that are not snow melt structures.</summary>
        Public Function FilterExcludeSnowMelt() As PanelStructureCollection
            Return Filter(Function(p) Not IsSnowMelt(p))
        End Function

    End Class

End Namespace
