' Runs an update check through an injected connection and records its progress in
' App.AW.Settings.LastCheckForUpdateResult. The status is set to "Requesting" before the call,
' then to failure text or to success with the version sent.
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.LoopCADCheckForUpdate

Namespace WebServiceCalls
Public Class CheckForUdpatesService

#Region "Private Attributes"

    Private _connection As ICheckForUpdateConnection

#End Region

#Region "Namespace Constructors"

    Sub New(connection As ICheckForUpdateConnection)
        _connection = connection
    End Sub

#End Region

#Region "Namespace Methods"

    Public Function AnyUpdates(appID As String, oem As String, currency As String, version As System.Version, installationID As String, activationCode As String) As CheckForUpdateResult

        Dim result As LoopCADCheckForUpdateResult
        Dim updateResult As CheckForUpdateResult

        Try

            App.AW.Settings.LastCheckForUpdateResult = "Requesting"

            ' The code is mapped to the service's application name first; an unmapped code is sent
            ' as an empty name.
            Dim serviceAppID = GetServiceApplicationString(appID)

            result = _connection.CheckForUpdate(serviceAppID, oem, currency, version, installationID, activationCode)

            updateResult = New CheckForUpdateResult

            updateResult.AnyUpdate = result.AnyUpdate
            updateResult.UpdateDownloadUrl = result.UpdateDownloadUrl
            updateResult.UpdateVersion = result.UpdateVersion

        Catch ex As Exception

            ' Any failure here, whether in mapping, the call or the copy, is logged with the outer
            ' message and any inner message. It is then rethrown as a WebServiceException that
            ' carries only the outer message.
            App.AW.Settings.LastCheckForUpdateResult = "Failed; " & ex.Message
            If ex.InnerException IsNot Nothing Then
                App.AW.Settings.LastCheckForUpdateResult &= "; " & ex.InnerException.Message
            End If

            Throw New WebServiceException(ex.Message)

        End Try

        App.AW.Settings.LastCheckForUpdateResult = "Success; Version Sent: " & version.ToString
        Return updateResult

    End Function

#End Region

End Class
End Namespace
