Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' The whole pressure a pipe run loses, as its editor and the supply and return details show it.
    Partial Public Class Pipe

        ''' <summary>The pressure lost along the pipe: its tube's loss plus its fittings' loss.</summary>
        Public ReadOnly Property TotalHeadloss As Measure(Of UnitPressure)
            Get
                Return If(PipeHeadloss, UnitPressure.Zero) + If(FittingHeadloss, UnitPressure.Zero)
            End Get
        End Property

    End Class

End Namespace
