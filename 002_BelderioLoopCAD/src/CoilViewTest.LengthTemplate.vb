Imports Belderio.UI
Imports Belderio.Units

Partial Public Class CoilViewTest

    ''' <summary>The template circuit and coil lengths are written with (the add-on's).</summary>
    Private ReadOnly Property CircuitLengthTemplate As MeasureInputTemplate(Of UnitLength)
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate
        End Get
    End Property

End Class
