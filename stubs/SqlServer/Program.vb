' Stands in for Microsoft SQL Server: the program's entry point. It listens on the loopback
' addresses and serves each connection on its own thread.
' Arguments (positional): [port=1433] [dataFolder=./sqldata] [user=sa] [password=elviRen].
' When SQLSERVER_STANDIN_PARENT_PID is set (the tests set it), it exits once that process is gone.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Sub Main(ByVal args As String())
        Dim iPort = If(args.Length > 0, CInt(args(0)), 1433)
        Engine.DataFolder = Path.GetFullPath(If(args.Length > 1, args(1), "sqldata")).TrimEnd(Path.DirectorySeparatorChar)
        If args.Length > 2 Then TdsSession.LoginUser = args(2)
        If args.Length > 3 Then TdsSession.LoginPassword = args(3)
        Directory.CreateDirectory(Engine.DataFolder)

        For Each ip In {IPAddress.Loopback, IPAddress.IPv6Loopback}
            Dim lsnListener As New TcpListener(ip, iPort)
            Try
                lsnListener.Start()
            Catch ex As SocketException
                ' a machine without IPv6 still serves 127.0.0.1
                If ip.Equals(IPAddress.Loopback) Then Console.Error.WriteLine("Cannot listen on port " & iPort & ": " & ex.Message) : Environment.Exit(1)
                Continue For
            End Try
            Dim thrAccept As New Thread(Sub() AcceptLoop(lsnListener)) With {.IsBackground = True}
            thrAccept.Start()
        Next
        Console.WriteLine("SQL Server stand-in listening on localhost port " & iPort & ", data folder " & Engine.DataFolder & ", login " & TdsSession.LoginUser)

        Dim sParent = Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_PARENT_PID")
        Do
            Thread.Sleep(1000)
            If sParent <> "" AndAlso Not Directory.Exists("/proc/" & sParent) Then Exit Do
        Loop
    End Sub

    Private Sub AcceptLoop(ByVal lsnListener As TcpListener)
        Do
            Dim tcpClient = lsnListener.AcceptTcpClient()
            tcpClient.NoDelay = True
            Dim objSession As New TdsSession(tcpClient)
            Dim thrSession As New Thread(AddressOf objSession.Run) With {.IsBackground = True}
            thrSession.Start()
        Loop
    End Sub
End Module
