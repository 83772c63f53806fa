' Stands in for DevComponents DotNetBar (no registry serves it): the switch that lets a label read
' its text as markup or show it as it is.
Namespace DevComponents.DotNetBar

    Partial Public Class LabelX

        Private m_EnableMarkup As Boolean = True

        ''' <summary>True (the default) when the text is read as markup; False shows it as it is, tags included.</summary>
        Public Property EnableMarkup As Boolean
            Get
                Return m_EnableMarkup
            End Get
            Set(value As Boolean)
                m_EnableMarkup = value
                Invalidate()
            End Set
        End Property

    End Class

End Namespace
