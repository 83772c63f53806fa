' Stand-in server for the check-for-updates and news feed web services: the two services, which
' answer from the data file (WebServicesData.xml: the newest version, its download link, the news).
Imports System.ServiceModel

Namespace WebServices

    ''' <summary>
    ''' Compares the version sent with the newest one in the data file.
    ''' </summary>
    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.PerCall)>
    Public Class CheckForUpdateService
        Implements ILoopCADCheckForUpdate

        ''' <summary>
        ''' Tells whether the data file's newest version is newer than the one sent, with its link.
        ''' </summary>
        Public Function AnyUpdatesForInstalledVersionTrackingData(application As String, oem As String, currency As String, version As System.Version, installationID As String, activationCode As String) As LoopCADCheckForUpdateResult Implements ILoopCADCheckForUpdate.AnyUpdatesForInstalledVersionTrackingData
            Dim update = WebServicesData.Load().Element("Update")
            Dim newest As New System.Version(update.Attribute("Version").Value)
            Console.WriteLine("check for update: {0} {1} {2}", application, oem, version)
            Return New LoopCADCheckForUpdateResult With {
                .AnyUpdate = version Is Nothing OrElse newest > version,
                .UpdateVersion = newest,
                .UpdateDownloadUrl = update.Attribute("DownloadUrl").Value}
        End Function

    End Class

    ''' <summary>
    ''' Gives the news articles of the data file.
    ''' </summary>
    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.PerCall)>
    Public Class NewsFeedService
        Implements IBelderioNewsFeedService

        ''' <summary>
        ''' The data file's articles, newest first.
        ''' </summary>
        Public Function GetNewsFeedWithExtra(application As String, oem As String, version As String, installationID As String) As OnlineNewsFeedArticle() Implements IBelderioNewsFeedService.GetNewsFeedWithExtra
            Console.WriteLine("news feed: {0} {1} {2}", application, oem, version)
            Return (From a In WebServicesData.Load().Elements("Article")
                    Let created = Date.Parse(a.Attribute("Date").Value, Globalization.CultureInfo.InvariantCulture)
                    Order By created Descending
                    Select New OnlineNewsFeedArticle With {
                        .Title = a.Attribute("Title").Value,
                        .Body = a.Value.Trim(),
                        .DateCreated = created,
                        .ArticleUrl = a.Attribute("Url").Value}).ToArray()
        End Function

    End Class

    ''' <summary>
    ''' The data file both services answer from, read again at each request.
    ''' </summary>
    Public Module WebServicesData

        ''' <summary>
        ''' Path of the data file.
        ''' </summary>
        Public Property Path As String

        ''' <summary>
        ''' Reads the data file's root element.
        ''' </summary>
        Public Function Load() As XElement
            Return XDocument.Load(Path).Root
        End Function

    End Module

End Namespace
