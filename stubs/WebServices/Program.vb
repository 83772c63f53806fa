' Stand-in server for the check-for-updates and news feed web services, on this machine: serves
' both over BasicHttpBinding (SOAP 1.1) on 127.0.0.1 until it is stopped.
'   mono WebServices.exe PORT [DATAFILE]
' Check for updates: http://127.0.0.1:PORT/CheckForUpdate   News feed: http://127.0.0.1:PORT/NewsFeed
Imports System.ServiceModel

Namespace WebServices

    ''' <summary>
    ''' Starts the two services at the port given on the command line.
    ''' </summary>
    Public Module Program

        ''' <summary>
        ''' Serves until the process is stopped.
        ''' </summary>
        Public Function Main(args As String()) As Integer
            If args.Length < 1 Then
                Console.Error.WriteLine("usage: WebServices.exe PORT [DATAFILE]")
                Return 2
            End If
            Dim port = Integer.Parse(args(0))
            WebServicesData.Path = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WebServicesData.xml"))
            WebServicesData.Load()

            Dim updates = Open(GetType(CheckForUpdateService), GetType(ILoopCADCheckForUpdate), port, "CheckForUpdate")
            Dim news = Open(GetType(NewsFeedService), GetType(IBelderioNewsFeedService), port, "NewsFeed")
            Console.WriteLine("serving http://127.0.0.1:{0}/CheckForUpdate and /NewsFeed from {1}", port, WebServicesData.Path)
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
            Return 0
        End Function

        Private Function Open(service As Type, contract As Type, port As Integer, path As String) As ServiceHost
            Dim host As New ServiceHost(service, New Uri(String.Format("http://127.0.0.1:{0}/{1}", port, path)))
            host.AddServiceEndpoint(contract, New BasicHttpBinding(), "")
            host.Open()
            Return host
        End Function

    End Module

End Namespace
