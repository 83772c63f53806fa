Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace Belderio.UI.DataGridViewColumns

    ''' <summary>
    ''' An entry offered by a combo cell: the text shown and typed into the cell, and optionally a
    ''' value, image and tag.
    ''' </summary>
    Public Class ComboItem

        Public Sub New(text As String, value As Object, image As Image, tag As Object)
            Me.Text = text
            Me.Value = value
            Me.Image = image
            Me.Tag = tag
        End Sub

        ''' <summary>The text shown.</summary>
        Public Property Text As String
        ''' <summary>The value the entry stands for.</summary>
        Public Property Value As Object
        ''' <summary>An image for the entry.</summary>
        Public Property Image As Image
        ''' <summary>Any object kept with the entry.</summary>
        Public Property Tag As Object

        Public Overrides Function ToString() As String
            Return Text
        End Function

    End Class

    ''' <summary>
    ''' The entries a combo cell offers, filled by the column's GetComboItems handler.
    ''' </summary>
    Public Class ComboItemCollection
        Inherits Collection(Of ComboItem)

        ''' <summary>Adds an entry showing the value's text.</summary>
        Public Overloads Function Add(text As Object) As ComboItem
            Return Add(text, Nothing, Nothing, Nothing)
        End Function

        ''' <summary>Adds an entry showing text and standing for value.</summary>
        Public Overloads Function Add(text As Object, value As Object) As ComboItem
            Return Add(text, value, Nothing, Nothing)
        End Function

        ''' <summary>Adds an entry with text, value, image and tag.</summary>
        Public Overloads Function Add(text As Object, value As Object, image As Image, tag As Object) As ComboItem
            Dim item As New ComboItem(If(text Is Nothing, String.Empty, text.ToString), If(value, text), image, tag)
            Add(item)
            Return item
        End Function

    End Class

    ''' <summary>
    ''' Asks for the entries of the combo cell about to be edited.
    ''' </summary>
    Public Class DataGridViewGetComboItemsEventHandlerArgs
        Inherits EventArgs

        Private m_Items As New ComboItemCollection

        Public Sub New(columnIndex As Integer, rowIndex As Integer, dataSourceItem As Object)
            Me.ColumnIndex = columnIndex
            Me.RowIndex = rowIndex
            Me.DataSourceItem = dataSourceItem
        End Sub

        ''' <summary>The column of the cell.</summary>
        Public ReadOnly Property ColumnIndex As Integer
        ''' <summary>The row of the cell.</summary>
        Public ReadOnly Property RowIndex As Integer
        ''' <summary>The object the row is bound to (Nothing for the new row).</summary>
        Public ReadOnly Property DataSourceItem As Object

        ''' <summary>The entries to offer; the handler adds them.</summary>
        Public ReadOnly Property Items As ComboItemCollection
            Get
                Return m_Items
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The combo box a combo cell is edited with.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class DataGridViewComboEditingControl
        Inherits ComboBox
        Implements IDataGridViewEditingControl

        Private m_Grid As DataGridView
        Private m_RowIndex As Integer
        Private m_ValueChanged As Boolean

        Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return m_Grid
            End Get
            Set(value As DataGridView)
                m_Grid = value
            End Set
        End Property

        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, String.Empty, value.ToString)
            End Set
        End Property

        Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return m_RowIndex
            End Get
            Set(value As Integer)
                m_RowIndex = value
            End Set
        End Property

        Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return m_ValueChanged
            End Get
            Set(value As Boolean)
                m_ValueChanged = value
            End Set
        End Property

        Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return Cursors.Default
            End Get
        End Property

        Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Public Sub ApplyCellStyleToEditingControl(style As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = style.Font
            ForeColor = style.ForeColor
            BackColor = If(style.BackColor.A < 255, SystemColors.Window, style.BackColor)
        End Sub

        Public Function EditingControlWantsInputKey(keyData As Keys, dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Left, Keys.Right
                    Return DroppedDown OrElse DropDownStyle <> ComboBoxStyle.DropDownList OrElse Not dataGridViewWantsInputKey
                Case Keys.F4
                    Return True
            End Select
            Return Not dataGridViewWantsInputKey
        End Function

        Public Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return Text
        End Function

        Public Sub PrepareEditingControlForEdit(selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll AndAlso DropDownStyle <> ComboBoxStyle.DropDownList Then Me.SelectAll()
        End Sub

        ''' <summary>
        ''' Fills the list and shows the cell's text, selecting the entry that matches it.
        ''' </summary>
        Public Sub SetItems(texts As IEnumerable(Of String), style As ComboBoxStyle, currentText As String)
            DropDownStyle = style
            Items.Clear()
            For Each t In texts
                Items.Add(t)
            Next
            Dim index = Items.IndexOf(If(currentText, String.Empty))
            If index >= 0 Then
                SelectedIndex = index
            ElseIf style <> ComboBoxStyle.DropDownList Then
                Text = currentText
            End If
            m_ValueChanged = False
        End Sub

        Private Sub NotifyChange()
            m_ValueChanged = True
            If m_Grid IsNot Nothing Then m_Grid.NotifyCurrentCellDirty(True)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Focused OrElse DroppedDown Then NotifyChange()
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If Focused Then NotifyChange()
        End Sub

    End Class

    ''' <summary>
    ''' A cell edited with a combo box whose entries the column asks for each time editing
    ''' starts; the cell keeps the text of the entry chosen or typed.
    ''' </summary>
    Public Class DataGridViewCustomComboCell
        Inherits DataGridViewTextBoxCell

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(DataGridViewComboEditingControl)
            End Get
        End Property

        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim combo = TryCast(DataGridView.EditingControl, DataGridViewComboEditingControl)
            Dim column = TryCast(OwningColumn, DataGridViewCustomComboColumn)
            If combo Is Nothing OrElse column Is Nothing Then Return
            Dim boundItem As Object = Nothing
            If rowIndex >= 0 AndAlso rowIndex < DataGridView.Rows.Count AndAlso Not DataGridView.Rows(rowIndex).IsNewRow Then
                boundItem = DataGridView.Rows(rowIndex).DataBoundItem
            End If
            Dim args As New DataGridViewGetComboItemsEventHandlerArgs(ColumnIndex, rowIndex, boundItem)
            column.RaiseGetComboItems(args)
            combo.SetItems(args.Items.Select(Function(i) i.Text), column.ComboStyle, If(initialFormattedValue, String.Empty).ToString)
        End Sub

    End Class

    ''' <summary>
    ''' A grid column edited with a combo box. Its GetComboItems event supplies the entries for
    ''' the row being edited, so each row can offer its own list.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class DataGridViewCustomComboColumn
        Inherits DataGridViewColumn

        ''' <summary>
        ''' Raised when a cell of the column starts editing, to fill its list.
        ''' </summary>
        Public Event GetComboItems(sender As Object, e As DataGridViewGetComboItemsEventHandlerArgs)

        Public Sub New()
            MyBase.New(New DataGridViewCustomComboCell)
            SortMode = DataGridViewColumnSortMode.Automatic
        End Sub

        ''' <summary>DropDown lets a value be typed; DropDownList allows list entries only.</summary>
        Public Property ComboStyle As ComboBoxStyle = ComboBoxStyle.DropDown

        Friend Sub RaiseGetComboItems(e As DataGridViewGetComboItemsEventHandlerArgs)
            RaiseEvent GetComboItems(Me, e)
        End Sub

        Public Overrides Function Clone() As Object
            Dim copy = CType(MyBase.Clone(), DataGridViewCustomComboColumn)
            copy.ComboStyle = ComboStyle
            Return copy
        End Function

    End Class

End Namespace
