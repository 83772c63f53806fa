Imports System.Collections.ObjectModel

Namespace Belderio.UI

    ''' <summary>
    ''' What a tool tip over a drawing object shows: a title and a list of named values.
    ''' </summary>
    Public Class ToolTipData

        Private m_Title As String = String.Empty
        Private m_PropertyList As New ToolTipPropertyList

        ''' <summary>The tool tip's title, usually the object's name.</summary>
        Public Property Title As String
            Get
                Return m_Title
            End Get
            Set(value As String)
                m_Title = value
            End Set
        End Property

        ''' <summary>The named values, in the order they are shown.</summary>
        Public ReadOnly Property PropertyList As ToolTipPropertyList
            Get
                Return m_PropertyList
            End Get
        End Property

        ''' <summary>
        ''' The title and one "name: value" line per property.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New System.Text.StringBuilder
            If Not String.IsNullOrEmpty(m_Title) Then sb.AppendLine(m_Title)
            For Each p In m_PropertyList
                sb.AppendLine(p.Key & ": " & p.Value)
            Next
            Return sb.ToString.TrimEnd
        End Function

    End Class

    ''' <summary>
    ''' Named values of a tool tip, in the order added; a name may appear more than once.
    ''' </summary>
    Public Class ToolTipPropertyList
        Inherits Collection(Of KeyValuePair(Of String, String))

        ''' <summary>Adds a named value.</summary>
        Public Overloads Sub Add(name As String, value As String)
            Add(New KeyValuePair(Of String, String)(name, value))
        End Sub

    End Class

End Namespace
