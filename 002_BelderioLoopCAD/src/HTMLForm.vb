''' <summary>
''' A window that shows an HTML report (the test and count commands' tables) under a title, until
''' the user closes it.
''' </summary>
Public Class HTMLForm
    Inherits Form

#Region "Fields"
    Private WithEvents m_Browser As New WebBrowser
#End Region

#Region "Construction"
    ''' <summary>Makes the window with its browser filling it.</summary>
    Public Sub New()
        Me.Size = New Size(900, 700)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        m_Browser.Dock = DockStyle.Fill
        m_Browser.AllowWebBrowserDrop = False
        m_Browser.IsWebBrowserContextMenuEnabled = True
        Me.Controls.Add(m_Browser)
    End Sub
#End Region

#Region "Showing"
    ''' <summary>Shows html under title as a dialog; returns when the user closes the window.</summary>
    Public Sub ShowHTML(html As String, title As String)
        Me.Text = title
        m_Browser.DocumentText = html
        Me.ShowDialog()
    End Sub
#End Region

End Class
