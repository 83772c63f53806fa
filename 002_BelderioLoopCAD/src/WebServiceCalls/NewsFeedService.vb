' Fetches news-feed articles through an injected connection and converts each one to a read-only
' NewsFeedArticle. NewsFeedService maps the application code and asks the connection for articles.
' It then copies each article's title, body, creation date and URL into a list of its own.
Imports Belderio.LoopCAD.BelderioNewsFeedService

Namespace WebServiceCalls

''' <summary>
''' Immutable snapshot of one article; its values are fixed in the constructor and exposed only
''' through getters.
''' </summary>
Public Class NewsFeedArticle

#Region "Private Attributes"

    Private _title As String
    Private _body As String
    Private _publishDate As Date
    Private _url As String

#End Region

#Region "Namespace Constructors"

    Sub New(title As String, body As String, publishDate As Date, url As String)
        _title = title
        _body = body
        _url = url
        _publishDate = publishDate
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property Title As String
        Get
            Return _title
        End Get
    End Property

    Public ReadOnly Property Body As String
        Get
            Return _body
        End Get
    End Property

    Public ReadOnly Property PublishDate As Date
        Get
            Return _publishDate
        End Get
    End Property

    Public ReadOnly Property Url As String
        Get
            Return _url
        End Get
    End Property

#End Region

End Class

Public Class NewsFeedService

#Region "Private Attributes"

    Private _connection As INewsFeedConnection

#End Region

#Region "Namespace Constructors"

    Sub New(connection As INewsFeedConnection)
        _connection = connection
    End Sub

#End Region

#Region "Namespace Methods"

    Public Function GetNewsFeedArticles(appID As String, oem As String, version As String) As List(Of NewsFeedArticle)
        Dim newsFeedItems As New List(Of NewsFeedArticle)

        Try
            Dim serviceAppID = GetServiceApplicationString(appID)
            Dim newsFeedArticles = _connection.GetNewsFeed(serviceAppID, oem, version)
            For Each article In newsFeedArticles
                ' The service's DateCreated becomes PublishDate, and ArticleUrl becomes Url.
                newsFeedItems.Add(New NewsFeedArticle(article.Title, article.Body, article.DateCreated, article.ArticleUrl))
            Next
        Catch ex As System.ServiceModel.EndpointNotFoundException
            Throw New WebServiceException(ex.Message)
        End Try

        ' An empty article array from the service gives an empty list.
        Return newsFeedItems

    End Function

#End Region

End Class
End Namespace
