Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.WebServiceCalls
Imports DevComponents.DotNetBar

''' <summary>
''' The start page's check for updates and news: CHECK NOW asks the check-for-updates service in the
''' background and shows the newer version with its download button, that the program is up to
''' date, or the error; the news panel is filled from the news feed service when the page loads.
''' The services' addresses are the endpoint settings (My.Settings).
''' </summary>
Partial Public Class LoopCADMainMenu

#Region "Check for updates"
    Private Sub LoopCADMainMenu_Updates_Load(sender As Object, e As EventArgs) Handles Me.Load
        PanelUpdateAvailableShadow.Visible = False
        PanelUpToDateShadow.Visible = False
        ' The version is read here: My.Application is one per thread, and another one, made on a
        ' worker, would add a second handler of the window's errors.
        If App.AW.Settings.InternetConsent <> InternetConsent.Deny AndAlso Not GetNewsItemsBackgroundWorker.IsBusy Then GetNewsItemsBackgroundWorker.RunWorkerAsync(My.Application.Info.Version)
        ' "Check for updates when the program starts" (Program Options).
        If App.AW.Settings.AutoCheckForUpdates AndAlso App.AW.Settings.InternetConsent <> InternetConsent.Deny Then CheckForUpdates()
    End Sub

    ''' <summary>
    ''' Starts asking for a newer version in the background, unless a request is under way; the
    ''' answer shows on this page (CHECK NOW, and Help, Check For Updates).
    ''' </summary>
    Public Overrides Sub CheckForUpdates()
        If CheckUpdatesBackgroundWorker.IsBusy Then Return
        btnCheckUpdates.Enabled = False
        CheckUpdatesBackgroundWorker.RunWorkerAsync(My.Application.Info.Version)
    End Sub

    Private Sub btnCheckUpdates_Click(sender As Object, e As EventArgs) Handles btnCheckUpdates.Click
        CheckForUpdates()
    End Sub

    ''' <summary>Asks the service whether a version newer than this program's is out.</summary>
    Private Sub CheckUpdatesBackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles CheckUpdatesBackgroundWorker.DoWork
        Dim addOn = App.AW.MainAddOn
        Dim service As New CheckForUdpatesService(New CheckForUpdateConnection)
        e.Result = service.AnyUpdates(addOn.AppID, addOn.Info.OEMID, addOn.Info.CurrencyID, CType(e.Argument, Version), App.AW.Info.InstallID, App.AW.Info.ActivationCode)
    End Sub

    ''' <summary>
    ''' A newer version shows its number and the download button; none shows "up to date"; a failed
    ''' request shows the error's message in the update panel without the download button.
    ''' </summary>
    Private Sub CheckUpdatesBackgroundWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles CheckUpdatesBackgroundWorker.RunWorkerCompleted
        btnCheckUpdates.Enabled = True
        Dim result = If(e.Error Is Nothing, CType(e.Result, CheckForUpdateResult), Nothing)
        If result IsNot Nothing AndAlso Not result.AnyUpdate Then
            PanelUpdateAvailableShadow.Visible = False
            PanelUpToDateShadow.Visible = True
            Return
        End If
        If result Is Nothing Then
            lblUpdateAvailableText.Text = e.Error.Message
            btnUpdateDownload.Tag = Nothing
        Else
            lblUpdateAvailableText.Text = String.Format("A new version of {0} is available (version {1}). Click the button below to download this update now.", App.AW.AppName, result.UpdateVersion)
            btnUpdateDownload.Tag = result.UpdateDownloadUrl
        End If
        btnUpdateDownload.Visible = result IsNot Nothing
        PanelUpToDateShadow.Visible = False
        PanelUpdateAvailableShadow.Visible = True
    End Sub

    Private Sub btnUpdateDownload_Click(sender As Object, e As EventArgs) Handles btnUpdateDownload.Click
        OpenLink(TryCast(btnUpdateDownload.Tag, String))
    End Sub
#End Region

#Region "News"
    ''' <summary>Gets the news articles of this program and version.</summary>
    Private Sub GetNewsItemsBackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles GetNewsItemsBackgroundWorker.DoWork
        Dim addOn = App.AW.MainAddOn
        e.Result = New NewsFeedService(New BelderioOnlineNewsFeedConnection).GetNewsFeedArticles(addOn.AppID, addOn.Info.OEMID, e.Argument.ToString())
    End Sub

    ''' <summary>
    ''' One item an article, as the service orders them: its title (a link to the whole article),
    ''' date and text; a failed request shows the error's message instead.
    ''' </summary>
    Private Sub GetNewsItemsBackgroundWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles GetNewsItemsBackgroundWorker.RunWorkerCompleted
        NewsItemPanel.Items.Clear()
        If e.Error IsNot Nothing Then
            NewsItemPanel.Items.Add(New LabelItem("NewsError", MarkupText(e.Error.Message)) With {.WordWrap = True})
        Else
            For Each article In CType(e.Result, List(Of NewsFeedArticle))
                Dim text = String.Format("<a href=""ARTICLE""><b>{0}</b></a><br/>{1}<br/>{2}", MarkupText(article.Title), article.PublishDate.ToShortDateString(), MarkupText(article.Body))
                Dim item As New LabelItem("News" & NewsItemPanel.Items.Count, text) With {.WordWrap = True, .Tag = article.Url, .Tooltip = article.Url}
                AddHandler item.MarkupLinkClick, AddressOf NewsItem_MarkupLinkClick
                NewsItemPanel.Items.Add(item)
            Next
        End If
        NewsItemPanel.Refresh()
    End Sub

    Private Sub NewsItem_MarkupLinkClick(sender As Object, e As MarkupLinkClickEventArgs)
        OpenLink(TryCast(CType(sender, BaseItem).Tag, String))
    End Sub

    ''' <summary>The text with the characters of the label markup escaped.</summary>
    Private Shared Function MarkupText(text As String) As String
        Return If(text, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
    End Function
#End Region

    ''' <summary>Opens a web address in the user's browser; a failure is told to the user.</summary>
    Private Sub OpenLink(url As String)
        If String.IsNullOrEmpty(url) Then Return
        Try
            Process.Start(url)
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, App.AW.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

End Class
