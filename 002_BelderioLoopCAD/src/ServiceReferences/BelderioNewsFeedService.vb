' Service reference: the client proxy of the news feed web service (contract, article type and
' client) that WebServiceCalls/BelderioOnlineNewsFeedConnection.vb calls over BasicHttpBinding.
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace BelderioNewsFeedService

    ''' <summary>
    ''' The news feed service contract.
    ''' </summary>
    <ServiceContract(Namespace:="http://tempuri.org/", ConfigurationName:="BelderioNewsFeedService.IBelderioNewsFeedService")>
    Public Interface IBelderioNewsFeedService

        ''' <summary>
        ''' Gets the news articles for an application, OEM and version, sending the installation's ID.
        ''' </summary>
        <OperationContract()>
        Function GetNewsFeedWithExtra(application As String, oem As String, version As String, installationID As String) As OnlineNewsFeedArticle()

    End Interface

    ''' <summary>
    ''' One article of the news feed.
    ''' </summary>
    <DataContract(Name:="OnlineNewsFeedArticle", Namespace:="http://schemas.datacontract.org/2004/07/NewsFeed")>
    Public Class OnlineNewsFeedArticle

#Region "Private Attributes"

        Private m_Title As String
        Private m_Body As String
        Private m_DateCreated As Date
        Private m_ArticleUrl As String

#End Region

#Region "Properties"

        ''' <summary>
        ''' The article's title.
        ''' </summary>
        <DataMember()>
        Public Property Title As String
            Get
                Return m_Title
            End Get
            Set(value As String)
                m_Title = value
            End Set
        End Property

        ''' <summary>
        ''' The article's text.
        ''' </summary>
        <DataMember()>
        Public Property Body As String
            Get
                Return m_Body
            End Get
            Set(value As String)
                m_Body = value
            End Set
        End Property

        ''' <summary>
        ''' When the article was published.
        ''' </summary>
        <DataMember()>
        Public Property DateCreated As Date
            Get
                Return m_DateCreated
            End Get
            Set(value As Date)
                m_DateCreated = value
            End Set
        End Property

        ''' <summary>
        ''' Where the whole article is read.
        ''' </summary>
        <DataMember()>
        Public Property ArticleUrl As String
            Get
                Return m_ArticleUrl
            End Get
            Set(value As String)
                m_ArticleUrl = value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Client of the news feed service.
    ''' </summary>
    Public Class BelderioNewsFeedServiceClient
        Inherits ClientBase(Of IBelderioNewsFeedService)
        Implements IBelderioNewsFeedService

#Region "Constructors"

        ''' <summary>
        ''' Creates a client that talks to the service at the address over the binding.
        ''' </summary>
        Public Sub New(binding As System.ServiceModel.Channels.Binding, remoteAddress As EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Gets the news articles for an application, OEM and version.
        ''' </summary>
        Public Function GetNewsFeedWithExtra(application As String, oem As String, version As String, installationID As String) As OnlineNewsFeedArticle() Implements IBelderioNewsFeedService.GetNewsFeedWithExtra
            Return Channel.GetNewsFeedWithExtra(application, oem, version, installationID)
        End Function

#End Region

    End Class

End Namespace
