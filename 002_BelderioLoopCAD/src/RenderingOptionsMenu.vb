Imports DevComponents.DotNetBar
Imports Belderio.CAD.Application

''' <summary>
''' "Options" button that expands on click into a hosted RenderingOptionsControl. It is created on
''' first access and reused afterwards.
''' </summary>
Public Class RenderingOptionsMenu
    Inherits MenuItemBase

#Region "Properties"

    Private m_RenderOptionsPopup As ButtonItem

    Public Overrides ReadOnly Property Control As DevComponents.DotNetBar.BaseItem
        Get
            If m_RenderOptionsPopup Is Nothing Then
                m_RenderOptionsPopup = New ButtonItem()
                CType(m_RenderOptionsPopup, BaseItem).Visible = True
                CType(m_RenderOptionsPopup, ButtonItem).Text = "Options"
                CType(m_RenderOptionsPopup, ButtonItem).AutoExpandOnClick = True
                Dim ci As New ControlContainerItem
                CType(m_RenderOptionsPopup, ButtonItem).SubItems.Add(ci)
                ci.Control = New RenderingOptionsControl
            End If
            Return m_RenderOptionsPopup
        End Get

    End Property

#End Region

End Class
