' Stands in for DevComponents DotNetBar (no registry serves it): DevComponents.DotNetBar.Controls,
' the text box, combo box, check box, progress bar, slider, list view and grid with its input columns,
' each built on the matching WinForms control and raising the events its callers handle.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.Editors

Namespace DevComponents.DotNetBar.Controls

    ''' <summary>A text box with watermark text and an optional custom button at its right.</summary>
    Public Class TextBoxX
        Inherits TextBox
        Implements ISupportInitialize

        Private ReadOnly m_ButtonCustom As New InputButtonSettings
        Private m_Button As Button

        ''' <summary>Raised when the custom button is clicked.</summary>
        Public Event ButtonCustomClick As EventHandler

        Public Sub New()
            AddHandler m_ButtonCustom.Changed, AddressOf UpdateButton
        End Sub

        Public Property Border As New ElementStyle
        Public Property WatermarkText As String = ""
        Public Property WatermarkColor As Color = SystemColors.GrayText
        Public Property WatermarkFont As Font
        Public Property WatermarkEnabled As Boolean = True
        Public Property FocusHighlightEnabled As Boolean
        Public Property Style As eDotNetBarStyle

        ''' <summary>The custom button.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ButtonCustom As InputButtonSettings
            Get
                Return m_ButtonCustom
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Raises ButtonCustomClick.</summary>
        Public Sub PerformButtonCustomClick()
            RaiseEvent ButtonCustomClick(Me, EventArgs.Empty)
        End Sub

        Private Sub UpdateButton(sender As Object, e As EventArgs)
            If m_ButtonCustom.Visible AndAlso m_Button Is Nothing Then
                m_Button = New Button With {.Dock = DockStyle.Right, .Width = 22, .Cursor = Cursors.Default, .FlatStyle = FlatStyle.System}
                AddHandler m_Button.Click, Sub() If m_ButtonCustom.Enabled Then PerformButtonCustomClick()
                Controls.Add(m_Button)
            End If
            If m_Button IsNot Nothing Then
                m_Button.Visible = m_ButtonCustom.Visible
                m_Button.Text = If(m_ButtonCustom.Text = "" AndAlso m_ButtonCustom.Image Is Nothing, "...", m_ButtonCustom.Text)
                m_Button.Image = m_ButtonCustom.Image
                m_Button.Enabled = m_ButtonCustom.Enabled
                If m_ButtonCustom.Text.Length > 2 Then m_Button.Width = TextRenderer.MeasureText(m_ButtonCustom.Text, Font).Width + 10
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If m_ButtonCustom.Visible AndAlso m_ButtonCustom.Shortcut <> eShortcut.None AndAlso CInt(e.KeyData) = CInt(m_ButtonCustom.Shortcut) Then
                PerformButtonCustomClick()
                e.Handled = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub
    End Class

    ''' <summary>A combo box with watermark text; holds ComboItem entries or any objects.</summary>
    Public Class ComboBoxEx
        Inherits ComboBox

        Public Property WatermarkText As String = ""
        Public Property WatermarkColor As Color = SystemColors.GrayText
        Public Property WatermarkBehavior As Integer
        Public Property Style As eDotNetBarStyle
        Public Property DisabledBackColor As Color = Color.Empty
        Public Property DisabledForeColor As Color = Color.Empty
        Public Property FocusCuesEnabled As Boolean = True
        Public Property RenderBorder As Boolean = True
        Public Property Images As ImageList

        ''' <summary>Draws each item's text when the combo is owner drawn (its callers set DrawMode and draw nothing).</summary>
        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Items.Count Then
                TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), e.Font, e.Bounds, e.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis)
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub

        ''' <summary>Raises the key events of the box for keys its inner text box takes with the focus (under Mono, a combo on a popup menu): they are the box's.</summary>
        Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
            If Not Focused AndAlso ProcessKeyEventArgs(m) Then Return True
            Return MyBase.ProcessKeyPreview(m)
        End Function
    End Class

    ''' <summary>Arguments of CheckedChangedEx: the box changed, the box of its radio group checked before, and the cause; Cancel undoes the change.</summary>
    Public Class CheckBoxXChangeEventArgs
        Inherits EventArgs

        Public Sub New(newChecked As CheckBoxX, oldChecked As CheckBoxX, source As eEventSource)
            Me.NewChecked = newChecked
            Me.OldChecked = oldChecked
            Me.EventSource = source
        End Sub

        ''' <summary>The box whose state changed (read its Checked for the new state).</summary>
        Public ReadOnly Property NewChecked As CheckBoxX
        ''' <summary>Of a radio group, the box that was checked before.</summary>
        Public ReadOnly Property OldChecked As CheckBoxX
        ''' <summary>Mouse or keyboard for the user, Code for a program change.</summary>
        Public ReadOnly Property EventSource As eEventSource
        ''' <summary>Set to True to undo the change.</summary>
        Public Property Cancel As Boolean
    End Class

    ''' <summary>Delegate of CheckedChangedEx.</summary>
    Public Delegate Sub CheckBoxXChangeEventHandler(sender As Object, e As CheckBoxXChangeEventArgs)

    ''' <summary>A check box, or a radio button when CheckBoxStyle is RadioButton; maps its state to CheckValue.</summary>
    Public Class CheckBoxX
        Inherits CheckBox

        Private m_Source As eEventSource = eEventSource.Code
        Private m_CheckBoxStyle As eCheckBoxStyle = eCheckBoxStyle.CheckBox
        Private m_Reverting As Boolean
        Private m_RaisingChangedEx As Boolean

        ''' <summary>Raised after Checked changed, with the box and the source of the change; Cancel undoes it.</summary>
        Public Event CheckedChangedEx As CheckBoxXChangeEventHandler
        ''' <summary>Raised after CheckValue changed.</summary>
        Public Event CheckValueChanged As EventHandler

        Public Property BackgroundStyle As New ElementStyle
        Public Property Style As eDotNetBarStyle
        Public Property CheckValueChecked As Object = "Y"
        Public Property CheckValueUnchecked As Object = "N"
        Public Property CheckValueIndeterminate As Object
        Public Property TextColor As Color = Color.Empty
        Public Property EnableMarkup As Boolean = True

        ''' <summary>Check box or radio button behaviour.</summary>
        Public Property CheckBoxStyle As eCheckBoxStyle
            Get
                Return m_CheckBoxStyle
            End Get
            Set(value As eCheckBoxStyle)
                m_CheckBoxStyle = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The value that stands for the check state.</summary>
        Public Property CheckValue As Object
            Get
                Select Case CheckState
                    Case CheckState.Checked : Return CheckValueChecked
                    Case CheckState.Unchecked : Return CheckValueUnchecked
                    Case Else : Return CheckValueIndeterminate
                End Select
            End Get
            Set(value As Object)
                If Object.Equals(value, CheckValueChecked) OrElse (value IsNot Nothing AndAlso CheckValueChecked IsNot Nothing AndAlso value.ToString() = CheckValueChecked.ToString()) OrElse (TypeOf value Is Boolean AndAlso CBool(value)) Then
                    CheckState = CheckState.Checked
                ElseIf value Is Nothing OrElse TypeOf value Is DBNull Then
                    CheckState = If(ThreeState, CheckState.Indeterminate, CheckState.Unchecked)
                Else
                    CheckState = CheckState.Unchecked
                End If
            End Set
        End Property

        Private Function RadioSiblings() As IEnumerable(Of CheckBoxX)
            If Parent Is Nothing Then Return Enumerable.Empty(Of CheckBoxX)()
            Return Parent.Controls.OfType(Of CheckBoxX)().Where(Function(c) c IsNot Me AndAlso c.CheckBoxStyle = eCheckBoxStyle.RadioButton)
        End Function

        Protected Overrides Sub OnClick(e As EventArgs)
            Dim wasAuto = AutoCheck
            ' A checked radio button stays checked when clicked again.
            If m_CheckBoxStyle = eCheckBoxStyle.RadioButton AndAlso Checked Then AutoCheck = False
            m_Source = eEventSource.Mouse
            Try
                MyBase.OnClick(e)
            Finally
                m_Source = eEventSource.Code
                AutoCheck = wasAuto
            End Try
        End Sub

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            If m_Reverting Then Return
            Dim source = m_Source
            Dim oldChecked As CheckBoxX = Nothing
            If m_CheckBoxStyle = eCheckBoxStyle.RadioButton AndAlso Checked Then oldChecked = RadioSiblings().FirstOrDefault(Function(c) c.Checked)
            Dim args As New CheckBoxXChangeEventArgs(Me, oldChecked, source)
            ' A change the box's own CheckedChangedEx handler makes is not raised again.
            If m_RaisingChangedEx Then
                MyBase.OnCheckedChanged(e)
                RaiseEvent CheckValueChanged(Me, EventArgs.Empty)
                Return
            End If
            m_RaisingChangedEx = True
            Try
                RaiseEvent CheckedChangedEx(Me, args)
            Finally
                m_RaisingChangedEx = False
            End Try
            If args.Cancel Then
                m_Reverting = True
                Checked = Not Checked
                m_Reverting = False
                Return
            End If
            If m_CheckBoxStyle = eCheckBoxStyle.RadioButton AndAlso Checked Then
                For Each c In RadioSiblings().Where(Function(x) x.Checked).ToList()
                    c.m_Source = source
                    c.Checked = False
                    c.m_Source = eEventSource.Code
                Next
            End If
            MyBase.OnCheckedChanged(e)
            RaiseEvent CheckValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
            If m_CheckBoxStyle <> eCheckBoxStyle.RadioButton Then
                MyBase.OnPaint(pevent)
                Return
            End If
            ' A radio button look: a round glyph and the text.
            ' A transparent box shows the colour of the first parent that has one.
            Dim behind As Control = Me
            While behind.Parent IsNot Nothing AndAlso behind.BackColor.A = 0
                behind = behind.Parent
            End While
            pevent.Graphics.Clear(If(behind.BackColor.A = 0, SystemColors.Control, behind.BackColor))
            Dim size = RadioButtonRenderer.GetGlyphSize(pevent.Graphics, VisualStyles.RadioButtonState.UncheckedNormal)
            Dim y = (Height - size.Height) \ 2
            RadioButtonRenderer.DrawRadioButton(pevent.Graphics, New Point(0, y), If(Checked, If(Enabled, VisualStyles.RadioButtonState.CheckedNormal, VisualStyles.RadioButtonState.CheckedDisabled), If(Enabled, VisualStyles.RadioButtonState.UncheckedNormal, VisualStyles.RadioButtonState.UncheckedDisabled)))
            TextRenderer.DrawText(pevent.Graphics, Markup.PlainText(Text), Font, New Rectangle(size.Width + 3, 0, Width - size.Width - 3, Height), If(Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis)
        End Sub
    End Class

    ''' <summary>A progress bar; Marquee progress type runs continuously.</summary>
    Public Class ProgressBarX
        Inherits ProgressBar

        Public Property BackgroundStyle As New ElementStyle
        Public Property TextVisible As Boolean
        Public Property ColorTable As Integer
        Public Property ChunkColor As Color = Color.Empty
        Public Property ChunkColor2 As Color = Color.Empty

        ''' <summary>Standard or marquee progress.</summary>
        Public Property ProgressType As eProgressItemType
            Get
                Return If(MyBase.Style = ProgressBarStyle.Marquee, eProgressItemType.Marquee, eProgressItemType.Standard)
            End Get
            Set(value As eProgressItemType)
                MyBase.Style = If(value = eProgressItemType.Marquee, ProgressBarStyle.Marquee, ProgressBarStyle.Blocks)
            End Set
        End Property

        ''' <summary>The value, kept within Minimum..Maximum.</summary>
        Public Shadows Property Value As Integer
            Get
                Return MyBase.Value
            End Get
            Set(v As Integer)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, v))
            End Set
        End Property

        ''' <summary>Text of the bar, drawn over it when TextVisible.</summary>
        <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Draws a standard bar's chunk in ChunkColor, shaded to ChunkColor2, and its Text when TextVisible.</summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim inner = Rectangle.Inflate(ClientRectangle, -2, -2)
            If ProgressType = eProgressItemType.Marquee OrElse inner.Width <= 0 OrElse inner.Height <= 0 Then Return
            If Not ChunkColor.IsEmpty AndAlso Maximum > Minimum Then
                Using back As New SolidBrush(BackColor), chunk As New Drawing2D.LinearGradientBrush(inner, ChunkColor, If(ChunkColor2.IsEmpty, ChunkColor, ChunkColor2), Drawing2D.LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(back, inner)
                    e.Graphics.FillRectangle(chunk, inner.X, inner.Y, inner.Width * (Value - Minimum) \ (Maximum - Minimum), inner.Height)
                End Using
            End If
            If TextVisible Then TextRenderer.DrawText(e.Graphics, Text, Font, inner, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix)
        End Sub
    End Class

    ''' <summary>A slider on a track bar; ValueChanging can refuse a new value.</summary>
    Public Class Slider
        Inherits TrackBar

        Private m_LastValue As Integer
        Private m_Reverting As Boolean

        ''' <summary>Raised before the value changes; Cancel keeps the old value.</summary>
        Public Event ValueChanging As CancelIntValueEventHandler

        Public Sub New()
            TickStyle = TickStyle.None
            AutoSize = False
        End Sub

        Public Property BackgroundStyle As New ElementStyle
        Public Property FocusCuesEnabled As Boolean = True
        Public Property LabelVisible As Boolean = True
        Public Property LabelWidth As Integer = 38
        Public Property [Step] As Integer
            Get
                Return SmallChange
            End Get
            Set(value As Integer)
                SmallChange = value
            End Set
        End Property

        ''' <summary>The value; setting it raises ValueChanging first.</summary>
        Public Shadows Property Value As Integer
            Get
                Return MyBase.Value
            End Get
            Set(v As Integer)
                If v = MyBase.Value Then Return
                Dim e As New CancelIntValueEventArgs(v, eEventSource.Code)
                RaiseEvent ValueChanging(Me, e)
                If e.Cancel Then Return
                m_LastValue = Math.Max(Minimum, Math.Min(Maximum, e.NewValue))
                m_Reverting = True
                MyBase.Value = m_LastValue
                m_Reverting = False
                MyBase.OnValueChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            If m_Reverting Then Return
            If MyBase.Value <> m_LastValue Then
                Dim ce As New CancelIntValueEventArgs(MyBase.Value, eEventSource.Mouse)
                RaiseEvent ValueChanging(Me, ce)
                If ce.Cancel Then
                    m_Reverting = True
                    MyBase.Value = m_LastValue
                    m_Reverting = False
                    Return
                End If
                m_LastValue = MyBase.Value
            End If
            MyBase.OnValueChanged(e)
        End Sub
    End Class

    ''' <summary>A list view with a styled border.</summary>
    Public Class ListViewEx
        Inherits ListView
        Public Property Border As New ElementStyle
        Public Property DisabledBackColor As Color = Color.Empty

        Public Sub New()
            OwnerDraw = True
        End Sub

        Protected Overrides Sub OnDrawColumnHeader(e As DrawListViewColumnHeaderEventArgs)
            e.DrawDefault = True
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawListViewItemEventArgs)
            e.DrawDefault = View <> View.Details
        End Sub

        ''' <summary>
        ''' A row's first cell shows its icon, and its text only where the column leaves room for it
        ''' after the icon (a narrow icon column shows the icon alone); the other cells as usual.
        ''' </summary>
        Protected Overrides Sub OnDrawSubItem(e As DrawListViewSubItemEventArgs)
            Dim images = SmallImageList
            If e.ColumnIndex > 0 OrElse images Is Nothing Then
                e.DrawDefault = True
                Return
            End If
            Dim selected = e.Item.Selected
            Using b As New SolidBrush(If(selected, SystemColors.Highlight, BackColor))
                e.Graphics.FillRectangle(b, e.Bounds)
            End Using
            Dim index = If(String.IsNullOrEmpty(e.Item.ImageKey), e.Item.ImageIndex, images.Images.IndexOfKey(e.Item.ImageKey))
            If index >= 0 AndAlso index < images.Images.Count Then e.Graphics.DrawImage(images.Images(index), e.Bounds.X + 2, e.Bounds.Y + (e.Bounds.Height - images.ImageSize.Height) \ 2, images.ImageSize.Width, images.ImageSize.Height)
            Dim textBounds As New Rectangle(e.Bounds.X + images.ImageSize.Width + 4, e.Bounds.Y, e.Bounds.Width - images.ImageSize.Width - 4, e.Bounds.Height)
            If TextRenderer.MeasureText(e.Item.Text, Font).Width <= textBounds.Width Then
                TextRenderer.DrawText(e.Graphics, e.Item.Text, Font, textBounds, If(selected, SystemColors.HighlightText, ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
            End If
        End Sub
    End Class

    ''' <summary>Arguments of BeforeCellPaint: the cell about to be painted.</summary>
    Public Class BeforeCellPaintEventArgs
        Inherits EventArgs

        Public Sub New(rowIndex As Integer, columnIndex As Integer)
            Me.RowIndex = rowIndex
            Me.ColumnIndex = columnIndex
        End Sub

        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColumnIndex As Integer
    End Class

    ''' <summary>Delegate of BeforeCellPaint.</summary>
    Public Delegate Sub BeforeCellPaintEventHandler(sender As Object, e As BeforeCellPaintEventArgs)

    ''' <summary>A data grid view.</summary>
    Public Class DataGridViewX
        Inherits DataGridView
        Public Property PaintEnhancedSelection As Boolean = True
        Public Property SelectAllSignVisible As Boolean = True
        Public Property HighlightSelectedColumnHeaders As Boolean = True
        Public Property Style As eDotNetBarStyle

        Protected Overrides Function CreateColumnsInstance() As DataGridViewColumnCollection
            Return New ColumnCollection(Me)
        End Function

        ''' <summary>
        ''' The grid's columns; Clear leaves the current cell first (its edit committed while its
        ''' column is still there), as clearing the columns one by one would.
        ''' </summary>
        Private Class ColumnCollection
            Inherits DataGridViewColumnCollection

            Private ReadOnly m_Grid As DataGridView

            Public Sub New(grid As DataGridView)
                MyBase.New(grid)
                m_Grid = grid
            End Sub

            Public Overrides Sub Clear()
                If Count > 0 AndAlso m_Grid.CurrentCell IsNot Nothing Then m_Grid.CurrentCell = Nothing
                MyBase.Clear()
            End Sub
        End Class
    End Class

    ''' <summary>A button column; Click is raised when a button of the column is clicked.</summary>
    Public Class DataGridViewButtonXColumn
        Inherits DataGridViewButtonColumn

        Private m_Grid As DataGridView

        ''' <summary>Raised when a button of the column is clicked; the grid's current cell is the one clicked.</summary>
        Public Event Click As EventHandler

        Public Property Image As Image
        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle

        Protected Overrides Sub OnDataGridViewChanged()
            MyBase.OnDataGridViewChanged()
            If m_Grid IsNot Nothing Then RemoveHandler m_Grid.CellContentClick, AddressOf Grid_CellContentClick
            m_Grid = DataGridView
            If m_Grid IsNot Nothing Then AddHandler m_Grid.CellContentClick, AddressOf Grid_CellContentClick
        End Sub

        Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
            If e.ColumnIndex = Index AndAlso e.RowIndex >= 0 Then RaiseEvent Click(Me, e)
        End Sub
    End Class

    ''' <summary>A check box column.</summary>
    Public Class DataGridViewCheckBoxXColumn
        Inherits DataGridViewCheckBoxColumn
        Public Property CheckBoxStyle As eCheckBoxStyle
        Public Property Text As String = ""
        Public Property CheckValueChecked As Object
        Public Property CheckValueUnchecked As Object
    End Class

    ''' <summary>Base of the numeric input columns: keeps values in range and raises BeforeCellPaint.</summary>
    Public MustInherit Class DataGridViewNumericInputColumn
        Inherits DataGridViewTextBoxColumn

        Private m_Grid As DataGridView
        Private m_DisplayFormat As String = ""

        ''' <summary>Raised before a cell of the column is painted.</summary>
        Public Event BeforeCellPaint As BeforeCellPaintEventHandler

        Public Property ShowUpDown As Boolean
        Public Property InputHorizontalAlignment As eHorizontalAlignment
        Public Property AllowEmptyState As Boolean = True
        Public Property ButtonFreeText As New InputButtonSettings
        Public Property BackgroundStyle As New ElementStyle

        ''' <summary>Format of the values shown.</summary>
        Public Property DisplayFormat As String
            Get
                Return m_DisplayFormat
            End Get
            Set(value As String)
                m_DisplayFormat = If(value, "")
                DefaultCellStyle.Format = m_DisplayFormat
            End Set
        End Property

        ''' <summary>Smallest value, as a double.</summary>
        Protected MustOverride ReadOnly Property Low As Double
        ''' <summary>Largest value, as a double.</summary>
        Protected MustOverride ReadOnly Property High As Double
        ''' <summary>Converts a double to the column's value type.</summary>
        Protected MustOverride Function ToValue(v As Double) As Object

        Protected Overrides Sub OnDataGridViewChanged()
            MyBase.OnDataGridViewChanged()
            If m_Grid IsNot Nothing Then
                RemoveHandler m_Grid.CellParsing, AddressOf Grid_CellParsing
                RemoveHandler m_Grid.CellPainting, AddressOf Grid_CellPainting
            End If
            m_Grid = DataGridView
            If m_Grid IsNot Nothing Then
                AddHandler m_Grid.CellParsing, AddressOf Grid_CellParsing
                AddHandler m_Grid.CellPainting, AddressOf Grid_CellPainting
            End If
        End Sub

        Private Sub Grid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            If e.ColumnIndex = Index AndAlso e.RowIndex >= 0 Then RaiseEvent BeforeCellPaint(Me, New BeforeCellPaintEventArgs(e.RowIndex, e.ColumnIndex))
        End Sub

        ''' <summary>Parses typed text and keeps the value within MinValue and MaxValue.</summary>
        Private Sub Grid_CellParsing(sender As Object, e As DataGridViewCellParsingEventArgs)
            If e.ColumnIndex <> Index OrElse e.Value Is Nothing Then Return
            Dim s = e.Value.ToString().Trim()
            If s = "" Then
                If AllowEmptyState Then e.Value = DBNull.Value : e.ParsingApplied = True
                Return
            End If
            Dim d As Double
            If Double.TryParse(s, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) Then
                e.Value = ToValue(Math.Max(Low, Math.Min(High, d)))
                e.ParsingApplied = True
            End If
        End Sub
    End Class

    ''' <summary>A column of integers kept between MinValue and MaxValue.</summary>
    Public Class DataGridViewIntegerInputColumn
        Inherits DataGridViewNumericInputColumn

        Public Sub New()
            ValueType = GetType(Integer)
        End Sub

        Public Property MinValue As Integer = Integer.MinValue
        Public Property MaxValue As Integer = Integer.MaxValue
        Public Property Increment As Integer = 1

        Protected Overrides ReadOnly Property Low As Double
            Get
                Return MinValue
            End Get
        End Property

        Protected Overrides ReadOnly Property High As Double
            Get
                Return MaxValue
            End Get
        End Property

        Protected Overrides Function ToValue(v As Double) As Object
            Return CInt(Math.Round(v))
        End Function
    End Class

    ''' <summary>A column of doubles kept between MinValue and MaxValue.</summary>
    Public Class DataGridViewDoubleInputColumn
        Inherits DataGridViewNumericInputColumn

        Public Sub New()
            ValueType = GetType(Double)
        End Sub

        Public Property MinValue As Double = Double.MinValue
        Public Property MaxValue As Double = Double.MaxValue
        Public Property Increment As Double = 1

        Protected Overrides ReadOnly Property Low As Double
            Get
                Return MinValue
            End Get
        End Property

        Protected Overrides ReadOnly Property High As Double
            Get
                Return MaxValue
            End Get
        End Property

        Protected Overrides Function ToValue(v As Double) As Object
            Return v
        End Function
    End Class

    ''' <summary>A combo box column; its editor uses DropDownStyle and shows the cell's value.</summary>
    Public Class DataGridViewComboBoxExColumn
        Inherits DataGridViewComboBoxColumn

        Private m_Grid As DataGridView

        ''' <summary>Style of the combo box that edits a cell.</summary>
        Public Property DropDownStyle As ComboBoxStyle = ComboBoxStyle.DropDown
        Public Property WatermarkText As String = ""

        Protected Overrides Sub OnDataGridViewChanged()
            MyBase.OnDataGridViewChanged()
            If m_Grid IsNot Nothing Then RemoveHandler m_Grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
            m_Grid = DataGridView
            If m_Grid IsNot Nothing Then AddHandler m_Grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
        End Sub

        Private Sub Grid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
            Dim combo = TryCast(e.Control, ComboBox)
            If combo Is Nothing OrElse m_Grid.CurrentCell Is Nothing OrElse m_Grid.CurrentCell.ColumnIndex <> Index Then Return
            combo.DropDownStyle = DropDownStyle
            combo.SelectedItem = m_Grid.CurrentCell.Value
        End Sub
    End Class

    ''' <summary>A text column whose editor has a custom button raising ButtonCustomClick.</summary>
    Public Class DataGridViewTextBoxDropDownColumn
        Inherits DataGridViewTextBoxColumn

        Private m_Grid As DataGridView
        Private m_Button As Button

        ''' <summary>Raised when the custom button of the cell being edited is clicked.</summary>
        Public Event ButtonCustomClick As EventHandler

        Public Property ButtonCustom As New InputButtonSettings
        Public Property ButtonDropDown As New InputButtonSettings
        Public Property WatermarkText As String = ""
        Public Property DisplayControlForCurrentCellOnly As Boolean = True

        Protected Overrides Sub OnDataGridViewChanged()
            MyBase.OnDataGridViewChanged()
            If m_Grid IsNot Nothing Then RemoveHandler m_Grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
            m_Grid = DataGridView
            If m_Grid IsNot Nothing Then AddHandler m_Grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
        End Sub

        Private Sub Grid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
            ShowDropDownButton(e)
            If m_Button IsNot Nothing AndAlso m_Button.Parent IsNot Nothing Then m_Button.Parent.Controls.Remove(m_Button)
            If m_Grid.CurrentCell Is Nothing OrElse m_Grid.CurrentCell.ColumnIndex <> Index OrElse Not ButtonCustom.Visible Then Return
            If m_Button Is Nothing Then
                m_Button = New Button With {.Dock = DockStyle.Right, .Width = 20, .Cursor = Cursors.Default}
                AddHandler m_Button.Click, Sub() RaiseEvent ButtonCustomClick(Me, EventArgs.Empty)
            End If
            m_Button.Text = If(ButtonCustom.Text = "", "...", ButtonCustom.Text)
            m_Button.Image = ButtonCustom.Image
            e.Control.Controls.Add(m_Button)
        End Sub
    End Class

End Namespace
