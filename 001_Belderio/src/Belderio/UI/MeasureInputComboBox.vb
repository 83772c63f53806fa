' Shows a measure in an editable drop-down whose list holds the template's value list, and takes
' either a picked item or typed text as the user's entry. Every entry goes through the base
' class's CommitText, which parses it with the template, stores it, writes it into any bound
' property and then calls ShowValue. ShowValue refills the list, puts the formatted value into the
' box and lays out the unit and additional labels to its right. m_Updating is raised around each
' change the code makes to the items or text, so the selection handler ignores those changes.
Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.UI

    ''' <summary>
    ''' A combo box for a measure: it offers the values of the input template's value list and
    ''' also reads a typed value, like <see cref="MeasureInputTextBox"/>. With
    ''' AutoValidateOnSelectionChanged a value picked from the list is taken at once.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class MeasureInputComboBox
        Inherits MeasureValueControl

#Region "Fields"
        Private WithEvents m_ComboBox As ComboBox
        Private m_UnitsLabel As Label
        Private m_AdditionalLabel As Label
        Private m_Sorted As Boolean
        ''' <summary>
        ''' True only while this class itself clears or fills the items or sets the text.
        ''' </summary>
        Private m_Updating As Boolean
#End Region

#Region "Events"
        ''' <summary>
        ''' Raised after the user picked a value from the list.
        ''' </summary>
        Public Event SelectionChangeCommitted As EventHandler
#End Region

        Public Sub New()
            MyBase.New()
            ' DropDown rather than DropDownList, so a value not in the list can also be typed.
            m_ComboBox = New ComboBox With {.Width = 85, .DropDownStyle = ComboBoxStyle.DropDown}
            m_UnitsLabel = New Label With {.AutoSize = True}
            m_AdditionalLabel = New Label With {.AutoSize = True, .Visible = False}
            Controls.AddRange(New Control() {m_ComboBox, m_UnitsLabel, m_AdditionalLabel})
            ' Places the parts once so the control has a size before any value is shown.
            LayoutParts()
        End Sub

#Region "Properties"

        ''' <summary>The width of the combo box part.</summary>
        <DefaultValue(85)>
        Public Property TextBoxWidth As Integer
            Get
                Return m_ComboBox.Width
            End Get
            Set(value As Integer)
                ' The name is kept from the text box control; it sizes the combo box part, and the
                ' labels move with it.
                m_ComboBox.Width = value
                LayoutParts()
            End Set
        End Property

        ''' <summary>Text shown after the unit symbol.</summary>
        Public Property AdditionalText As String
            Get
                Return m_AdditionalLabel.Text
            End Get
            Set(value As String)
                m_AdditionalLabel.Text = value
                ' A hidden label also drops its 2-pixel gap from the layout and from
                ' GetPreferredSize.
                m_AdditionalLabel.Visible = Not String.IsNullOrEmpty(value)
                LayoutParts()
            End Set
        End Property

        ''' <summary>True to list the values from smallest to largest.</summary>
        <DefaultValue(False)>
        Public Property Sorted As Boolean
            Get
                Return m_Sorted
            End Get
            Set(value As Boolean)
                m_Sorted = value
                ' Refills at once so the new order shows without waiting for the next ShowValue.
                FillList()
            End Set
        End Property

        ''' <summary>True to take a value picked from the list at once.</summary>
        <DefaultValue(False)>
        Public Property AutoValidateOnSelectionChanged As Boolean

        ''' <summary>The text in the box.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overrides Property Text As String
            Get
                Return m_ComboBox.Text
            End Get
            Set(value As String)
                m_ComboBox.Text = value
            End Set
        End Property

        ''' <summary>The texts offered in the list.</summary>
        <Browsable(False)>
        Public ReadOnly Property ListTexts As IList(Of String)
            Get
                ' A read-only snapshot: refilling the list later does not change a list already
                ' returned.
                Return m_ComboBox.Items.Cast(Of Object).Select(Function(o) o.ToString).ToList.AsReadOnly
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Disables the box and shows the given text in place of a value.
        ''' </summary>
        Public Sub DisableAndSetText(text As String)
            ' The given text stays until ShowValue runs again, for example when Value or Template
            ' is set. Enabled is not set back by this class.
            Enabled = False
            m_Updating = True
            Try
                m_ComboBox.Items.Clear()
                m_ComboBox.Text = text
            Finally
                m_Updating = False
            End Try
        End Sub

        ''' <summary>
        ''' Takes the text in the box as the user's entry. Returns True when it was taken.
        ''' </summary>
        Public Function CommitEntry() As Boolean
            Return CommitText(m_ComboBox.Text)
        End Function

        Protected Overrides Sub ShowValue()
            ' ShowValue can run before the constructor has made the combo box, for example from
            ' the base class's Value or Template setters.
            If m_ComboBox Is Nothing Then Return
            FillList()
            m_Updating = True
            Try
                ' The formatted value goes in under m_Updating, so the selection handler does not
                ' take it as a user's pick.
                m_ComboBox.Text = ValueText
            Finally
                m_Updating = False
            End Try
            m_UnitsLabel.Text = UnitsText
            ' With no unit symbol the label is hidden, so LayoutParts leaves no gap for it.
            m_UnitsLabel.Visible = m_UnitsLabel.Text.Length > 0
            LayoutParts()
        End Sub

        ''' <summary>
        ''' Fills the list from the template's value list (sorted by value when Sorted is set).
        ''' </summary>
        Private Sub FillList()
            If m_ComboBox Is Nothing Then Return
            Dim texts As New List(Of String)
            Dim template As Object = Me.Template
            If template IsNot Nothing Then
                Dim values As IEnumerable = Nothing
                Try
                    ' The template is held As Object, so ValueList is looked up at run time. A
                    ' template without that member throws MissingMemberException and is treated as
                    ' having no list.
                    values = CType(template.ValueList, IEnumerable)
                Catch ex As MissingMemberException
                    values = Nothing
                End Try
                If values IsNot Nothing Then
                    For Each item In values
                        ' Nothing items are skipped, so the list never holds an empty entry for
                        ' them.
                        If item IsNot Nothing Then texts.Add(item.ToString)
                    Next
                End If
            End If
            If m_Sorted AndAlso Me.Template IsNot Nothing Then
                Dim t = Me.Template
                ' OrderBy keeps the list order for equal keys. Say the template reads "10" and "2"
                ' as 10 and 2, and "n/a" fails to parse: the list becomes 2, 10, n/a.
                texts = texts.OrderBy(Function(s) SortKey(t, s)).ToList
            End If
            m_Updating = True
            Try
                ' Clearing the items can reset the text, so what is shown or typed is saved and
                ' put back after the refill.
                Dim current = m_ComboBox.Text
                m_ComboBox.Items.Clear()
                For Each s In texts
                    m_ComboBox.Items.Add(s)
                Next
                m_ComboBox.Text = current
            Finally
                m_Updating = False
            End Try
        End Sub

        Private Shared Function SortKey(template As IMeasureInputTemplate, text As String) As Double
            Try
                Dim m = template.ParseMeasure(text)
                If m IsNot Nothing Then Return m.RawValue
            Catch ex As FormatException
            End Try
            ' Text that gives no measure or throws FormatException sorts after every readable
            ' value. Other exceptions from ParseMeasure are not caught.
            Return Double.MaxValue
        End Function

        Private Sub LayoutParts()
            If m_ComboBox Is Nothing Then Return
            m_ComboBox.Location = New Point(0, 0)
            Dim x = m_ComboBox.Width
            ' Centres the labels on the box. With a box 21 high and a label 13 high, the labels
            ' sit at (21 - 13) \ 2 = 4. A taller label is clamped to 0.
            Dim labelTop = Math.Max(0, (m_ComboBox.Height - m_UnitsLabel.PreferredHeight) \ 2)
            If m_UnitsLabel.Visible Then
                m_UnitsLabel.Location = New Point(x + 2, labelTop)
                ' Each label starts 2 pixels after the right edge of the part before it.
                x = m_UnitsLabel.Left + m_UnitsLabel.PreferredWidth
            End If
            If m_AdditionalLabel.Visible Then
                m_AdditionalLabel.Location = New Point(x + 2, labelTop)
                x = m_AdditionalLabel.Left + m_AdditionalLabel.PreferredWidth
            End If
            ' With AutoSize the control ends at the last visible part's right edge and is as tall
            ' as the box.
            If AutoSize Then Size = New Size(x, m_ComboBox.Height)
        End Sub

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            Dim width = m_ComboBox.Width
            ' Adds the same 2-pixel gaps as LayoutParts. A box 85 wide with a units label 20 wide
            ' gives 85 + 20 + 2 = 107.
            If m_UnitsLabel.Visible Then width += m_UnitsLabel.PreferredWidth + 2
            If m_AdditionalLabel.Visible Then width += m_AdditionalLabel.PreferredWidth + 2
            Return New Size(width, m_ComboBox.Height)
        End Function

#End Region

#Region "Event handlers"

        Private Sub m_ComboBox_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles m_ComboBox.SelectionChangeCommitted
            If m_Updating Then Return
            ' Reads the picked item itself, not the box text. Whether CommitText accepts or
            ' refuses it, the event below is still raised.
            If AutoValidateOnSelectionChanged AndAlso m_ComboBox.SelectedItem IsNot Nothing Then
                CommitText(m_ComboBox.SelectedItem.ToString)
            End If
            ' Raised only for user picks, because code changes return above while m_Updating is
            ' set.
            RaiseEvent SelectionChangeCommitted(Me, e)
        End Sub

        Private Sub m_ComboBox_KeyDown(sender As Object, e As KeyEventArgs) Handles m_ComboBox.KeyDown
            If e.KeyCode = Keys.Enter Then
                CommitEntry()
                ' Marks Enter as handled and drops its key press so the box does nothing more with
                ' it.
                e.Handled = True
                e.SuppressKeyPress = True
            End If
        End Sub

        Private Sub m_ComboBox_Leave(sender As Object, e As EventArgs) Handles m_ComboBox.Leave
            ' Leaving without editing leaves the value alone. A refused entry is replaced by the
            ' value's text through CommitText.
            If m_ComboBox.Text <> ValueText Then CommitEntry()
        End Sub

#End Region

    End Class

End Namespace
