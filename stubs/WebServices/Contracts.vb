' Stand-in server for the check-for-updates and news feed web services: the two service contracts
' and their data types, on the wire as the program's client proxies (002 ServiceReferences) send them.
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace WebServices

    ''' <summary>
    ''' The check-for-updates service contract.
    ''' </summary>
    <ServiceContract(Namespace:="http://tempuri.org/")>
    Public Interface ILoopCADCheckForUpdate

        ''' <summary>
        ''' Tells whether a version newer than the one sent is out.
        ''' </summary>
        <OperationContract()>
        Function AnyUpdatesForInstalledVersionTrackingData(application As String, oem As String, currency As String, version As System.Version, installationID As String, activationCode As String) As LoopCADCheckForUpdateResult

    End Interface

    ''' <summary>
    ''' The news feed service contract.
    ''' </summary>
    <ServiceContract(Namespace:="http://tempuri.org/")>
    Public Interface IBelderioNewsFeedService

        ''' <summary>
        ''' Gives the news articles.
        ''' </summary>
        <OperationContract()>
        Function GetNewsFeedWithExtra(application As String, oem As String, version As String, installationID As String) As OnlineNewsFeedArticle()

    End Interface

    ''' <summary>
    ''' Answer of the check-for-updates service.
    ''' </summary>
    <DataContract(Name:="LoopCADCheckForUpdateResult", Namespace:="http://schemas.datacontract.org/2004/07/CheckForUpdate")>
    Public Class LoopCADCheckForUpdateResult

        ''' <summary>
        ''' True when the newest version is newer than the one sent.
        ''' </summary>
        <DataMember()> Public Property AnyUpdate As Boolean

        ''' <summary>
        ''' Where the newest version is downloaded from.
        ''' </summary>
        <DataMember()> Public Property UpdateDownloadUrl As String

        ''' <summary>
        ''' The newest version.
        ''' </summary>
        <DataMember()> Public Property UpdateVersion As System.Version

    End Class

    ''' <summary>
    ''' One news article.
    ''' </summary>
    <DataContract(Name:="OnlineNewsFeedArticle", Namespace:="http://schemas.datacontract.org/2004/07/NewsFeed")>
    Public Class OnlineNewsFeedArticle

        ''' <summary>
        ''' The article's title.
        ''' </summary>
        <DataMember()> Public Property Title As String

        ''' <summary>
        ''' The article's text.
        ''' </summary>
        <DataMember()> Public Property Body As String

        ''' <summary>
        ''' When the article was published.
        ''' </summary>
        <DataMember()> Public Property DateCreated As Date

        ''' <summary>
        ''' Where the whole article is read.
        ''' </summary>
        <DataMember()> Public Property ArticleUrl As String

    End Class

End Namespace
