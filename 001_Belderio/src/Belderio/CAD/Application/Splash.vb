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
    ''' The About window: the main add-on's title, edition and version, and its web site as a link.
    ''' A link followed goes through OnNavigating, where a program may handle its own addresses.
    ''' (Plain labels: a web browser draws nothing where it has no engine, as under Mono.)
    ''' </summary>
    Public Class AboutDialog
        Inherits System.Windows.Forms.Form

        Private ReadOnly m_Page As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True, .Padding = New Padding(16)}

        Public Sub New()
            Me.Text = "About"
            Me.StartPosition = FormStartPosition.CenterParent
            Me.MinimizeBox = False
            Me.MaximizeBox = False
            Me.Controls.Add(m_Page)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            m_Page.Controls.Clear()
            Dim title As String = App.AW.AppName
            Dim lines As New List(Of String)
            Dim site As String = ""
            If App.AW.MainAddOn IsNot Nothing Then
                With App.AW.MainAddOn.Info
                    If .Title <> "" Then title = .Title
                    lines.Add(.SubTitle)
                    lines.Add(.FullVersionText)
                    site = .OEMWebSite
                End With
            End If
            m_Page.Controls.Add(New Label With {.Text = title, .AutoSize = True, .Font = New Font(Me.Font.FontFamily, 14.0!, FontStyle.Bold)})
            For Each line In lines.Where(Function(l) Not String.IsNullOrEmpty(l))
                m_Page.Controls.Add(New Label With {.Text = line, .AutoSize = True})
            Next
            If Not String.IsNullOrEmpty(site) Then
                Dim link As New LinkLabel With {.Text = site, .AutoSize = True}
                AddHandler link.LinkClicked, Sub() Follow("http://" & site)
                m_Page.Controls.Add(link)
            End If
        End Sub

        ''' <summary>Follows a link of the page: OnNavigating decides.</summary>
        Private Sub Follow(ByVal url As String)
            OnNavigating(Me, New WebBrowserNavigatingEventArgs(New Uri(url), ""))
        End Sub

        ''' <summary>Called when the user follows a link of the page; set e.Cancel when handled.</summary>
        Protected Overridable Sub OnNavigating(ByVal sender As Object, ByVal e As WebBrowserNavigatingEventArgs)
        End Sub
    End Class

End Namespace
