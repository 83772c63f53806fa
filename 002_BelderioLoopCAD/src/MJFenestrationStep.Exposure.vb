Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss.ManualJ

Partial Public Class MJFenestrationStep

    ''' <summary>The direction a drawn wall faces, as the Manual J load calculation takes it.</summary>
    Private Shared Function GetExposure(ByVal wall As Wall) As Fenestration.Exposure
        Return ManualJLoadCalculation.GetExposure(wall)
    End Function

End Class
