Imports Belderio.LoopCAD
Imports System.Security.Cryptography

Namespace Global.IntelliLock.Licensing

    Friend Class DataSignHelper

        ''' <summary>
        ''' Shared across all callers; GetData clears it at the start of every call.
        ''' </summary>
        Friend Shared CurrentData As Byte() = New Byte() {}
        ''' <summary>
        ''' A verification method to check the signature
        ''' </summary>
        ''' <param name="aData">The signed data</param>
        ''' <returns>Boolean indicating whether this given data is signed by the private key used in Professional License Generator</returns>
        Public Shared Function Verify(aData As Byte()) As Boolean
            ' Locks on LicenseCore.Obj so only one Decrypt call runs at a time.
            SyncLock LicenseCore.Obj
                Dim l As LicenseCore = New LicenseCore
                Dim AllData As Object = l.Decrypt(Nothing, GetType(License_DeActivator), Nothing, True, False, False, False, "", "", aData, False, True, False)
                ' The data counts as verified only when Decrypt returns a non-Nothing result.
                Return AllData IsNot Nothing
            End SyncLock
        End Function

        Public Shared Function GetData(aData As Byte()) As Byte()
            ' Cleared first, so a call never returns bytes left from an earlier call unless they
            ' are written again during this one.
            CurrentData = New Byte() {}

            SyncLock LicenseCore.Obj
                Dim l As LicenseCore = New LicenseCore
                ' Same call as in Verify except for the last two flags. Its return value is
                ' ignored.
                l.Decrypt(Nothing, GetType(License_DeActivator), Nothing, True, False, False, False, "", "", aData, False, False, True)

            End SyncLock

            Return CurrentData
        End Function

        ''' <summary>
        ''' An example method to show sign block is read from the binary exe
        ''' </summary>
        ''' <returns>byte array consisting the sign block</returns>
        Public Shared Function ShowBlock() As Byte()
            Dim mmd5 As MD5 = New MD5CryptoServiceProvider()
            ' MD5 of the key text's UTF-16 little-endian bytes. The result is always 16 bytes.
            Return mmd5.ComputeHash(System.Text.Encoding.Unicode.GetBytes("<RSAKeyValue><Modulus>o7nX471z8z7DgAhbXmfRWOcdix/J7s4+sEsH6rz+E/+XP3YC7AnHgh19Xdg45w9sbROIgXB1DHu15IvmWsf1Cp967Shc0amk0iHpWra22QLBtIVhr8pCVlLQPV2HdBE5L+LC2s9T0aSQKWcM0Uuys9KzzOCC7KNBJ8d4grylhXKDHk0hTJX+tZ/sLXdWAeERGexfS7MXEt3CUZNtKNhIZoPkN2aA9PWisPtEz4HHECCqyI5QPZYM+zb3ypTaXqSQuckwKM9ZqrXFyb+PtqbVCcyCUjpnxom+/y6KGgxz1OuNmtsjvrZO9NsdzDr+rVc/Q+9KjZUVrbsAYYrCYymADQ==</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>"))
        End Function

        Public Sub New()
        End Sub
    End Class
End Namespace
