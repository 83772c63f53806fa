' Stands in for DevComponents DotNetBar (no registry serves it): the drop-down button of the grid's
' text drop-down column, raising ButtonDropDownClick and showing the column's drop-down control.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar.Controls

    Partial Public Class DataGridViewTextBoxDropDownColumn

        Private m_DropDownButton As Button
        Private m_Popup As ToolStripDropDown
        Private m_PopupControl As Control

        ''' <summary>Raised when the drop-down button of the cell being edited is clicked; Cancel keeps the drop-down shut.</summary>
        Public Event ButtonDropDownClick As CancelEventHandler

        ''' <summary>The control shown under the cell when the drop-down button is clicked.</summary>
        Public Property DropDownControl As Control

        ''' <summary>Puts the drop-down button on the editing control of this column's cell (when ButtonDropDown is visible).</summary>
        Private Sub ShowDropDownButton(ByVal e As DataGridViewEditingControlShowingEventArgs)
            If m_DropDownButton IsNot Nothing AndAlso m_DropDownButton.Parent IsNot Nothing Then m_DropDownButton.Parent.Controls.Remove(m_DropDownButton)
            Dim grid = DataGridView
            If grid Is Nothing OrElse grid.CurrentCell Is Nothing OrElse grid.CurrentCell.ColumnIndex <> Index Then Return
            e.Control.ImeMode = ImeMode
            e.Control.RightToLeft = RightToLeft
            Dim box = TryCast(e.Control, TextBox)
            If box IsNot Nothing Then
                box.PasswordChar = PasswordChar
                If box.Text = "" AndAlso Text <> "" Then box.Text = Text
            End If
            If Not ButtonDropDown.Visible Then Return
            If m_DropDownButton Is Nothing Then
                m_DropDownButton = New Button With {.Dock = DockStyle.Right, .Width = 20, .Cursor = Cursors.Default, .Text = "v"}
                AddHandler m_DropDownButton.Click, Sub() OpenDropDown()
            End If
            m_DropDownButton.Enabled = ButtonDropDown.Enabled
            e.Control.Controls.Add(m_DropDownButton)
        End Sub

        ''' <summary>Raises ButtonDropDownClick and, unless cancelled, shows DropDownControl under the button.</summary>
        Private Sub OpenDropDown()
            Dim args As New CancelEventArgs
            RaiseEvent ButtonDropDownClick(Me, args)
            If args.Cancel OrElse DropDownControl Is Nothing OrElse m_DropDownButton Is Nothing Then Return
            If m_Popup Is Nothing OrElse m_PopupControl IsNot DropDownControl Then
                Dim host As New ToolStripControlHost(DropDownControl) With {.AutoSize = False, .Size = DropDownControl.Size, .Margin = Padding.Empty, .Padding = Padding.Empty}
                m_Popup = New ToolStripDropDown With {.Padding = Padding.Empty}
                m_Popup.Items.Add(host)
                m_PopupControl = DropDownControl
            End If
            m_Popup.Show(m_DropDownButton, New Point(m_DropDownButton.Width - m_Popup.Width, m_DropDownButton.Height))
        End Sub

    End Class

End Namespace
