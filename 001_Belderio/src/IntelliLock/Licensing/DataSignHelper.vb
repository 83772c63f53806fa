' Signs and verifies byte data by passing it to a new Utils provider's GetLicense call. Calls are
' serialized on the shared Utils.SyncObject lock, and the two sign methods differ only in their
' last two Boolean arguments. A signature comes back through the shared SignResult field. A
' separate helper returns the MD5 digest of a fixed RSA key XML string.
Option Explicit On
Option Strict On

Imports System.Reflection

Namespace IntelliLock.Licensing
<Obfuscation(Exclude:=True, ApplyToMembers:=True, StripAfterObfuscation:=True)> _
Friend Class DataSignHelper

    Public Shared Function VerifyAppSign(ByVal data() As Byte) As Boolean
        SyncLock Utils.SyncObject
            Dim provider As New Utils()
            ' The data is taken as valid only when GetLicense returns a non-Nothing result.
            If provider.GetLicense(Nothing, GetType(License_DeActivator), Nothing, True, False, False, False, "", "", data, False, True, False) IsNot Nothing Then
                Return True
            End If
            Return False
        End SyncLock
    End Function


    Public Shared Function GetAppSign(ByVal data() As Byte) As Byte()
        ' Cleared before the call, so a call that leaves it untouched returns an empty array
        ' rather than an earlier signature.
        SignResult = New Byte() {}
        SyncLock Utils.SyncObject
            Dim provider As New Utils()
            provider.GetLicense(Nothing, GetType(License_DeActivator), Nothing, True, False, False, False, "", "", data, False, False, True)
        End SyncLock
        Return SignResult
    End Function


    Public Shared Function GetAppPublicKey() As Byte()
        Dim MD5 As Security.Cryptography.MD5 = New Security.Cryptography.MD5CryptoServiceProvider
        ' The XML text is encoded as UTF-16 before hashing, so the 16-byte digest depends on that
        ' exact text and encoding.
        Dim data() As Byte = MD5.ComputeHash(Text.Encoding.Unicode.GetBytes("<RSAKeyValue><Modulus>pOaOD4j6yALC7JTj4loNPwaet6pij8LztFDxXAug443OayOM6C8s79j1/rNetrczZPAkHrlyiz+v22uFNucNPsXjr910MsJ2nMkwKP8hKozAP8y8j2EDEvbyX4SP5ySrR7k9csrlzvNk0c7KYyMJ1zFkJ5/LXcGk+/LiLSlJquJA6iABSJJTqzyQ003Q+C+e0pppSJh/hyc8qD20ycT0LXI1FeWe2gcBbneZFnrjU0+YWWLocI9CUHNX9ZIKj/MM1LuCzjrYWwzaBTK7GFN93t8pllnUPznnpvz7+xHNcBNGaFKt5TEC3nVGOSJ5QaMu1DOqDsSLCK1WNxeWNmBf3Q==</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>"))
        Return data
    End Function


    Friend Shared SignResult As Byte() = New Byte() {}

End Class

End Namespace
