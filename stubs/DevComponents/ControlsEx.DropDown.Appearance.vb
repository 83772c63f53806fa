' Stands in for DevComponents DotNetBar (no registry serves it): the appearance settings of the grid's
' text drop-down column that form designers set (colours, border style, text entry options).
Imports System.ComponentModel

Namespace DevComponents.DotNetBar.Controls

    Partial Public Class DataGridViewTextBoxDropDownColumn

        Private m_BackgroundStyle As New ElementStyle
        Private m_ImeMode As ImeMode = ImeMode.NoControl
        Private m_PasswordChar As Char = ChrW(0)
        Private m_RightToLeft As RightToLeft = RightToLeft.No
        Private m_Text As String = ""

        ''' <summary>The cells' background colour (the column's default cell style).</summary>
        Public Property BackColor As Color
            Get
                Return DefaultCellStyle.BackColor
            End Get
            Set(value As Color)
                DefaultCellStyle.BackColor = value
            End Set
        End Property

        ''' <summary>The cells' text colour (the column's default cell style).</summary>
        Public Property ForeColor As Color
            Get
                Return DefaultCellStyle.ForeColor
            End Get
            Set(value As Color)
                DefaultCellStyle.ForeColor = value
            End Set
        End Property

        ''' <summary>The border and background style of the editing control.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property BackgroundStyle As ElementStyle
            Get
                Return m_BackgroundStyle
            End Get
        End Property

        ''' <summary>The input method of the editing control.</summary>
        Public Property ImeMode As ImeMode
            Get
                Return m_ImeMode
            End Get
            Set(value As ImeMode)
                m_ImeMode = value
            End Set
        End Property

        ''' <summary>The character the editing control shows for each typed one (none when ChrW(0)).</summary>
        Public Property PasswordChar As Char
            Get
                Return m_PasswordChar
            End Get
            Set(value As Char)
                m_PasswordChar = value
            End Set
        End Property

        ''' <summary>Whether the editing control reads right to left.</summary>
        Public Property RightToLeft As RightToLeft
            Get
                Return m_RightToLeft
            End Get
            Set(value As RightToLeft)
                m_RightToLeft = value
            End Set
        End Property

        ''' <summary>The text a new cell starts with.</summary>
        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = If(value, "")
            End Set
        End Property

    End Class

End Namespace
