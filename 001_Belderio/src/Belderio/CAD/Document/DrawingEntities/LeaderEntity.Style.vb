Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>How an entity's text is written: its font, size and colour.</summary>
    <Serializable()>
    Public Class EntityTextStyle

        ''' <summary>The font family's name.</summary>
        Public Property FontName As String = "Arial"

        ''' <summary>The text height (points).</summary>
        Public Property FontSize As Double = 8.0

        ''' <summary>The text colour.</summary>
        Public Property FontColor As Color = Color.Black

        ''' <summary>A copy.</summary>
        Public Function Clone() As EntityTextStyle
            Return DirectCast(Me.MemberwiseClone(), EntityTextStyle)
        End Function

    End Class

    ' The look of a label: its box's fill and outline and its text's style.
    Partial Public Class LeaderEntity

        Private m_FillColor As Color = Color.White
        Private m_OutlineColor As Color = Color.Black
        Private m_FillRectangle As Boolean
        Private m_EntityTextStyle As New EntityTextStyle

        ''' <summary>The colour the label's box is filled with when FillRectangle is on.</summary>
        Public Property FillColor As Color
            Get
                Return m_FillColor
            End Get
            Set(value As Color)
                m_FillColor = value
            End Set
        End Property

        ''' <summary>The colour of the label box's outline.</summary>
        Public Property OutlineColor As Color
            Get
                Return m_OutlineColor
            End Get
            Set(value As Color)
                m_OutlineColor = value
            End Set
        End Property

        ''' <summary>Whether the label's box is drawn (filled and outlined) behind its text.</summary>
        Public Property FillRectangle As Boolean
            Get
                Return m_FillRectangle
            End Get
            Set(value As Boolean)
                m_FillRectangle = value
            End Set
        End Property

        ''' <summary>The style of the label's text.</summary>
        Public Property EntityTextStyle As EntityTextStyle
            Get
                Return m_EntityTextStyle
            End Get
            Set(value As EntityTextStyle)
                m_EntityTextStyle = value
            End Set
        End Property

        ''' <summary>A copy with its own text style, on no drawing.</summary>
        Public Overrides Function Clone() As CADEntity
            Dim c = DirectCast(MyBase.Clone(), LeaderEntity)
            c.m_EntityTextStyle = m_EntityTextStyle.Clone()
            Return c
        End Function

    End Class

End Namespace
