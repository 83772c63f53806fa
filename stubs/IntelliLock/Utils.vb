' Stand-in for the Utils class of the IntelliLock licensing SDK, which no registry serves: the entry the
' framework part's (001) licensing code calls. It checks licences locally against the public key that
' code hands over, holds no key of its own, and refuses every licence server request.

Imports System.ComponentModel
Imports System.Security.Cryptography

Namespace IntelliLock.Licensing

''' <summary>
''' The licensing SDK as the framework part's EvaluationMonitor, License_DeActivator and DataSignHelper
''' call it.
''' </summary>
Friend Class Utils

#Region "Variables"
    ''' <summary>
    ''' The lock every GetLicense caller takes, so deactivation, reactivation, loading and signing never
    ''' overlap.
    ''' </summary>
    Friend Shared ReadOnly SyncObject As New Object()

    ''' <summary>
    ''' The licence data whose signature VerifySigningHash last accepted; empty until then.
    ''' </summary>
    Friend Shared HashedPassword As Byte() = New Byte() {}

    Private Shared ReadOnly m_Engine As New LicenseEngine("SignResult")
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Runs a licence call for the assembly that holds type. Flags in order: allowExceptions, load the
    ''' licence from location or data, deactivate, reactivate (message holds the reactivation code or the
    ''' deactivation options), then an unused flag, verify data's signature, hand data's signed content to
    ''' DataSignHelper.SignResult. Server requests are refused; see LicenseEngine.Run.
    ''' </summary>
    Public Function GetLicense(ByVal context As LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowExceptions As Boolean, ByVal loadLicense As Boolean, ByVal deactivate As Boolean, ByVal reactivate As Boolean, ByVal message As String, ByVal location As String, ByVal data As Byte(), ByVal unused As Boolean, ByVal verifySign As Boolean, ByVal getSign As Boolean) As License
        Return m_Engine.Run(type.Assembly, loadLicense, deactivate, reactivate, location, data, verifySign, getSign)
    End Function

    ''' <summary>
    ''' Reads a key given as RSAKeyValue XML and returns its public part as XML; throws a
    ''' CryptographicException when the text is no RSA key.
    ''' </summary>
    Public Shared Function GetRSAPublicKey(ByVal keyXml As String) As String
        Using rsa As New RSACryptoServiceProvider()
            rsa.FromXmlString(keyXml)
            Return rsa.ToXmlString(False)
        End Using
    End Function

    ''' <summary>
    ''' The SDK keeps 1024-bit and 2048-bit keys apart, and the code tries this one first. The stand-in keeps
    ''' keys as plain XML, so it returns the key as it is when it is a 1024-bit RSA key and throws a
    ''' CryptographicException otherwise.
    ''' </summary>
    Public Shared Function DecryptString(ByVal key As String) As String
        Return KeyOfSize(key, 1024)
    End Function

    ''' <summary>
    ''' As DecryptString, for a 2048-bit RSA key.
    ''' </summary>
    Public Shared Function DecryptString_2048(ByVal key As String) As String
        Return KeyOfSize(key, 2048)
    End Function

    ''' <summary>
    ''' Checks the signature of licence data against the public key and, when it verifies, keeps the data as
    ''' the loaded licence and in HashedPassword. Throws a CryptographicException when it does not.
    ''' </summary>
    Public Shared Sub VerifySigningHash(ByVal key As String, ByVal data As Byte())
        m_Engine.Accept(key, data)
        HashedPassword = data
    End Sub

    ''' <summary>
    ''' Hex digits, two a byte, to bytes; dashes and white space between them are skipped.
    ''' </summary>
    Public Shared Function ConvertHexStringToByteArray(ByVal hex As String) As Byte()
        Dim digits As String = New String(hex.Where(Function(c) c <> "-"c AndAlso Not Char.IsWhiteSpace(c)).ToArray())
        If digits.Length Mod 2 <> 0 Then Throw New FormatException("A hex string needs two digits for each byte.")
        Dim result(digits.Length \ 2 - 1) As Byte
        For i As Integer = 0 To result.Length - 1
            result(i) = Convert.ToByte(digits.Substring(i * 2, 2), 16)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The deactivation options as the deactivation request carries them: one character a flag, "1" when set
    ''' and "0" when not, in parameter order.
    ''' </summary>
    Public Shared Function GetDeactivationOptions(ByVal avoidLocalDeactivation As Boolean, ByVal avoidExternalProvider As Boolean, ByVal avoidLocalProvider As Boolean, ByVal avoidCloudProvider As Boolean, ByVal avoidSigning As Boolean, ByVal onlyReturnRequestData As Boolean) As String
        Return String.Concat(New Boolean() {avoidLocalDeactivation, avoidExternalProvider, avoidLocalProvider, avoidCloudProvider, avoidSigning, onlyReturnRequestData}.Select(Function(flag) If(flag, "1", "0")))
    End Function

    ''' <summary>
    ''' Shows an SDK message to the user.
    ''' </summary>
    Public Shared Sub ShowMessage(ByVal text As String)
        MessageBox.Show(text, "Licensing", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region

#Region "Private Functions"
    Private Shared Function KeyOfSize(ByVal key As String, ByVal bits As Integer) As String
        Using rsa As New RSACryptoServiceProvider()
            rsa.FromXmlString(key)
            If rsa.KeySize <> bits Then Throw New CryptographicException(String.Format("The key has {0} bits, not {1}.", rsa.KeySize, bits))
        End Using
        Return key
    End Function
#End Region

End Class

End Namespace
