Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss.ManualJ.Fenestration

Partial Public Class MJFenestrationStep

    ''' <summary>The compass way the wall a window is in faces (the wall's exposure).</summary>
    Private Shared Function GetExposure(ByVal wall As Wall) As Exposure
        Return wall.Exposure
    End Function

End Class
