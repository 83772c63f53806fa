Imports System.Configuration
Imports System.Net

Namespace Belderio.Quotation.Extensions.Pricing.Provider

    ''' <summary>
    ''' Asks the pricing service for a price list newer than the one loaded, in the background,
    ''' and raises PriceFileRetrieved with it (Nothing when there is none or the request failed).
    ''' The service's address is the "PricingServiceAddress" application setting; without one no
    ''' request is made.
    ''' </summary>
    Public Class PricingProvider

#Region "Fields"
        Private Shared s_Busy As Boolean
        Private Shared ReadOnly s_Lock As New Object
#End Region

#Region "Events"
        ''' <summary>
        ''' Raised when a request ends, with the newer price list or Nothing.
        ''' </summary>
        Public Event PriceFileRetrieved(ByVal priceList As PriceList)
#End Region

#Region "Properties"
        ''' <summary>
        ''' True while any provider's request is running.
        ''' </summary>
        Public ReadOnly Property AlreadyGettingNewerPricing As Boolean
            Get
                SyncLock s_Lock
                    Return s_Busy
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' The pricing service's address from the application settings, or Nothing.
        ''' </summary>
        Public Shared ReadOnly Property ServiceAddress As String
            Get
                Return ConfigurationManager.AppSettings("PricingServiceAddress")
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Starts a request for a price list the filter takes, for the installation. Does nothing
        ''' while another request runs or when no service address is set.
        ''' </summary>
        Public Sub GetNewerPricing(ByVal filter As PriceListFilter, ByVal installID As String, ByVal activationCode As String)
            Dim address = ServiceAddress
            If String.IsNullOrEmpty(address) Then Return
            SyncLock s_Lock
                If s_Busy Then Return
                s_Busy = True
            End SyncLock
            Dim query = String.Format("?oem={0}&country={1}&application={2}&software={3}&version={4}&install={5}&activation={6}",
                Uri.EscapeDataString(filter.OEM), Uri.EscapeDataString(filter.Currency), Uri.EscapeDataString(filter.Application),
                filter.SoftwareVersion, filter.PricingVersion, Uri.EscapeDataString(If(installID, String.Empty)), Uri.EscapeDataString(If(activationCode, String.Empty)))
            Dim client As New WebClient()
            AddHandler client.DownloadStringCompleted,
                Sub(sender, e)
                    Dim result As PriceList = Nothing
                    Try
                        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso Not String.IsNullOrWhiteSpace(e.Result) Then
                            Dim list As New PriceList(e.Result)
                            If filter.Matches(list.Header) = PriceListFilterMatch.Match AndAlso list.Header.VersionNumber > filter.PricingVersion Then result = list
                        End If
                    Catch ex As FormatException
                        result = Nothing
                    Finally
                        client.Dispose()
                        SyncLock s_Lock
                            s_Busy = False
                        End SyncLock
                    End Try
                    RaiseEvent PriceFileRetrieved(result)
                End Sub
            client.DownloadStringAsync(New Uri(address & query))
        End Sub
#End Region

    End Class

End Namespace
