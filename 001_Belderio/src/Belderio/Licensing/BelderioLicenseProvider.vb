Imports System.ComponentModel
Imports System.IO
Imports IntelliLock.Licensing

Namespace Belderio.Licensing

''' <summary>
''' The LicenseProvider of the framework's licensed types: it grants a type a licence only while the
''' licensing SDK reports the program licensed, and refuses otherwise with a LicenseException.
''' </summary>
Public Class BelderioLicenseProvider
    Inherits LicenseProvider

    ''' <summary>
    ''' A licence file beside the program is first handed to the SDK through EvaluationMonitor.DataAcceptHash,
    ''' which checks its signature against the public key the licensing code holds. The licence is then
    ''' granted when EvaluationMonitor.CurrentLicense reports Licensed; any other status gets Nothing, or a
    ''' LicenseException naming the status when allowExceptions is set.
    ''' </summary>
    Public Overrides Function GetLicense(ByVal context As LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowExceptions As Boolean) As System.ComponentModel.License
        Dim status As LicenseStatus
        Dim current As IntelliLock.Licensing.License
        SyncLock Utils.SyncObject
            Dim licenseFile As String = LicenseEngine.GetLicenseFileName(GetType(EvaluationMonitor).Assembly)
            If EvaluationMonitor.GetHash().Length = 0 AndAlso File.Exists(licenseFile) Then
                EvaluationMonitor.DataAcceptHash(File.ReadAllBytes(licenseFile))
            End If
            current = EvaluationMonitor.CurrentLicense
        End SyncLock

        If current IsNot Nothing Then status = CType(current.LicenseStatus, LicenseStatus)
        If status = LicenseStatus.Licensed Then Return current

        If allowExceptions Then
            Throw New LicenseException(type, instance, String.Format("No valid licence for {0} ({1}).", type.Name, status))
        End If
        Return Nothing
    End Function

End Class

End Namespace
