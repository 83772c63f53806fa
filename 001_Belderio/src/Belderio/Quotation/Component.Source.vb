Namespace Belderio.Quotation

    ' Which catalogue a component came from, so a viewer of that catalogue's pictures is only
    ' opened for its own parts.
    Partial Public Class Component

        Private m_Source As String = String.Empty

        ''' <summary>The ID of the catalogue (components data) the component was loaded from; empty when made elsewhere.</summary>
        Public Property Source As String
            Get
                Return m_Source
            End Get
            Set(value As String)
                m_Source = If(value, String.Empty)
            End Set
        End Property

    End Class

End Namespace
