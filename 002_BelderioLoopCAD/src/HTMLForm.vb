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
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' Mono's WebBrowser has no engine to draw with, so there the tables show as text
            ' (a row a line, cells apart by tabs).
            Dim plain As String = System.Text.RegularExpressions.Regex.Replace(html, "</t[dh]>", vbTab, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            plain = System.Text.RegularExpressions.Regex.Replace(plain, "<br\s*/?>|</(tr|p|h\d|table|caption|div)>", vbCrLf, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            plain = Net.WebUtility.HtmlDecode(System.Text.RegularExpressions.Regex.Replace(plain, "<[^>]*>", ""))
            Me.Controls.Remove(m_Browser)
            Me.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill, .Text = plain})
        Else
            m_Browser.DocumentText = html
        End If
        Me.ShowDialog()
    End Sub
#End Region

End Class
