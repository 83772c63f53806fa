Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.UI

    ''' <summary>
    ''' A text box for typing a measure: it shows the value through the input template, with the
    ''' unit symbol and any additional text beside it, and reads what the user types (a plain
    ''' number in the template's unit, or a number with a unit of the same kind) when the entry
    ''' is confirmed with Enter or by leaving the box. A refused entry is replaced by the value
    ''' shown before and the template's validation text is shown as a tool tip.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class MeasureInputTextBox
        Inherits MeasureValueControl

#Region "Fields"
        Private WithEvents m_TextBox As TextBox
        Private WithEvents m_Button As Button
        Private WithEvents m_Watermark As Label
        Private m_UnitsLabel As Label
        Private m_AdditionalLabel As Label
        Private m_ToolTip As ToolTip
        Private m_ShowUnits As Boolean = True
        Private m_WatermarkEnabled As Boolean = True
        Private m_Updating As Boolean
#End Region

#Region "Events"
        ''' <summary>
        ''' Raised when the button beside the box is clicked.
        ''' </summary>
        Public Event ButtonClick As EventHandler
#End Region

        Public Sub New()
            MyBase.New()
            m_TextBox = New TextBox With {.Width = 85}
            m_Button = New Button With {.Text = "...", .Width = 24, .Visible = False, .FlatStyle = FlatStyle.System}
            m_Watermark = New Label With {.AutoSize = False, .ForeColor = SystemColors.GrayText, .BackColor = SystemColors.Window, .Visible = False, .Cursor = Cursors.IBeam}
            m_UnitsLabel = New Label With {.AutoSize = True}
            m_AdditionalLabel = New Label With {.AutoSize = True, .Visible = False}
            m_TextBox.Controls.Add(m_Watermark)
            Controls.AddRange(New Control() {m_TextBox, m_Button, m_UnitsLabel, m_AdditionalLabel})
            LayoutParts()
        End Sub

#Region "Properties"

        ''' <summary>The width of the text box part.</summary>
        <DefaultValue(85)>
        Public Property TextBoxWidth As Integer
            Get
                Return m_TextBox.Width
            End Get
            Set(value As Integer)
                m_TextBox.Width = value
                LayoutParts()
            End Set
        End Property

        ''' <summary>True to show the unit symbol after the box.</summary>
        <DefaultValue(True)>
        Public Property ShowUnits As Boolean
            Get
                Return m_ShowUnits
            End Get
            Set(value As Boolean)
                m_ShowUnits = value
                ShowValue()
            End Set
        End Property

        ''' <summary>Text shown after the unit symbol.</summary>
        Public Property AdditionalText As String
            Get
                Return m_AdditionalLabel.Text
            End Get
            Set(value As String)
                m_AdditionalLabel.Text = value
                m_AdditionalLabel.Visible = Not String.IsNullOrEmpty(value)
                LayoutParts()
            End Set
        End Property

        ''' <summary>True to show the button beside the box.</summary>
        <DefaultValue(False)>
        Public Property ShowButton As Boolean
            Get
                Return m_Button.Visible
            End Get
            Set(value As Boolean)
                m_Button.Visible = value
                LayoutParts()
            End Set
        End Property

        ''' <summary>Text shown in grey while the box is empty.</summary>
        Public Property WaterMarkText As String
            Get
                Return m_Watermark.Text
            End Get
            Set(value As String)
                m_Watermark.Text = value
                UpdateWatermark()
            End Set
        End Property

        ''' <summary>True to show the watermark text while the box is empty.</summary>
        <DefaultValue(True)>
        Public Property WatermarkEnabled As Boolean
            Get
                Return m_WatermarkEnabled
            End Get
            Set(value As Boolean)
                m_WatermarkEnabled = value
                UpdateWatermark()
            End Set
        End Property

        ''' <summary>The colour of the watermark text.</summary>
        Public Property WatermarkColor As Color
            Get
                Return m_Watermark.ForeColor
            End Get
            Set(value As Color)
                m_Watermark.ForeColor = value
            End Set
        End Property

        ''' <summary>The font of the watermark text.</summary>
        Public Property WatermarkFont As Font
            Get
                Return m_Watermark.Font
            End Get
            Set(value As Font)
                If value IsNot Nothing Then m_Watermark.Font = value
            End Set
        End Property

        ''' <summary>The text in the box.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overrides Property Text As String
            Get
                Return m_TextBox.Text
            End Get
            Set(value As String)
                m_TextBox.Text = value
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Takes the text in the box as the user's entry, as Enter or leaving the box does.
        ''' Returns True when it was taken.
        ''' </summary>
        Public Function CommitEntry() As Boolean
            Return CommitText(m_TextBox.Text)
        End Function

        Protected Overrides Sub ShowValue()
            If m_TextBox Is Nothing Then Return
            m_Updating = True
            Try
                m_TextBox.Text = ValueText
            Finally
                m_Updating = False
            End Try
            m_UnitsLabel.Text = If(m_ShowUnits, UnitsText, String.Empty)
            m_UnitsLabel.Visible = m_ShowUnits AndAlso m_UnitsLabel.Text.Length > 0
            UpdateWatermark()
            LayoutParts()
        End Sub

        Protected Overrides Sub OnEntryRefused(text As String)
            If Template IsNot Nothing AndAlso IsHandleCreated AndAlso Visible Then
                ' The tip is a window of its own, made when first needed and closed with the box.
                If m_ToolTip Is Nothing Then m_ToolTip = New ToolTip
                m_ToolTip.Show(Template.ValidationText, m_TextBox, 0, m_TextBox.Height, 3000)
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso m_ToolTip IsNot Nothing Then m_ToolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Private Sub LayoutParts()
            If m_TextBox Is Nothing Then Return
            Dim x = 0
            m_TextBox.Location = New Point(0, 0)
            x = m_TextBox.Width
            If m_Button.Visible Then
                m_Button.SetBounds(x + 1, 0, m_Button.Width, m_TextBox.Height)
                x = m_Button.Right
            End If
            Dim labelTop = Math.Max(0, (m_TextBox.Height - m_UnitsLabel.PreferredHeight) \ 2)
            If m_UnitsLabel.Visible Then
                m_UnitsLabel.Location = New Point(x + 2, labelTop)
                x = m_UnitsLabel.Left + m_UnitsLabel.PreferredWidth
            End If
            If m_AdditionalLabel.Visible Then
                m_AdditionalLabel.Location = New Point(x + 2, labelTop)
                x = m_AdditionalLabel.Left + m_AdditionalLabel.PreferredWidth
            End If
            m_Watermark.SetBounds(1, 1, Math.Max(0, m_TextBox.ClientSize.Width - 2), Math.Max(0, m_TextBox.ClientSize.Height - 2))
            If AutoSize Then Size = New Size(x, m_TextBox.Height)
        End Sub

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            Dim width = m_TextBox.Width
            If m_Button.Visible Then width += m_Button.Width + 1
            If m_UnitsLabel.Visible Then width += m_UnitsLabel.PreferredWidth + 2
            If m_AdditionalLabel.Visible Then width += m_AdditionalLabel.PreferredWidth + 2
            Return New Size(width, m_TextBox.Height)
        End Function

        Private Sub UpdateWatermark()
            If m_Watermark Is Nothing Then Return
            m_Watermark.Visible = m_WatermarkEnabled AndAlso Not String.IsNullOrEmpty(m_Watermark.Text) AndAlso
                m_TextBox.Text.Length = 0 AndAlso Not m_TextBox.Focused
        End Sub

#End Region

#Region "Event handlers"

        Private Sub m_TextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles m_TextBox.KeyDown
            If e.KeyCode = Keys.Enter Then
                ' An entry taken with Enter is validated, as one taken by leaving the box is.
                If CommitEntry() Then OnValidated(EventArgs.Empty)
                e.Handled = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Escape Then
                ShowValue()
            End If
        End Sub

        Private Sub m_TextBox_Leave(sender As Object, e As EventArgs) Handles m_TextBox.Leave
            If m_TextBox.Text <> ValueText Then CommitEntry()
            UpdateWatermark()
        End Sub

        Private Sub m_TextBox_LostFocus(sender As Object, e As EventArgs) Handles m_TextBox.LostFocus
            ' Mono moves the focus without Leave where a container lost track of its active control
            ' (one that hosted the box again while it kept the focus): the entry is then taken and
            ' validated here, as Enter does; after a Leave the text is the value's already.
            If m_TextBox.Text <> ValueText AndAlso CommitEntry() Then OnValidated(EventArgs.Empty)
        End Sub

        Private Sub m_TextBox_Enter(sender As Object, e As EventArgs) Handles m_TextBox.Enter
            m_Watermark.Visible = False
        End Sub

        Private Sub m_TextBox_TextChanged(sender As Object, e As EventArgs) Handles m_TextBox.TextChanged
            If Not m_Updating Then UpdateWatermark()
        End Sub

        Private Sub m_Watermark_Click(sender As Object, e As EventArgs) Handles m_Watermark.Click
            m_TextBox.Focus()
        End Sub

        Private Sub m_Button_Click(sender As Object, e As EventArgs) Handles m_Button.Click
            RaiseEvent ButtonClick(Me, e)
        End Sub

#End Region

    End Class

End Namespace
