' Calls the update-check WCF service and defines the result type handed back to callers.
' CheckForUpdate creates a new client for each call from Binding and GetEndpointAddress, installs
' the contract from ContractDescription, sends one request and closes the client. On any failure
' it aborts the client and rethrows.
Imports System.ServiceModel
Imports Belderio.CAD.Application

Namespace WebServiceCalls
Public Class CheckForUpdateConnection

    Implements ICheckForUpdateConnection

#Region "Constants"

    Private Const EndpointAddressString = "http://www.vendor-services.example/WebServices/Belderio/LoopCADCheckForUpdate.svc"

#End Region

#Region "Methods"

    Public Function CheckForUpdate(application As String, oem As String, currency As String, version As System.Version, installationID As String, activationID As String) As LoopCADCheckForUpdate.LoopCADCheckForUpdateResult Implements ICheckForUpdateConnection.CheckForUpdate

        Dim client As New LoopCADCheckForUpdate.LoopCADCheckForUpdateClient(Binding(), GetEndpointAddress())
        Dim result As LoopCADCheckForUpdate.LoopCADCheckForUpdateResult
        Try
            client.Endpoint.Contract = ContractDescription()
            result = client.AnyUpdatesForInstalledVersionTrackingData(application, oem, currency, version, App.AW.Info.InstallID, App.AW.Info.ActivationCode)
            client.Close()
        Catch
            ' Abort is used because closing a faulted channel can throw and hide the original
            ' error; Throw passes that error on unchanged.
            client.Abort()
            Throw
        End Try

        Return result

    End Function

    Public ReadOnly Property EndpointAddress As String Implements ICheckForUpdateConnection.EndpointAddress
        Get
            Return My.Settings.CheckForUpdateEndpointAddress
        End Get
    End Property

    Private Function Binding() As System.ServiceModel.BasicHttpBinding

        Dim httpBinding As New BasicHttpBinding()
        With httpBinding
            .Name = "BasicHttpBinding_ILoopCADCheckForUpdate"
            ' Replies larger than 2,000,000 bytes fail with a WCF quota error instead of being
            ' read.
            .MaxReceivedMessageSize = 2000000
        End With

        Return httpBinding

    End Function

    Private Function GetEndpointAddress() As System.ServiceModel.EndpointAddress

        Return New System.ServiceModel.EndpointAddress(My.Settings.CheckForUpdateEndpointAddress)

    End Function

    Private Function ContractDescription() As System.ServiceModel.Description.ContractDescription

        ' Builds the contract from the service interface together with the generated client type,
        ' replacing the contract the client was constructed with.
        Return System.ServiceModel.Description.ContractDescription.GetContract(GetType(LoopCADCheckForUpdate.ILoopCADCheckForUpdate), GetType(LoopCADCheckForUpdate.LoopCADCheckForUpdateClient))

    End Function

#End Region

End Class
''' <summary>
''' Plain data carrier filled field by field from the service result, so callers do not handle the
''' generated proxy type.
''' </summary>
Public Class CheckForUpdateResult

    Public Property UpdateVersion As System.Version
    Public Property UpdateDownloadUrl As String
    Public Property AnyUpdate As Boolean

End Class
End Namespace
