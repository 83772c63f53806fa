Namespace Belderio.CAD.Application

    Partial Public Class ApplicationWorkspaceClass

        ''' <summary>
        ''' Pops ready-made DotNetBar items up at point (screen), on the given side. An open popup is
        ''' closed first.
        ''' </summary>
        Public Sub ShowPopup(ByVal items As IEnumerable(Of DevComponents.DotNetBar.BaseItem), ByVal point As System.Drawing.Point, Optional ByVal side As DevComponents.DotNetBar.ePopupSide = DevComponents.DotNetBar.ePopupSide.Default)
            HidePopup()
            ' No menu entries of this workspace's own stand behind these items, so HidePopup has none to dispose.
            m_PopupItems = New MenuItemCollection
            m_Popup = New DevComponents.DotNetBar.ButtonItem
            m_Popup.PopupSide = side
            m_Popup.SubItems.AddRange(items.ToArray())
            m_Popup.Popup(point)
        End Sub

    End Class

End Namespace
