#Region "Imports"

Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text

#End Region

Namespace eUErCk98Qq233Z9p1w
''' <summary>
''' Loads encrypted pools from embedded resources on first use. GetString also reads encrypted
''' strings from the loaded module image in memory and caches the results. All state is Shared and
''' filled lazily, with no locking.
''' </summary>
Friend Class ProtectedStrings


#Region "Declarations"

    ' Assembly data string pool
    Private Shared assemblyData() As Byte = New Byte() {}

    ' Disk data string pool
    Private Shared diskPool() As Byte = New Byte() {}

    ' IntegerString data string pool
    Private Shared integerStringPool() As Byte = New Byte() {}

    ' String data string pool
    Private Shared stringPool() As Byte = New Byte() {}

    ' Cache variables for ReadMemory routine
    Private Shared processHandle As IntPtr = IntPtr.Zero
    Private Shared bytesRead As IntPtr = IntPtr.Zero

    'Cache variables for encrypted strings
    Private Shared cachedStrings() As String = New String() {}
    Private Shared cacheIndexes() As Int32 = New Int32() {}
    Private Shared nextCacheSlot As Integer = 1

    ' Assembly base address (64-bit)
    Private Shared baseAddress64 As Long = 0

    ' Assembly base address (32-bit)
    Private Shared baseAddress32 As Integer = 0

    ' Are we running in under Mono Runtime?
    Private Shared runningOnMono As Boolean = False

#End Region

#Region "Native methods"

    <DllImport("kernel32.dll", EntryPoint:="VirtualProtect")>
    Private Shared Function VirtualProtect(ByVal address As IntPtr, ByVal size As Integer, ByVal newProtect As Integer, ByRef oldProtect As Integer) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="WriteProcessMemory")>
    Private Shared Function WriteProcessMemory(ByVal process As IntPtr, ByVal address As IntPtr, <[In](), Out()> ByVal buffer() As Byte, ByVal size As UInteger, <Out()> ByRef written As IntPtr) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="ReadProcessMemory")>
    Private Shared Function ReadProcessMemory(ByVal process As IntPtr, ByVal address As IntPtr, <[In](), Out()> ByVal buffer() As Byte, ByVal size As UInteger, <Out()> ByRef read As IntPtr) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="OpenProcess")>
    Private Shared Function OpenProcess(ByVal access As UInteger, ByVal inheritHandle As Integer, ByVal processId As UInteger) As IntPtr
    End Function

    <DllImport("kernel32.dll", EntryPoint:="CloseHandle")>
    Private Shared Function CloseHandle(ByVal handle As IntPtr) As Integer
    End Function

#End Region

#Region "Various"

    ' Module initialization. Will be executed when module loaded
    Private Sub InitializeModule()
    End Sub

#End Region


#Region "Runtime strings support"

    ' Get assembly from string pool
    Friend Shared Function GetAssemblyFlag(ByVal e As Int32) As Boolean

        ' Check if disk string pool is loaded into memory
        If (diskPool.Length = 0) Then

            ' Load string pool index file from disk. No need to touch it
            Dim reader As New BinaryReader((GetType(ProtectedStrings).Assembly.GetManifestResourceStream("0519a8e0-b981-487b-a7a4-315eaa19121d")))
            ' If the resource is missing, GetManifestResourceStream returns Nothing and the
            ' BinaryReader constructor throws. The length is cast to Int32, so the resource must
            ' be under 2 GB.
            reader.BaseStream.Position = 0
            Dim encrypted() As Byte = reader.ReadBytes(CType(reader.BaseStream.Length, Int32))

            ' **************************************************************************************************************************************************************
            ' Reminder. Do NOT use raw strings inside the following function. Otherwise, the original source string will be present in cleartext inside SA protected assembly.
            ' **************************************************************************************************************************************************************

            ' Decrypt
            Dim key() As Byte = New Byte(31) {}

            Dim iv() As Byte = New Byte() {221, 240, 172, 93, 190, 44, 96, 136, 129, 214, 249, 155, 157, 222, 85, 213}

            ' A signed assembly gives an 8-byte token. Null or empty (unsigned) leaves the IV as
            ' declared. The IV must match the one used when this resource was encrypted.
            Dim token() As Byte = GetType(ProtectedStrings).Assembly.GetName.GetPublicKeyToken()
            If (Not token Is Nothing) AndAlso (token.Length > 0) Then
                ' Mix public key token into IV
                iv(1) = token(0)
                ' Only odd positions take token bytes; even positions keep the declared values.
                iv(3) = token(1)
                iv(5) = token(2)
                iv(7) = token(3)
                iv(9) = token(4)
                iv(11) = token(5)
                iv(13) = token(6)
                iv(15) = token(7)
            End If

            ' Initialize encryption objects
            Dim rijndael As New RijndaelManaged()
            ' With the default PKCS7 padding, FlushFinalBlock throws if the data is not a whole
            ' number of 16-byte blocks or the padding is invalid.
            rijndael.Mode = CipherMode.CBC
            Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor(key, iv)
            Dim output As New MemoryStream()
            Dim crypto As New CryptoStream(output, decryptor, CryptoStreamMode.Write)
            crypto.Write(encrypted, 0, encrypted.Length)
            crypto.FlushFinalBlock()

            ' Store decrypted disk pool in memory
            diskPool = output.ToArray()

            ' Cleanup
            output.Close()
            ' ToArray has already copied the result, so the order of these closes does not affect
            ' diskPool.
            crypto.Close()

            ' Cleanup        
            reader.Close()
        End If


        ' Check if assembly block is not loaded into memory
        If (assemblyData.Length = 0) Then
            ' The whole program file is read once and kept. If GetAssemblyPath finds no file it
            ' returns "", and FileStream then throws.
            assemblyData = ReadFileBytes(GetAssemblyPath(GetType(ProtectedStrings).Assembly).ToString())
        End If

        'Calculate offset in string data pool
        Dim offset As Integer = 0
        Try
            Dim offsetBytes(3) As Byte
            ' If e + 3 is past the end of diskPool, the exception is swallowed and offset stays 0.
            offsetBytes(0) = diskPool(e)
            offsetBytes(1) = diskPool((e + 1))
            offsetBytes(2) = diskPool((e + 2))
            offsetBytes(3) = diskPool((e + 3))
            offset = (CType(BitConverter.ToInt32(offsetBytes, 0), Int32))
        Catch
        End Try


        ' Retrieve requested byte from string data.
        Try
            ' Returns True only when the byte is exactly 128. An out-of-range offset falls through
            ' to False.
            If (assemblyData(offset) = 128) Then
                Return True
            End If
        Catch
        End Try

        ' Return null byte
        Return False
    End Function

    ' Get Int32 from string pool
    Friend Shared Function GetIntegerString(ByVal e As Int32) As String

        ' Check if disk string pool is loaded into memory
        If (integerStringPool.Length = 0) Then

            ' Load string pool index file from disk. No need to touch it
            Dim reader As New BinaryReader((GetType(ProtectedStrings).Assembly.GetManifestResourceStream("acdf2781-2061-4ba9-946f-77f8f5877b44")))
            ' Same resource and IV as GetString, but decrypted into its own pool, so this work is
            ' done once per pool.
            reader.BaseStream.Position = 0
            Dim encrypted() As Byte = reader.ReadBytes(CType(reader.BaseStream.Length, Int32))

            ' **************************************************************************************************************************************************************
            ' Reminder. Do NOT use raw strings inside the following function. Otherwise, the original source string will be present in cleartext inside SA protected assembly.
            ' **************************************************************************************************************************************************************

            ' Decrypt
            Dim key() As Byte = New Byte(31) {}

            Dim iv() As Byte = New Byte() {215, 192, 111, 163, 72, 2, 236, 38, 168, 18, 143, 63, 130, 50, 185, 237}

            Dim token() As Byte = GetType(ProtectedStrings).Assembly.GetName.GetPublicKeyToken()
            If (Not token Is Nothing) AndAlso (token.Length > 0) Then
                ' Mix public key token into IV
                iv(1) = token(0)
                iv(3) = token(1)
                iv(5) = token(2)
                iv(7) = token(3)
                iv(9) = token(4)
                iv(11) = token(5)
                iv(13) = token(6)
                iv(15) = token(7)
            End If

            ' Initialize encryption objects
            Dim rijndael As New RijndaelManaged()
            rijndael.Mode = CipherMode.CBC
            Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor(key, iv)
            Dim output As New MemoryStream()
            Dim crypto As New CryptoStream(output, decryptor, CryptoStreamMode.Write)
            crypto.Write(encrypted, 0, encrypted.Length)
            crypto.FlushFinalBlock()

            ' Store decrypted disk pool in memory
            integerStringPool = output.ToArray()

            ' Cleanup
            output.Close()
            crypto.Close()

            ' Cleanup        
            reader.Close()
        End If

        ' Exctract string length
        Dim length As Int32 = BitConverter.ToInt32(integerStringPool, e)

        ' Extract string value
        Try
            ' A length of 0 gives an empty array and returns "". A negative length throws here and
            ' the catch returns "". Example: length 6 gives 3 UTF-16 characters.
            Dim valueBytes(length - 1) As Byte
            Array.Copy(integerStringPool, e + 4, valueBytes, 0, length)
            Return Encoding.Unicode.GetString(valueBytes, 0, valueBytes.Length)
        Catch
        End Try

        ' Signal error
        Return ""
    End Function

    ' Get string from string pool
    Friend Shared Function GetString(ByVal e As Int32) As String

        ' First time initialization
        If (stringPool.Length = 0) Then

            ' Load string pool index file from disk. No need to touch it
            Dim reader As New BinaryReader((GetType(ProtectedStrings).Assembly.GetManifestResourceStream("acdf2781-2061-4ba9-946f-77f8f5877b44")))
            reader.BaseStream.Position = 0
            Dim encrypted() As Byte = reader.ReadBytes(CType(reader.BaseStream.Length, Int32))

            ' **************************************************************************************************************************************************************
            ' Reminder. Do NOT use raw strings inside the following function. Otherwise, the original source string will be present in cleartext inside SA protected assembly.
            ' **************************************************************************************************************************************************************

            ' Decrypt
            Dim key() As Byte = New Byte(31) {}

            Dim iv() As Byte = New Byte() {215, 192, 111, 163, 72, 2, 236, 38, 168, 18, 143, 63, 130, 50, 185, 237}

            Dim token() As Byte = GetType(ProtectedStrings).Assembly.GetName.GetPublicKeyToken()
            If (Not token Is Nothing) AndAlso (token.Length > 0) Then
                ' Mix public key token into IV
                iv(1) = token(0)
                iv(3) = token(1)
                iv(5) = token(2)
                iv(7) = token(3)
                iv(9) = token(4)
                iv(11) = token(5)
                iv(13) = token(6)
                iv(15) = token(7)
            End If

            ' Initialize encryption objects
            Dim rijndael As New RijndaelManaged()
            rijndael.Mode = CipherMode.CBC
            Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor(key, iv)
            Dim output As New MemoryStream()
            Dim crypto As New CryptoStream(output, decryptor, CryptoStreamMode.Write)
            crypto.Write(encrypted, 0, encrypted.Length)
            crypto.FlushFinalBlock()

            ' Store decrypted disk pool in memory
            stringPool = output.ToArray()

            ' Initialize encrypted strings cache
            If stringPool.Length > 0 Then
                ' ReDim(n) gives n + 1 elements. That is one slot per 4-byte table entry plus slot
                ' 0, which is never used. nextCacheSlot stays in range as long as each index is
                ' cached only once.
                ReDim cachedStrings(((stringPool.Length \ 4))) : ReDim cacheIndexes(((stringPool.Length \ 4)))
            End If

            ' Cleanup
            output.Close()
            crypto.Close()

            ' Cleanup        
            reader.Close()

            ' Avoid key strings to be present as cleartext
            Dim currentAssembly As System.Reflection.Assembly = GetType(ProtectedStrings).Assembly

            ' Retrieve the base address of the current assembly. Needed for retrieval of strings during runtime
            If IntPtr.Size = 4 Then
                ' On 32-bit both base fields are set. On 64-bit only baseAddress64 is set and
                ' used.
                Dim pBaseIP32 As IntPtr = Marshal.GetHINSTANCE(currentAssembly.GetModules()(0))
                baseAddress32 = pBaseIP32.ToInt32()
            End If

            ' Retrieve the base address of the current assembly. Needed for retrieval of strings during runtime
            Dim pBaseIP64 As IntPtr = Marshal.GetHINSTANCE(currentAssembly.GetModules()(0))
            baseAddress64 = pBaseIP64.ToInt64()
        End If


        ' Next sequence of code handles string decryption during runtime
        Dim cacheIndex As Int32 = e \ 4
        ' Slot numbers start at 1, so a zero entry means not cached yet. Strings whose e values
        ' fall in the same 4-byte group (e \ 4) share one slot. For example, e = 8 uses index 2.
        If cacheIndexes(cacheIndex) > 0 Then
            Return cachedStrings(cacheIndexes(cacheIndex))
        End If

        ' Get string length
        Dim stringOffset As Integer = BitConverter.ToInt32(stringPool, e)

        ' Do we read from our process or some other?
        If processHandle = IntPtr.Zero Then
            ' Access &H10 is PROCESS_VM_READ. The handle is opened on first use and kept for the
            ' life of the process.
            processHandle = OpenProcess(&H10, 1, CType(Process.GetCurrentProcess().Id, UInteger))
        End If

        ' Read string length from memory
        Dim lengthBytes(3) As Byte
        If IntPtr.Size = 4 Then
            ' IntPtr.Size picks the 32-bit or 64-bit base. Both must come from the same module
            ' handle read during first-time initialization.
            ReadProcessMemory(processHandle, New IntPtr(baseAddress32 + stringOffset), lengthBytes, 4, bytesRead)
        Else
            ReadProcessMemory(processHandle, New IntPtr(baseAddress64 + stringOffset), lengthBytes, 4, bytesRead)
        End If

        ' Read string itself
        Dim length As Integer = BitConverter.ToInt32(lengthBytes, 0)
        Dim encryptedString(length - 1) As Byte
        If IntPtr.Size = 4 Then
            ReadProcessMemory(processHandle, New IntPtr(baseAddress32 + stringOffset + 4), encryptedString, Convert.ToUInt32(length), bytesRead)
        Else
            ReadProcessMemory(processHandle, New IntPtr(baseAddress64 + stringOffset + 4L), encryptedString, Convert.ToUInt32(length), bytesRead)
        End If

        ' Decrypt string in cache and return
        Dim decrypted() As Byte = DecryptBytes(encryptedString)
        Dim result As String = System.Text.Encoding.Unicode.GetString(decrypted, 0, decrypted.Length)
        ' The slot is assigned only after decryption succeeds, so a failed read or decrypt leaves
        ' this index uncached and it is retried on the next call.
        cacheIndexes(cacheIndex) = nextCacheSlot
        cachedStrings(nextCacheSlot) = result
        nextCacheSlot += 1
        Return result
    End Function

#End Region

#Region "Decrypt regular strings"


    ' Get string from string pool
    Friend Shared Function DecodeString(ByVal e As String) As String
        Dim marker As String = "{11111-22222-50001-00000}"
        marker = marker.Trim

        Dim decoded() As Byte
        ' FromBase64String throws FormatException on invalid input. The bytes are read as
        ' UTF-16LE, so a valid string has an even byte count.
        decoded = System.Convert.FromBase64String(e)
        Dim result As String = System.Text.Encoding.Unicode.GetString(decoded, 0, decoded.Length)
        Return result
    End Function
    ' Get executing assembly path
    Friend Shared Function GetAssemblyPath(ByVal e As Assembly)

        ' Ordinary assembly
        Try
            ' Each fallback is wrapped in its own Try, so a failure in one still lets the next be
            ' tried.
            If System.IO.File.Exists(CType(e, System.Reflection.Assembly).Location) Then
                Return CType(e, System.Reflection.Assembly).Location
            End If
        Catch
        End Try

        ' Code base location
        Try
            If System.IO.File.Exists(CType(e, System.Reflection.Assembly).GetName.CodeBase.ToString().Replace("file:///", "")) Then
                Return CType(e, System.Reflection.Assembly).GetName.CodeBase.ToString().Replace("file:///", "")
            End If

        Catch
        End Try

        ' Location read through reflection
        Try
            If System.IO.File.Exists(e.GetType.GetProperty("Location").GetValue(e, New Object() {}).ToString()) Then
                Return e.GetType.GetProperty("Location").GetValue(e, New Object() {}).ToString()
            End If
        Catch
        End Try

        ' No candidate path exists on disk.
        Return ""
    End Function

#End Region

#Region "Disk access routines"

    Private Shared Function ReadFileBytes(ByVal e As String) As Byte()
        Dim buffer() As Byte
        Using stream As FileStream = New FileStream(e, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim position As Integer = 0
            Dim streamLength As Long = stream.Length
            ' The length is held as Integer, so files of 2 GB or more cannot be read correctly.
            Dim remaining As Integer = CType(streamLength, Integer)
            ReDim buffer(CType(remaining, Int32) - 1)

            ' Read may return fewer bytes than requested, so it is repeated until the buffer is
            ' full.
            While remaining > 0
                Dim count As Integer = stream.Read(buffer, position, remaining)
                position = position + count
                remaining = remaining - count
            End While
        End Using

        Return buffer


    End Function

#End Region


#Region "Hash functions"

    ' Decrypt hash
    Private Shared Function DecryptBytes(ByVal e() As Byte) As Byte()
        Dim output As New MemoryStream
        Dim rijndael As System.Security.Cryptography.Rijndael = System.Security.Cryptography.Rijndael.Create()

        ' Decryption key and initialization vector
        rijndael.Key = New Byte(31) {}
        ' A 32-byte key selects a 256-bit key. The 16-byte IV matches the block size and must
        ' equal the one used when the strings were encrypted.
        rijndael.IV = New Byte() {&H93, 137, &HDA, 80, 86, 51, &HD7, 144, &HF5, 38, &HCC, 110, &H60, 14, 87, &HE5}


        ' Aquire decryption key
        Dim crypto As New CryptoStream(output, rijndael.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
        crypto.Write(e, 0, e.Length)
        ' Close flushes the final padded block. ToArray still works on a closed MemoryStream.
        crypto.Close()

        Dim result() As Byte = output.ToArray()
        Return result
    End Function


#End Region

#Region "Encryption Tests"

    Private Function EncryptionTest1() As Byte()
    	Dim result() as Byte = Nothing
    	return result
    End Function

    Private Function EncryptionTest2() As Byte()
    	Dim result() as Byte = Nothing
    	return result
    End Function

    Private Function EncryptionTest3() As Byte()
    	Dim result() as Byte = Nothing
    	return result
    End Function

    Private Function EncryptionTest4() As Byte()
    	Dim result() as Byte = Nothing
    	return result
    End Function

    Private Function EncryptionTest5() As Byte()
    	Dim texto As String = "{11111-22222-30001-00001}"
    	If texto.Length > 0 Then
	    	Dim result() as Byte = new Byte(1) {}
	    	result(0) = &H1
			result(1) = &H2
	    	return result
    	Else
	    	Dim result() as Byte = new Byte(1) {}
	    	result(0) = &H1
    		result(1) = &H2
	    	return result
    	End If
    End Function

    Private Function EncryptionTest6() As Byte()
    	Dim texto As String = "{11111-22222-30001-00002}"
    	If texto.Length > 0 Then
    		Dim result() as Byte = new Byte(1) {}
    		result(0) = &H1
			result(1) = &H2
    		return result
    	Else
    		Dim result() as Byte = new Byte(1) {}
    		result(0) = &H1
    		result(1) = &H2
    		return result
    	End If
    End Function

    ' Encryption Tests
    Friend Function EncryptionTest() As Byte()
    	Dim result() as Byte = Nothing
    	return result
    End Function

    Friend Function DecryptionTest() As Byte()
    	Dim result() as Byte = Nothing
    	return result
    End Function

#End Region

    ''' <summary>
    ''' Encrypts the UTF-16 bytes of Data and returns Base64. The IV is the 16-byte MD5 hash of
    ''' Key's UTF-16 bytes; the cipher key is a fixed 32-byte array. Example: "ab" is 4 bytes,
    ''' padded to one 16-byte block, giving 24 Base64 characters.
    ''' </summary>
    Friend Shared Function EncryptString(ByVal Data As String, ByVal Key As String) As String
        Dim DataByte() As Byte = System.Text.Encoding.Unicode.GetBytes(Data)
        ' newIV holds the plaintext bytes, not an IV.
        Dim newIV() As Byte = DataByte
        Dim masterIV() As Byte = New Byte(31) {}
        Dim hash() As Byte
        Dim hasher As MD5 = New MD5CryptoServiceProvider()
        hash = hasher.ComputeHash(System.Text.Encoding.Unicode.GetBytes(Key))
        Dim ms As New IO.MemoryStream()
        Dim rm As System.Security.Cryptography.Rijndael = System.Security.Cryptography.Rijndael.Create()
        rm.Key = masterIV
        ' An MD5 hash is 16 bytes, matching the 16-byte block size the IV requires.
        rm.IV = hash
        Dim cs As New CryptoStream(ms, rm.CreateEncryptor(), CryptoStreamMode.Write)
        cs.Write(newIV, 0, newIV.Length)
        cs.Close()
        Return System.Convert.ToBase64String(ms.ToArray())


    End Function

    ''' <summary>
    ''' The constructor ignores its argument.
    ''' </summary>
    Friend Class MarkerAttribute
        Inherits System.Attribute

        Public Sub New(ByVal e As Object)
        End Sub

        Friend Class Marker(Of T)
            Public Sub New()
            End Sub
        End Class
    End Class
End Class
End Namespace
