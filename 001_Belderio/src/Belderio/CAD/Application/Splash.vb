Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The window shown while the program starts. It closes itself once the main window is shown.
    ''' </summary>
    Public Class Splash
        Inherits System.Windows.Forms.Form

        Private ReadOnly m_TitleLabel As New Label

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.None
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(420, 240)
            Me.BackColor = Color.White
            m_TitleLabel.Dock = DockStyle.Fill
            m_TitleLabel.TextAlign = ContentAlignment.MiddleCenter
            m_TitleLabel.Font = New Font(Me.Font.FontFamily, 16.0!, FontStyle.Bold)
            Me.Controls.Add(m_TitleLabel)
        End Sub

        ''' <summary>The text shown in the middle of the splash.</summary>
        Public Property Title As String
            Get
                Return m_TitleLabel.Text
            End Get
            Set(ByVal value As String)
                m_TitleLabel.Text = value
            End Set
        End Property

        ''' <summary>Shows the splash on top without waiting, and paints it at once.</summary>
        Public Sub ShowSplash()
            Me.TopMost = True
            Me.Show()
            Me.Refresh()
        End Sub

        ''' <summary>Closes every open splash (called once the main window is shown).</summary>
        Public Shared Sub CloseAll()
            For Each form As Splash In System.Windows.Forms.Application.OpenForms.OfType(Of Splash)().ToList()
                form.Close()
            Next
        End Sub
    End Class

    ''' <summary>
    ''' The About window: a page naming the program and its version. Links on the page go through
    ''' OnNavigating, which a program's own About window overrides to open help pages.
    ''' </summary>
    Public Class AboutDialog
        Inherits System.Windows.Forms.Form

        Private WithEvents m_Browser As New WebBrowser

        Public Sub New()
            Me.Text = "About"
            Me.StartPosition = FormStartPosition.CenterParent
            Me.MinimizeBox = False
            Me.MaximizeBox = False
            m_Browser.Dock = DockStyle.Fill
            m_Browser.AllowWebBrowserDrop = False
            Me.Controls.Add(m_Browser)
        End Sub

        ''' <summary>The page shown: the main add-on's title, edition and version.</summary>
        Protected Overridable Function PageHtml() As String
            Dim title As String = App.AW.AppName
            Dim lines As New List(Of String)
            If App.AW.MainAddOn IsNot Nothing Then
                With App.AW.MainAddOn.Info
                    If .Title <> "" Then title = .Title
                    lines.Add(.SubTitle)
                    lines.Add(.FullVersionText)
                End With
            End If
            Dim enc = Function(s As String) System.Net.WebUtility.HtmlEncode(s)
            Return "<html><body style='font-family:Segoe UI,Arial'><h2>" & enc(title) & "</h2>" &
                   String.Join("", lines.Where(Function(l) Not String.IsNullOrEmpty(l)).Select(Function(l) "<p>" & enc(l) & "</p>")) &
                   "</body></html>"
        End Function

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            m_Browser.DocumentText = PageHtml()
        End Sub

        ''' <summary>Called before the page follows a link; set e.Cancel to stay.</summary>
        Protected Overridable Sub OnNavigating(ByVal sender As Object, ByVal e As WebBrowserNavigatingEventArgs)
        End Sub

        Private Sub m_Browser_Navigating(ByVal sender As Object, ByVal e As WebBrowserNavigatingEventArgs) Handles m_Browser.Navigating
            OnNavigating(sender, e)
        End Sub
    End Class

End Namespace
