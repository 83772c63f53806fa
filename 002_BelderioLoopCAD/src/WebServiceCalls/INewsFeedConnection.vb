Namespace WebServiceCalls

    ''' <summary>
    ''' A connection to the news feed web service.
    ''' </summary>
    Public Interface INewsFeedConnection

        ''' <summary>
        ''' Gets the news articles for an application, OEM and version.
        ''' </summary>
        Function GetNewsFeed(application As String, oem As String, version As String) As BelderioNewsFeedService.OnlineNewsFeedArticle()

        ''' <summary>
        ''' The address of the service.
        ''' </summary>
        ReadOnly Property EndpointAddress As String

    End Interface

End Namespace
