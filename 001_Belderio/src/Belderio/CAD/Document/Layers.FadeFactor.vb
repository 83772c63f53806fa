Namespace Belderio.CAD.Document

    Partial Public Class CADLayer

        Private m_NormalFadeFactor As Double = 1.0

        ''' <summary>
        ''' How much of its colour the layer keeps when drawn in the normal state, between 0 (white)
        ''' and 1 (full colour, the default); a step lowers it to push a layer into the background.
        ''' </summary>
        Public Property NormalFadeFactor As Double
            Get
                Return m_NormalFadeFactor
            End Get
            Set(value As Double)
                m_NormalFadeFactor = Math.Max(0.0, Math.Min(1.0, value))
            End Set
        End Property

    End Class

End Namespace
