Imports Belderio.Units

Namespace Belderio.HeatLoss

    ''' <summary>The volume of the rooms a summary sums.</summary>
    Partial Public Class HeatlossSummary

        Private m_Volume As Measure(Of UnitVolume) = UnitVolume.Zero

        ''' <summary>The volume of the room, or of the rooms summed.</summary>
        Public Property Volume As Measure(Of UnitVolume)
            Get
                Return m_Volume
            End Get
            Set(value As Measure(Of UnitVolume))
                m_Volume = If(value, UnitVolume.Zero)
            End Set
        End Property

    End Class

End Namespace
