Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Table

        Private m_MinWidth As Double

        ''' <summary>The narrowest the table is drawn, in drawing units (0: as wide as its columns need).</summary>
        Public Property MinWidth As Double
            Get
                Return m_MinWidth
            End Get
            Set(value As Double)
                m_MinWidth = Math.Max(0, value)
            End Set
        End Property

    End Class

End Namespace
