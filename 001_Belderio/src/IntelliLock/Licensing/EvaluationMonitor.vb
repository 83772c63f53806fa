' Holds the process-wide current License and lets callers feed license data in, either as a saved
' hash or through LoadLicense. Each path ends in a Utils.GetLicense call. Every read of
' CurrentLicense runs GetLicense unless IllValidation is True, then returns the shared instance
' that the setter replaces. LoadLicense serializes on Utils.SyncObject, while the CurrentLicense
' getter takes no lock.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Reflection
Imports IntelliLock.Licensing

Namespace IntelliLock.Licensing
<Obfuscation(Exclude:=True, ApplyToMembers:=True, StripAfterObfuscation:=True)> _
Friend Class EvaluationMonitor

    Public Shared Property CurrentLicense() As License
        Get
            ' Setting IllValidation to True makes the getter return the stored instance without
            ' running GetLicense again.
            If IllValidation = False Then
                Dim provider As New Utils()
                provider.GetLicense(LicenseManager.CurrentContext, GetType(EvaluationMonitor), Nothing, True, False, False, False, "", "", Nothing, False, False, False)
            End If
            Return EvaluationMonitor.m_instance
        End Get
        Set(ByVal value As License)
            EvaluationMonitor.m_instance = value
        End Set
    End Property
    Private Shared m_instance As New License()

    Public Shared Sub DataAcceptHash(ByVal hash As String)
        ' Hex text is converted to bytes first, so both overloads follow the same path.
        DataAcceptHash(Utils.ConvertHexStringToByteArray(hash))
    End Sub

    Public Shared Sub DataAcceptHash(ByVal HashData As Byte())
        Dim lc As System.ComponentModel.LicenseContext
        Try
            lc = LicenseManager.CurrentContext
            If Not lc Is Nothing Then
                ' The hash is saved as Base64 under the ILLicenseModule type. Any failure here,
                ' including a missing context, is swallowed so the verification below still runs.
                lc.SetSavedLicenseKey(GetType(ILLicenseModule), Convert.ToBase64String(HashData))
            End If
        Catch
        End Try

        Dim PubKey As String = Utils.GetRSAPublicKey("<RSAKeyValue><Modulus>pOaOD4j6yALC7JTj4loNPwaet6pij8LztFDxXAug443OayOM6C8s79j1/rNetrczZPAkHrlyiz+v22uFNucNPsXjr910MsJ2nMkwKP8hKozAP8y8j2EDEvbyX4SP5ySrR7k9csrlzvNk0c7KYyMJ1zFkJ5/LXcGk+/LiLSlJquJA6iABSJJTqzyQ003Q+C+e0pppSJh/hyc8qD20ycT0LXI1FeWe2gcBbneZFnrjU0+YWWLocI9CUHNX9ZIKj/MM1LuCzjrYWwzaBTK7GFN93t8pllnUPznnpvz7+xHNcBNGaFKt5TEC3nVGOSJ5QaMu1DOqDsSLCK1WNxeWNmBf3Q==</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>")
        Try
            Dim Ret1 As String = Utils.DecryptString(PubKey)
            Utils.VerifySigningHash(Ret1, HashData)
        Catch ex As Exception
            ' The 2048 decryption is tried only when the first decrypt or verify throws. A failure
            ' in this fallback is ignored, so the method never reports whether verification
            ' succeeded.
            Try
                Dim Ret2 As String = Utils.DecryptString_2048(PubKey)
                Utils.VerifySigningHash(Ret2, HashData)
            Catch
            End Try
        End Try

    End Sub

    Public Shared Function GetHash() As Byte()
        Return Utils.HashedPassword
    End Function


    ''' <summary>
    ''' Passes the location in the file slot with the fifth flag True. The byte overload below
    ''' passes the data in the data slot instead of a location.
    ''' </summary>
    Public Shared Sub LoadLicense(ByVal LocationString As String)

        SyncLock Utils.SyncObject
            Dim provider As New Utils()
            provider.GetLicense(LicenseManager.CurrentContext, GetType(License_DeActivator), Nothing, True, True, False, False, "", LocationString, Nothing, False, False, False)
        End SyncLock

    End Sub

    Public Shared Sub LoadLicense(ByVal HashData As Byte())

        SyncLock Utils.SyncObject
            Dim provider As New Utils()
            provider.GetLicense(LicenseManager.CurrentContext, GetType(License_DeActivator), Nothing, True, True, False, False, "", "", HashData, False, False, False)
        End SyncLock

    End Sub

    Friend Shared IllValidation As Boolean = False

End Class

End Namespace
