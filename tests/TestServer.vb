Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

' The tests share modGlobal's state, the business layer's shared connection string and WinForms objects: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer) once per test run on a free port with a fresh
''' temporary data folder, and stops it when the test process exits.
''' </summary>
Public Module TestServer
    Private ReadOnly m_Lock As New Object
    Private m_Process As Process
    Private m_Port As Integer
    Private m_Folder As String
    Private m_Count As Integer

    ''' <summary>The port the stand-in listens on (starts it on first use).</summary>
    Public ReadOnly Property Port As Integer
        Get
            Start()
            Return m_Port
        End Get
    End Property

    ''' <summary>The connection string the program builds for a database on this server.</summary>
    Public Function ConnectionString(ByVal sDBName As String) As String
        Return "Data Source=localhost," & Port & ";Initial Catalog=" & sDBName & ";User ID=sa;Password=elviRen;"
    End Function

    ''' <summary>Creates a database with a unique name and returns its connection string.</summary>
    Public Function NewDatabase(ByVal sPrefix As String) As String
        Dim sName = sPrefix & "_" & Interlocked.Increment(m_Count)
        Using cnn As New SqlConnection(ConnectionString("master"))
            cnn.Open()
            Using cmd As New SqlCommand("CREATE DATABASE [" & sName.Replace("]", "]]") & "]", cnn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return ConnectionString(sName)
    End Function

    ''' <summary>
    ''' Creates a database as frmSystemType.CreateDB does: CREATE DATABASE, then the form's own 54 scripts
    ''' (txtSqlText0 to txtSqlText53, read from a form instance) run in order on the new database. Returns its connection string.
    ''' </summary>
    Public Function NewSystemDatabase(ByVal sPrefix As String) As String
        Dim sConnectionString = NewDatabase(sPrefix)
        Using frmSQL As New elviRen.frmSystemType, cnConnection As New SqlConnection(sConnectionString)
            cnConnection.Open()
            For i = 0 To 53
                Using cmdSQLCommand As New SqlCommand(frmSQL.Controls("txtSqlText" & i).Text, cnConnection)
                    cmdSQLCommand.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return sConnectionString
    End Function

    ''' <summary>
    ''' Points elviRen's modGlobal (gConnectionString, ServerInfo) and the business layer's shared
    ''' connection string at a database of this server, as frmSplash and frmLogin do.
    ''' </summary>
    Public Sub UseDatabase(ByVal sConnectionString As String)
        Dim csbBuilder As New SqlConnectionStringBuilder(sConnectionString)
        elviRen.modGlobal.gConnectionString = sConnectionString
        elviRen.modGlobal.ServerInfo.ServerComputer = "localhost"
        elviRen.modGlobal.ServerInfo.ServerName = csbBuilder.DataSource
        elviRen.modGlobal.ServerInfo.UserName = csbBuilder.UserID
        elviRen.modGlobal.ServerInfo.Password = csbBuilder.Password
        elviRen.modGlobal.ServerInfo.DatabaseName = csbBuilder.InitialCatalog
        elbeZa.BusinessLayer.Common.ConnectionString = sConnectionString
    End Sub

    Private Sub Start()
        SyncLock m_Lock
            If m_Process IsNot Nothing Then Exit Sub
            Dim lsnFree As New TcpListener(IPAddress.Loopback, 0)
            lsnFree.Start()
            m_Port = CType(lsnFree.LocalEndpoint, IPEndPoint).Port
            lsnFree.Stop()
            m_Folder = Path.Combine(Path.GetTempPath(), "elviRen-sql-" & Guid.NewGuid().ToString("N"))
            Dim psi As New ProcessStartInfo("dotnet", """" & ServerDll() & """ " & m_Port & " """ & m_Folder & """") With {
                .UseShellExecute = False, .RedirectStandardOutput = True}
            ' the stand-in also exits by itself once this process is gone
            psi.EnvironmentVariables("SQLSERVER_STANDIN_PARENT_PID") = Process.GetCurrentProcess().Id.ToString()
            m_Process = Process.Start(psi)
            m_Process.BeginOutputReadLine()
            ' xunit runs the tests in an AppDomain of their own, unloaded at the end of the run
            AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf StopServer
            AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf StopServer
            For i = 1 To 300
                Try
                    Using tcp As New TcpClient
                        tcp.Connect(IPAddress.Loopback, m_Port)
                        Exit Sub
                    End Using
                Catch ex As SocketException
                    If m_Process.HasExited Then Exit For
                    Thread.Sleep(100)
                End Try
            Next
            Throw New InvalidOperationException("The SQL Server stand-in did not start on port " & m_Port & ".")
        End SyncLock
    End Sub

    Private Sub StopServer(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not m_Process.HasExited Then m_Process.Kill()
            m_Process.WaitForExit(5000)
            Directory.Delete(m_Folder, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>stubs/SqlServer/bin/(Debug|Release)/net10.0/SqlServer.dll above the test assembly, the same configuration first.</summary>
    Private Function ServerDll() As String
        ' CodeBase: where the test assembly was built, not its shadow copy
        Dim sTests = Path.GetDirectoryName(New Uri(GetType(TestServer).Assembly.CodeBase).LocalPath)
        Dim dirRoot = New DirectoryInfo(sTests)
        Do While dirRoot IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(dirRoot.FullName, "stubs", "SqlServer"))
            dirRoot = dirRoot.Parent
        Loop
        If dirRoot Is Nothing Then Throw New FileNotFoundException("stubs/SqlServer not found above " & sTests)
        Dim sConfigs = If(sTests.Contains(Path.DirectorySeparatorChar & "Release" & Path.DirectorySeparatorChar), {"Release", "Debug"}, {"Debug", "Release"})
        For Each sConfig In sConfigs
            Dim sDll = Path.Combine(dirRoot.FullName, "stubs", "SqlServer", "bin", sConfig, "net10.0", "SqlServer.dll")
            If File.Exists(sDll) Then Return sDll
        Next
        Throw New FileNotFoundException("SqlServer.dll is not built under " & dirRoot.FullName & "/stubs/SqlServer/bin")
    End Function
End Module
