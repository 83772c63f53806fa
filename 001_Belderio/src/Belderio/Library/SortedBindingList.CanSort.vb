Namespace Belderio.Library

    Partial Public Class SortedBindingList(Of T)

        ''' <summary>True when the list can be sorted now: it supports sorting and no sort is running.</summary>
        Public ReadOnly Property CanSort As Boolean
            Get
                Return SupportsSortingCore AndAlso Not m_Sorting
            End Get
        End Property

    End Class

End Namespace
