Imports System.ComponentModel

Namespace Belderio.UI.DataGridViewColumns

    ''' <summary>
    ''' A grid column whose text cannot be typed over: the cell being edited shows its text
    ''' read-only with the custom button beside it, and the button (ButtonCustomClick) is the way
    ''' to change the value, usually through a dialog.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class DataGridViewReadonlyTextWithButtonColumn
        Inherits DevComponents.DotNetBar.Controls.DataGridViewTextBoxDropDownColumn

        Private m_Grid As DataGridView

        Public Sub New()
            MyBase.New()
            ButtonCustom.Visible = True
        End Sub

        Protected Overrides Sub OnDataGridViewChanged()
            MyBase.OnDataGridViewChanged()
            If m_Grid IsNot Nothing Then RemoveHandler m_Grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
            m_Grid = DataGridView
            If m_Grid IsNot Nothing Then AddHandler m_Grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
        End Sub

        Private Sub Grid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
            Dim box = TryCast(e.Control, TextBox)
            If box Is Nothing OrElse m_Grid.CurrentCell Is Nothing Then Return
            ' The editing text box is shared by the grid's text columns, so it is set each time.
            box.ReadOnly = (m_Grid.CurrentCell.ColumnIndex = Index)
        End Sub

    End Class

End Namespace
