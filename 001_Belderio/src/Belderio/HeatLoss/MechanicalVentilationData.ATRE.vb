Namespace Belderio.HeatLoss

    ''' <summary>The total (sensible and latent) recovery of the ventilator the cooling loads use.</summary>
    Partial Public Class MechanicalVentilationData

        ''' <summary>Apparent total recovery effectiveness of the ventilator in cooling, a fraction or a percent.</summary>
        Public Property ATRE_Efficiency As Double

    End Class

End Namespace
