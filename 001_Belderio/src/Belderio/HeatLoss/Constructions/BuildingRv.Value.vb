Imports Belderio.Units

Namespace Belderio.HeatLoss

    ' The part of the R value construction that is made from its value alone.
    Partial Public Class BuildingRv

        ''' <summary>A construction with no name and this overall R value (a covering typed in as a value).</summary>
        Public Sub New(rv As Measure(Of UnitRValue))
            MyBase.New(String.Empty, rv)
        End Sub

    End Class

End Namespace
