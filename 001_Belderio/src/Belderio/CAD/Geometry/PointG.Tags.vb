Namespace Belderio.CAD.Geometry

    Partial Public Class PointG

        Private m_Tag2 As String = String.Empty

        ''' <summary>A second mark the editors put on a point ("M" for a point the user inserted).</summary>
        Public Property Tag2 As String
            Get
                Return m_Tag2
            End Get
            Set(value As String)
                m_Tag2 = value
            End Set
        End Property

    End Class

End Namespace
