' Deactivates and reactivates the license through Utils.GetLicense calls serialized on
' Utils.SyncObject. The outcome is then recorded on EvaluationMonitor.CurrentLicense across its
' three status fields. Deactivation results come back through the shared DeactivationResult
' string, which is reset at the start of each call. The license-server variants only show a
' demo-mode message and return False.
Option Explicit On
Option Strict On

Imports System.Reflection

Namespace IntelliLock.Licensing
<Obfuscation(Exclude:=True, ApplyToMembers:=True, StripAfterObfuscation:=True)> _
Friend Class License_DeActivator

    Public Shared Function DeactivateLicenseViaLicenseServer() As Boolean

        ' This method always returns False, so callers must not treat a False as a reply from the
        ' server.
        Utils.ShowMessage("Method ""DeactivateLicenseViaLicenseServer()"" blocked. DEMO MODE!")
        Return False

    End Function

    Public Shared Function ReactivateLicenseViaLicenseServer() As Boolean

        Utils.ShowMessage("Method ""ReactivateLicenseViaLicenseServer()"" blocked. DEMO MODE!")
        Return False

    End Function


    Friend Shared DeactivationResult As String = ""

    Public Shared Function DeactivateLicense() As String

        SyncLock Utils.SyncObject
            ' Reset first, so a call that sets nothing returns an empty string rather than the
            ' previous result.
            DeactivationResult = ""
            Dim provider As New Utils()
            provider.GetLicense(Nothing, GetType(License_DeActivator), Nothing, True, False, True, False, "", "", Nothing, False, False, False)
            ' All three statuses are set to Deactivated whatever GetLicense did. Each
            ' CurrentLicense read may itself call GetLicense unless
            ' EvaluationMonitor.IllValidation is True.
            EvaluationMonitor.CurrentLicense.LicenseStatus = LicenseStatus.Deactivated
            EvaluationMonitor.CurrentLicense.LicenseStatus_ExternalAssembly = LicenseStatus.Deactivated
            EvaluationMonitor.CurrentLicense.LicenseStatus_HDD = LicenseStatus.Deactivated
            Return DeactivationResult
        End SyncLock

    End Function

    Public Shared Function DeactivateLicense(ByVal avoidLocalDeactivation As Boolean, _
                                             ByVal avoidExternalProvider As Boolean, _
                                             ByVal avoidLocalProvider As Boolean, _
                                             ByVal avoidCloudProvider As Boolean, _
                                             ByVal avoidsigning As Boolean, _
                                             ByVal onlyReturnRequestdata As Boolean) As String

        SyncLock Utils.SyncObject
            DeactivationResult = ""
            Dim provider As New Utils()
            ' Utils.GetDeactivationOptions folds the six flags into an options string. It goes in
            ' the slot where ReactivateLicense passes its message.
            provider.GetLicense(Nothing, GetType(License_DeActivator), Nothing, True, False, True, False, Utils.GetDeactivationOptions(avoidLocalDeactivation, avoidExternalProvider, avoidLocalProvider, avoidCloudProvider, avoidsigning, onlyReturnRequestdata), "", Nothing, False, False, False)
            EvaluationMonitor.CurrentLicense.LicenseStatus = LicenseStatus.Deactivated
            EvaluationMonitor.CurrentLicense.LicenseStatus_ExternalAssembly = LicenseStatus.Deactivated
            EvaluationMonitor.CurrentLicense.LicenseStatus_HDD = LicenseStatus.Deactivated
            Return DeactivationResult
        End SyncLock

    End Function

    Public Shared Function ReactivateLicense(ByVal message As String) As Boolean

        SyncLock Utils.SyncObject

            Dim provider As New Utils()
            ' The message goes in the same options slot, with the seventh flag True. The statuses
            ' change to Reactivated only on a non-Nothing result. Otherwise they stay as they were
            ' and the method returns False.
            If provider.GetLicense(Nothing, GetType(License_DeActivator), Nothing, True, False, False, True, message, "", Nothing, False, False, False) IsNot Nothing Then
                EvaluationMonitor.CurrentLicense.LicenseStatus = LicenseStatus.Reactivated
                EvaluationMonitor.CurrentLicense.LicenseStatus_ExternalAssembly = LicenseStatus.Reactivated
                EvaluationMonitor.CurrentLicense.LicenseStatus_HDD = LicenseStatus.Reactivated
                Return True
            End If

            Return False

        End SyncLock

    End Function


End Class

End Namespace
