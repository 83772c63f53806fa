Imports Belderio.HeatLoss

Namespace Belderio.CAD.Document

    Partial Public Class DesignDefaults

        Private m_SecondaryHeatingTypeID As String = HeatingType.Other.ID

        ''' <summary>The heating type that supplements the main (radiant) heating where it falls short; Other when none is set.</summary>
        Public Property SecondaryHeatingType As HeatingType
            Get
                Return If(HeatingType.FromID(m_SecondaryHeatingTypeID), HeatingType.Other)
            End Get
            Set(value As HeatingType)
                m_SecondaryHeatingTypeID = If(value Is Nothing, HeatingType.Other.ID, value.ID)
            End Set
        End Property

    End Class

End Namespace
