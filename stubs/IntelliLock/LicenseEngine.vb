' Stand-in for the licence check inside the IntelliLock licensing SDK, which no registry serves.
' It checks a licence locally: it reads the licence data or file and verifies its RSA signature against
' the public key the protected code hands over. It makes no key and holds none of its own, and it answers
' every licence server request (activation, deactivation, reactivation, validation) with a refusal.

Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography

Namespace IntelliLock.Licensing

''' <summary>
''' The licence state of one protected assembly and the checks its SDK calls run.
''' </summary>
Friend Class LicenseEngine

#Region "Variables"
    Private m_PublicKey As String
    Private m_LicenseData As Byte()
    Private m_LicenseFile As String
    Private ReadOnly m_SignResultField As String
#End Region

    ''' <summary>
    ''' signResultField names the Shared field of the protected code's DataSignHelper that receives the
    ''' content of signed data.
    ''' </summary>
    Friend Sub New(ByVal signResultField As String)
        m_SignResultField = signResultField
    End Sub

#Region "Properties"
    ''' <summary>
    ''' The RSA public key (XML) the protected code handed over; while it is Nothing no signature verifies.
    ''' </summary>
    Friend Property PublicKey As String
        Get
            Return m_PublicKey
        End Get
        Set(value As String)
            m_PublicKey = value
        End Set
    End Property
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Runs one SDK call for the protected assembly. Deactivation and reactivation go to a licence server,
    ''' which refuses: nothing changes and Nothing is returned. verifySign returns a licence only when data
    ''' carries a valid signature; getSign hands the signed content to the code's DataSignHelper. Every other
    ''' call (re)loads the licence from location or data when loadLicense is set, checks it, hands the result
    ''' to the code's EvaluationMonitor.CurrentLicense and returns it only when it is licensed.
    ''' </summary>
    Friend Function Run(ByVal protectedAssembly As Assembly, ByVal loadLicense As Boolean, ByVal deactivate As Boolean, ByVal reactivate As Boolean, ByVal location As String, ByVal data As Byte(), ByVal verifySign As Boolean, ByVal getSign As Boolean) As License
        If deactivate OrElse reactivate Then Return Nothing

        If verifySign OrElse getSign Then
            Dim content As Byte() = GetSignedContent(data)
            If content Is Nothing Then Return Nothing
            If getSign Then SetCodeMember(protectedAssembly, "DataSignHelper", m_SignResultField, content)
            Return New License() With {.LicenseStatus = LicenseStatus.Licensed, .LicenseData = data}
        End If

        If loadLicense Then
            If data IsNot Nothing Then
                m_LicenseData = data
            ElseIf Not String.IsNullOrEmpty(location) Then
                m_LicenseData = Nothing
                m_LicenseFile = location
            End If
        End If

        Dim result As License = Check(protectedAssembly)
        SetCodeMember(protectedAssembly, "EvaluationMonitor", "CurrentLicense", result)
        If result.LicenseStatus = LicenseStatus.Licensed Then Return result
        Return Nothing
    End Function

    ''' <summary>
    ''' Takes licence data whose signature verifies against key as the loaded licence; throws a
    ''' CryptographicException and keeps the earlier licence when it does not.
    ''' </summary>
    Friend Sub Accept(ByVal key As String, ByVal data As Byte())
        m_PublicKey = key
        If GetSignedContent(data) Is Nothing Then
            Throw New CryptographicException("The licence data is not signed with the private key that belongs to the public key.")
        End If
        m_LicenseData = data
    End Sub

    ''' <summary>
    ''' Signed data is content followed by an RSA signature as long as the key's modulus (PKCS#1, SHA-256).
    ''' Returns the content when the signature verifies against the public key, else Nothing.
    ''' </summary>
    Friend Function GetSignedContent(ByVal data As Byte()) As Byte()
        If data Is Nothing OrElse String.IsNullOrEmpty(m_PublicKey) Then Return Nothing
        Using rsa As New RSACryptoServiceProvider()
            rsa.FromXmlString(m_PublicKey)
            Dim signatureLength As Integer = rsa.KeySize \ 8
            If data.Length <= signatureLength Then Return Nothing
            Dim content(data.Length - signatureLength - 1) As Byte
            Dim signature(signatureLength - 1) As Byte
            Array.Copy(data, 0, content, 0, content.Length)
            Array.Copy(data, content.Length, signature, 0, signatureLength)
            If rsa.VerifyData(content, signature, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1) Then Return content
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' The licence file the SDK reads for a protected assembly when no other was loaded: its name with the
    ''' extension .license, in its folder.
    ''' </summary>
    Friend Shared Function GetLicenseFileName(ByVal protectedAssembly As Assembly) As String
        Return Path.Combine(Path.GetDirectoryName(protectedAssembly.Location), protectedAssembly.GetName().Name & ".license")
    End Function
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Checks the loaded licence data, else the licence file: none gives LicenseFileNotFound, a signature
    ''' that does not verify InvalidSignature, a verified one Licensed.
    ''' </summary>
    Private Function Check(ByVal protectedAssembly As Assembly) As License
        Dim result As New License()
        Dim data As Byte() = m_LicenseData
        Dim fromFile As Boolean = data Is Nothing
        If fromFile Then
            Dim file As String = If(m_LicenseFile, GetLicenseFileName(protectedAssembly))
            If IO.File.Exists(file) Then data = IO.File.ReadAllBytes(file)
        End If

        If data Is Nothing Then
            result.LicenseStatus = LicenseStatus.LicenseFileNotFound
        ElseIf GetSignedContent(data) IsNot Nothing Then
            result.LicenseStatus = LicenseStatus.Licensed
        Else
            result.LicenseStatus = LicenseStatus.InvalidSignature
        End If
        If fromFile Then result.LicenseStatus_HDD = result.LicenseStatus
        result.LicenseData = data
        Return result
    End Function

    ''' <summary>
    ''' The SDK lives inside the protected assembly, so it writes its results into the code's own Shared
    ''' members (IntelliLock.Licensing.typeName.memberName); the stand-in, in an assembly of its own, reaches
    ''' them by reflection. A code without that type or member gets nothing.
    ''' </summary>
    Private Shared Sub SetCodeMember(ByVal protectedAssembly As Assembly, ByVal typeName As String, ByVal memberName As String, ByVal value As Object)
        Dim codeType As Type = protectedAssembly.GetType("IntelliLock.Licensing." & typeName)
        If codeType Is Nothing Then Return
        Dim flags As BindingFlags = BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim prop As PropertyInfo = codeType.GetProperty(memberName, flags)
        If prop IsNot Nothing Then
            prop.SetValue(Nothing, value, Nothing)
            Return
        End If
        Dim field As FieldInfo = codeType.GetField(memberName, flags)
        If field IsNot Nothing Then field.SetValue(Nothing, value)
    End Sub
#End Region

End Class

End Namespace
