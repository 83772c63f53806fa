' Fetches news-feed articles from a WCF web service over a basic HTTP binding. GetNewsFeed builds
' a fresh client for each call from Binding and GetEndpointAddress, swaps in the contract from
' ContractDescription, and makes one request. It then closes the client, or aborts it and rethrows
' if anything fails. The address comes from application settings, which both the client and the
' EndpointAddress property read.
Imports System.ServiceModel
Imports Belderio.CAD.Application

Namespace WebServiceCalls
Public Class BelderioOnlineNewsFeedConnection
    Implements INewsFeedConnection

#Region "Constants"

    Private Const EndpointAddressString = "http://www.vendor-services.example/WebServices/Belderio/BelderioNewsFeed.svc"

#End Region

#Region "Methods"

    Public Function GetNewsFeed(application As String, oem As String, version As String) As BelderioNewsFeedService.OnlineNewsFeedArticle() Implements INewsFeedConnection.GetNewsFeed

        Dim client As New BelderioNewsFeedService.BelderioNewsFeedServiceClient(Binding(), GetEndpointAddress())
        Dim result As BelderioNewsFeedService.OnlineNewsFeedArticle()
        Try
            client.Endpoint.Contract = ContractDescription()
            ' The install ID is read from App.AW.Info at call time rather than passed in by the
            ' caller.
            result = client.GetNewsFeedWithExtra(application, oem, version, App.AW.Info.InstallID)
            client.Close()
        Catch
            ' Abort drops the channel without a graceful close, which could itself throw on a
            ' faulted channel; Throw rethrows the original exception with its stack.
            client.Abort()
            Throw
        End Try

        Return result

    End Function

    Public ReadOnly Property EndpointAddress As String Implements INewsFeedConnection.EndpointAddress
        Get
            Return My.Settings.NewsFeedEndpointAddress
        End Get
    End Property

    Private Function Binding() As System.ServiceModel.BasicHttpBinding
        Dim httpBinding As New BasicHttpBinding()
        With httpBinding
            .Name = "BasicHttpBinding_IBelderioNewsFeedService"
            ' Replies larger than 2,000,000 bytes fail with a WCF quota error instead of being
            ' read.
            .MaxReceivedMessageSize = 2000000
        End With

        Return httpBinding
    End Function

    Private Function GetEndpointAddress() As System.ServiceModel.EndpointAddress

        Return New System.ServiceModel.EndpointAddress(My.Settings.NewsFeedEndpointAddress)

    End Function

    Private Function ContractDescription() As System.ServiceModel.Description.ContractDescription

        Return System.ServiceModel.Description.ContractDescription.GetContract(GetType(BelderioNewsFeedService.IBelderioNewsFeedService), GetType(BelderioNewsFeedService.BelderioNewsFeedServiceClient))

    End Function

#End Region

End Class
End Namespace
