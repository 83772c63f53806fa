' Checks that the licence provider refuses a part when App.license is missing, and when its
' content ends in bytes that are not a valid signature. LicensedPart carries the provider through
' LicenseProviderAttribute, so LicenseManager.Validate and IsValid are answered by
' BelderioLicenseProvider. The file is deleted before the checks and in Finally, so each run
' starts without one.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports Belderio.Licensing
Imports IntelliLock.Licensing

Public Class LicensingTests

    <LicenseProvider(GetType(BelderioLicenseProvider))>
    Private Class LicensedPart
    End Class

    ''' <summary>The licence file the SDK reads for the framework: App.license beside App.dll.</summary>
    Private Shared ReadOnly LicenseFile As String = Path.Combine(Path.GetDirectoryName(GetType(BelderioLicenseProvider).Assembly.Location), "App.license")

    <Fact>
    Public Sub MissingOrUnsignedLicenceIsRefused()
        File.Delete(LicenseFile)
        Dim missing = Assert.Throws(Of LicenseException)(Sub() LicenseManager.Validate(GetType(LicensedPart)))
        ' The exception message carries the name of the status.
        Assert.Contains(LicenseStatus.LicenseFileNotFound.ToString(), missing.Message)

        ' Licence content followed by 256 bytes where the 2048-bit signature belongs, none of them a signature.
        Dim unsigned As New List(Of Byte)(Encoding.UTF8.GetBytes("Edition=Professional"))
        unsigned.AddRange(Enumerable.Range(0, 256).Select(Function(i) CByte(i)))
        Try
            File.WriteAllBytes(LicenseFile, unsigned.ToArray())
            Dim refused = Assert.Throws(Of LicenseException)(Sub() LicenseManager.Validate(GetType(LicensedPart)))
            Assert.Contains(LicenseStatus.InvalidSignature.ToString(), refused.Message)
            ' IsValid reports the refusal as False instead of throwing.
            Assert.False(LicenseManager.IsValid(GetType(LicensedPart)))
            ' After the refusal, the evaluation monitor's hash is expected to be empty.
            Assert.Empty(EvaluationMonitor.GetHash())
        Finally
            File.Delete(LicenseFile)
        End Try
    End Sub

End Class
