' Runs the program's update check and news feed services against a separate WebServices program on
' a free loopback port, then stops it and checks that both services fail with WebServiceException.
' FreePort picks the port, StartServer launches the server with that port and a temporary data
' file written from DataXml, and the test points both endpoint settings at it. Finally restores
' the settings, kills the server if it still runs and removes the data file.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.WebServiceCalls

Namespace WebServices

    ''' <summary>
    ''' Check for updates and the news feed as the program calls them, against the stand-in server
    ''' (stubs/WebServices, built by the solution) started here on a free port of 127.0.0.1; the
    ''' endpoint settings point at it while a test runs.
    ''' </summary>
    <Collection("Workspace")>
    Public Class WebServiceCallTests

        Private Const DataXml = "<WebServicesData>" &
            "<Update Version='42.1.2.3' DownloadUrl='http://127.0.0.1/setup-42.exe' />" &
            "<Article Title='Newest' Date='2026-12-01' Url='http://127.0.0.1/news/1'>First body</Article>" &
            "<Article Title='Older' Date='2026-11-15' Url='http://127.0.0.1/news/2'>Second body</Article>" &
            "</WebServicesData>"

        <Fact>
        Public Sub ServerGivesTheNewerVersionAndTheNews_StoppedServerGivesWebServiceException()
            Dim port = FreePort()
            Dim dataFile = Path.GetTempFileName()
            File.WriteAllText(dataFile, DataXml)
            Dim server = StartServer(port, dataFile)
            Dim settings = Global.Belderio.LoopCAD.My.MySettings.Default
            Dim oldUpdates = settings.CheckForUpdateEndpointAddress
            Dim oldNews = settings.NewsFeedEndpointAddress
            Try
                settings("CheckForUpdateEndpointAddress") = String.Format("http://127.0.0.1:{0}/CheckForUpdate", port)
                settings("NewsFeedEndpointAddress") = String.Format("http://127.0.0.1:{0}/NewsFeed", port)
                Dim updates As New CheckForUdpatesService(New CheckForUpdateConnection)
                Dim news As New NewsFeedService(New BelderioOnlineNewsFeedConnection)

                Dim result = updates.AnyUpdates("LC2", "OEM", "USD", New Version(1, 0, 0, 0), "install", "code")
                Assert.True(result.AnyUpdate)
                Assert.Equal(New Version(42, 1, 2, 3), result.UpdateVersion)
                Assert.Equal("http://127.0.0.1/setup-42.exe", result.UpdateDownloadUrl)
                Assert.Equal("Success; Version Sent: 1.0.0.0", App.AW.Settings.LastCheckForUpdateResult)

                Dim articles = news.GetNewsFeedArticles("LC2", "OEM", "1.0")
                Assert.Equal({"Newest", "Older"}, articles.Select(Function(a) a.Title).ToArray())
                Assert.Equal("First body", articles(0).Body)
                Assert.Equal(New Date(2026, 12, 1), articles(0).PublishDate)
                Assert.Equal("http://127.0.0.1/news/1", articles(0).Url)

                server.Kill()
                Assert.True(server.WaitForExit(60000), "the stand-in server did not stop")
                ' Once the process is gone, the same call throws WebServiceException and leaves a
                ' recorded result that begins with Failed.
                Assert.Throws(Of WebServiceException)(Sub() updates.AnyUpdates("LC2", "OEM", "USD", New Version(1, 0, 0, 0), "install", "code"))
                Assert.StartsWith("Failed; ", App.AW.Settings.LastCheckForUpdateResult)
                Assert.Throws(Of WebServiceException)(Sub() news.GetNewsFeedArticles("LC2", "OEM", "1.0"))
            Finally
                settings("CheckForUpdateEndpointAddress") = oldUpdates
                settings("NewsFeedEndpointAddress") = oldNews
                ' The server is still running here only when an assertion failed before the kill.
                If Not server.HasExited Then server.Kill()
                server.Dispose()
                File.Delete(dataFile)
            End Try
        End Sub

        Private Shared Function FreePort() As Integer
            ' Binding to port 0 lets the system choose an unused port, which is read back and then
            ' released so the server can bind it.
            Dim listener As New TcpListener(IPAddress.Loopback, 0)
            listener.Start()
            Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
            listener.Stop()
            Return port
        End Function

        ''' <summary>
        ''' Starts the stand-in server the solution built beside the tests
        ''' (stubs/WebServices/bin/CONFIGURATION/net48) and waits until it serves, a minute at most. The runner may run a
        ''' shadow copy of the tests, so the tests' own folder is found from their code base.
        ''' </summary>
        Private Shared Function StartServer(port As Integer, dataFile As String) As Process
            Dim testDir = New FileInfo(New Uri(GetType(WebServiceCallTests).Assembly.CodeBase).LocalPath).Directory
            ' The folder above the tests is taken as the build configuration, and the folder five
            ' levels up as the solution root.
            Dim root = testDir.Parent.Parent.Parent.Parent.Parent
            Dim exe = Path.Combine(root.FullName, "stubs", "WebServices", "bin", testDir.Parent.Name, "net48", "WebServices.exe")
            Dim arguments = String.Format("""{0}"" {1} ""{2}""", exe, port, dataFile)
            ' Under Mono the server runs through mono with the whole argument string; otherwise
            ' the quoted executable path and the space after it are cut off, exe.Length + 3
            ' characters: two quotes and one space.
            Dim info = If(Type.GetType("Mono.Runtime") IsNot Nothing, New ProcessStartInfo("mono", arguments), New ProcessStartInfo(exe, arguments.Substring(exe.Length + 3)))
            info.UseShellExecute = False
            info.RedirectStandardOutput = True
            Dim server = Process.Start(info)
            Dim line = server.StandardOutput.ReadLineAsync()
            ' When no line arrives within a minute, the server is killed, which ends its output,
            ' so the pending read yields Nothing and the assertion below fails.
            If Not line.Wait(60000) Then server.Kill()
            Assert.True(line.Result IsNot Nothing AndAlso line.Result.StartsWith("serving"), "the stand-in server did not start: " & exe)
            Return server
        End Function

    End Class

End Namespace
