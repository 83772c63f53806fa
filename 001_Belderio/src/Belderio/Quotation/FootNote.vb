Namespace Belderio.Quotation

    ''' <summary>
    ''' A numbered note printed under a quote and marked on the lines it belongs to.
    ''' </summary>
    <Serializable()>
    Public Class FootNote

#Region "Fields"
        Private m_Number As Integer
        Private m_Text As String = String.Empty
#End Region

#Region "Constructors"
        ''' <summary>
        ''' An empty note.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A note with its number and text.
        ''' </summary>
        Public Sub New(ByVal number As Integer, ByVal text As String)
            m_Number = number
            m_Text = text
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' The note's number, as marked on the quote lines.
        ''' </summary>
        Public Property Number As Integer
            Get
                Return m_Number
            End Get
            Set(ByVal value As Integer)
                m_Number = value
            End Set
        End Property

        ''' <summary>
        ''' The note's text.
        ''' </summary>
        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(ByVal value As String)
                m_Text = value
            End Set
        End Property

        ''' <summary>
        ''' The mark put after a quote line's description, e.g. "[2]".
        ''' </summary>
        Public ReadOnly Property Marker As String
            Get
                Return "[" & m_Number.ToString() & "]"
            End Get
        End Property

        ''' <summary>
        ''' The marker followed by the text, as printed under the quote, e.g. "[2] Fittings sold separately.".
        ''' </summary>
        Public ReadOnly Property FullText As String
            Get
                Return Marker & " " & m_Text
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' A quote's footnotes in number order.
    ''' </summary>
    <Serializable()>
    Public Class FootNoteCollection
        Inherits Collections.ObjectModel.Collection(Of FootNote)

    End Class

End Namespace
