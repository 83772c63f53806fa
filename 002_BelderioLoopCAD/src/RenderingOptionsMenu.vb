' Supplies an "Options" button that expands on click into a hosted RenderingOptionsControl.
' Control builds the button, its container item and the control once. Later calls return the same
' button, so every opening shows the same control instance.
Imports DevComponents.DotNetBar
Imports Belderio.CAD.Application

Public Class RenderingOptionsMenu
    Inherits MenuItemBase

#Region "Properties"

    Private m_RenderOptionsPopup As ButtonItem

    Public Overrides ReadOnly Property Control As DevComponents.DotNetBar.BaseItem
        Get
            If m_RenderOptionsPopup Is Nothing Then
                m_RenderOptionsPopup = New ButtonItem()
                m_RenderOptionsPopup.Visible = True
                m_RenderOptionsPopup.Text = "Options"
                m_RenderOptionsPopup.AutoExpandOnClick = True
                Dim ci As New ControlContainerItem
                m_RenderOptionsPopup.SubItems.Add(ci)
                ci.Control = New RenderingOptionsControl
            End If
            Return m_RenderOptionsPopup
        End Get

    End Property

#End Region

End Class
