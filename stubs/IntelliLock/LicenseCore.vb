' Stand-in for the LicenseCore class of the IntelliLock licensing SDK, which no registry serves: the entry
' the program part's (002) licensing code calls. The program's code hands it no public key, so no
' signature verifies here; it holds no key of its own and refuses every licence server request.

Imports System.ComponentModel
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Text

Namespace IntelliLock.Licensing

''' <summary>
''' The licensing SDK as the program part's DataSignHelper and HardwareID call it.
''' </summary>
Friend Class LicenseCore

#Region "Variables"
    ''' <summary>
    ''' The lock every Decrypt caller takes, so only one runs at a time.
    ''' </summary>
    Friend Shared ReadOnly Obj As New Object()

    Private Shared ReadOnly m_Engine As New LicenseEngine("CurrentData")
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' The program part's name for Utils.GetLicense, with the same arguments; getSign hands the signed
    ''' content to the calling code's DataSignHelper.CurrentData.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Function Decrypt(ByVal context As LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowExceptions As Boolean, ByVal loadLicense As Boolean, ByVal deactivate As Boolean, ByVal reactivate As Boolean, ByVal message As String, ByVal location As String, ByVal data As Byte(), ByVal unused As Boolean, ByVal verifySign As Boolean, ByVal getSign As Boolean) As License
        Return m_Engine.Run(Assembly.GetCallingAssembly(), loadLicense, deactivate, reactivate, location, data, verifySign, getSign)
    End Function

    ''' <summary>
    ''' An ID of this machine from the parts chosen: user profile, size of the system disk, processor, IP
    ''' address, system drive and network card (MAC) address. It is the MD5 digest of those values, as hex
    ''' digits in groups of four joined by dashes.
    ''' </summary>
    Public Shared Function GetHardwareID(ByVal profile As Boolean, ByVal hardDrive As Boolean, ByVal processor As Boolean, ByVal ipAddress As Boolean, ByVal systemDrive As Boolean, ByVal macAddress As Boolean) As String
        Dim systemRoot As String = IO.Path.GetPathRoot(Environment.GetFolderPath(Environment.SpecialFolder.System))
        If String.IsNullOrEmpty(systemRoot) Then systemRoot = IO.Path.GetPathRoot(Environment.CurrentDirectory)
        Dim parts As New List(Of String)
        If profile Then parts.Add(Environment.UserDomainName & "\" & Environment.UserName)
        If hardDrive Then parts.Add(ReadOrEmpty(Function() New IO.DriveInfo(systemRoot).TotalSize.ToString()))
        If processor Then parts.Add(Environment.ProcessorCount & " " & Environment.GetEnvironmentVariable("PROCESSOR_IDENTIFIER"))
        If ipAddress Then parts.Add(ReadOrEmpty(Function() Dns.GetHostAddresses(Dns.GetHostName()).First(Function(a) a.AddressFamily = Sockets.AddressFamily.InterNetwork).ToString()))
        If systemDrive Then parts.Add(systemRoot)
        If macAddress Then parts.Add(ReadOrEmpty(Function() NetworkInterface.GetAllNetworkInterfaces().First(Function(n) n.NetworkInterfaceType <> NetworkInterfaceType.Loopback).GetPhysicalAddress().ToString()))

        Dim hex As String
        Using md5 As New MD5CryptoServiceProvider()
            hex = BitConverter.ToString(md5.ComputeHash(Encoding.UTF8.GetBytes(String.Join("|", parts)))).Replace("-", "")
        End Using
        Return String.Join("-", Enumerable.Range(0, hex.Length \ 4).Select(Function(i) hex.Substring(i * 4, 4)))
    End Function
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' A machine value, or an empty string where this machine does not give it.
    ''' </summary>
    Private Shared Function ReadOrEmpty(ByVal read As Func(Of String)) As String
        Try
            Return read()
        Catch
            Return String.Empty
        End Try
    End Function
#End Region

End Class

End Namespace
