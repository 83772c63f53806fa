Imports System.Collections.ObjectModel

Namespace Belderio.Library

    ''' <summary>
    ''' An entry of a drop-down list: a key (the ValueMember), the text shown (the DisplayMember
    ''' "Value") and the object it stands for.
    ''' </summary>
    Public Class DataItem

#Region "Fields"
        Private m_Key As String
        Private m_Value As String
        Private m_Tag As Object
#End Region

        Public Sub New(key As String, value As String, Optional tag As Object = Nothing)
            m_Key = key
            m_Value = value
            m_Tag = tag
        End Sub

        ''' <summary>The key the entry is found by.</summary>
        Public ReadOnly Property Key As String
            Get
                Return m_Key
            End Get
        End Property

        ''' <summary>The text shown for the entry (the same as Text).</summary>
        Public ReadOnly Property Value As String
            Get
                Return m_Value
            End Get
        End Property

        ''' <summary>The text shown for the entry.</summary>
        Public Property Text As String
            Get
                Return m_Value
            End Get
            Set(value As String)
                m_Value = value
            End Set
        End Property

        ''' <summary>The object the entry stands for.</summary>
        Public Property Tag As Object
            Get
                Return m_Tag
            End Get
            Set(value As Object)
                m_Tag = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return m_Value
        End Function

    End Class

    ''' <summary>
    ''' Drop-down entries kept in the order added and found by key.
    ''' </summary>
    Public Class DataItemCollection
        Inherits KeyedCollection(Of String, DataItem)

        Protected Overrides Function GetKeyForItem(item As DataItem) As String
            Return item.Key
        End Function

        ''' <summary>
        ''' True when an entry has the key.
        ''' </summary>
        Public Function Exists(key As String) As Boolean
            Return key IsNot Nothing AndAlso Contains(key)
        End Function

        ''' <summary>
        ''' Adds a new entry showing value under key.
        ''' </summary>
        Public Overloads Sub Add(key As String, value As String, Optional tag As Object = Nothing)
            Add(New DataItem(key, value, tag))
        End Sub

        ''' <summary>
        ''' Adds a new entry and returns it.
        ''' </summary>
        Public Function AddNew(key As String, value As String, Optional tag As Object = Nothing) As DataItem
            Dim item As New DataItem(key, value, tag)
            Add(item)
            Return item
        End Function

    End Class

End Namespace
