Namespace Belderio.HeatLoss.CSA2012

    Partial Public Class Skylight

        ' A tilt below this (degrees) counts as flat.
        Private Const HorizontalTiltTolerance As Double = 0.01

        ''' <summary>True for a flat skylight (no tilt from horizontal): it faces no compass direction.</summary>
        Public ReadOnly Property IsHorizontal As Boolean
            Get
                Return Math.Abs(Tilt) < HorizontalTiltTolerance
            End Get
        End Property

    End Class

End Namespace
