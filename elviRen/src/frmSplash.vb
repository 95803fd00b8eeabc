' Splash form that finds a working database connection, loads company settings and then hands over
' to frmMain. On load it reads the server settings stored under the application title into
' ServerInfo and builds gConnectionString from them. It tests that string with a trivial query,
' reopening frmServer until the query succeeds. It then writes the settings back, may run
' first-user setup, and fills elviRenConfiguration from tblSysConfig. A timer closes the splash
' afterwards; Escape skips the wait, F2 reruns system-type selection, and the link reopens the
' server dialog.
Imports elbeZa.BusinessLayer
Imports System.Data.SqlClient

Public NotInheritable Class frmSplash

    ''' <summary>
    ''' Shared by Load (CheckFirstUser) and GetSysConfig, which sets SQLQuery before each GetData
    ''' call, so the query text must be assigned first.
    ''' </summary>
    Dim objCommon As New Common

    Private Sub frmSplash_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Dim bOK As Boolean = False

        ' Shows the main form at once instead of waiting for tmTimer to tick.
        If e.KeyCode = Keys.Escape Then
            frmMain.Show()
            Me.Close()
        End If

        If e.KeyCode = Keys.F2 Then
            ' Nothing further happens unless bOK is True after the call.
            frmSystemType.ShowForm(True, bOK)
            If bOK = False Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor
            ' A blank user name after trimming selects Windows authentication. For example, server
            ' SRV and database DB give "Data Source=SRV;Initial Catalog=DB;Integrated
            ' Security=SSPI;". Otherwise the SQL login and password are embedded.
            If ServerInfo.UserName.Trim = "" Then
                gConnectionString = "Data Source=" & ServerInfo.ServerName & ";Initial Catalog=" & ServerInfo.DatabaseName & ";Integrated Security=SSPI;"
            Else
                gConnectionString = "Data Source=" & ServerInfo.ServerName & ";Initial Catalog=" & ServerInfo.DatabaseName & ";User ID=" & ServerInfo.UserName & ";Password=" & ServerInfo.Password & ";"
            End If
            ' Writes the same keys that Load reads back, so the next start uses the values chosen
            ' here.
            SaveSetting(My.Application.Info.Title, "Properties", "ServerComputer", ServerInfo.ServerComputer)
            SaveSetting(My.Application.Info.Title, "Properties", "ServerName", ServerInfo.ServerName)
            SaveSetting(My.Application.Info.Title, "Properties", "UserName", ServerInfo.UserName)
            ' The password goes through EncryptText before storage, and Load passes it back
            ' through DecryptText.
            SaveSetting(My.Application.Info.Title, "Properties", "UserPwd", EncryptText(ServerInfo.Password))
            SaveSetting(My.Application.Info.Title, "Properties", "DatabaseName", ServerInfo.DatabaseName)

            Cursor.Current = Cursors.Default
            ' Unlike Load, this path opens the user form without first asking CheckFirstUser.
            frmUser.ShowForm(False, True)

            Cursor.Current = Cursors.WaitCursor
            tmTimer.Enabled = True

            If My.Application.Info.Title <> "" Then
                ApplicationTitle.Text = My.Application.Info.Title
            Else
                ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
            End If

            ' Version.Text acts as the composite format string, with {0} taking the major version
            ' and {1} the minor.
            Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
            Copyright.Text = My.Application.Info.Copyright
            GetSysConfig()
            RegistrationStatus()
            ' Must follow GetSysConfig, which fills CompanyName; if no config row exists the name
            ' is empty and only a line break precedes the title.
            ApplicationTitle.Text = elviRenConfiguration.CompanyName & vbCrLf & ApplicationTitle.Text
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim bAddNewUser As Boolean
        Dim SQLConnect As SqlConnection
        Dim ds As DataTable = Nothing
        Cursor.Current = Cursors.WaitCursor
        '---SplashScreen Timer Interval Set to 4 secs
        tmTimer.Interval = 4000
        ' In this mode the one-millisecond interval closes the splash almost immediately after
        ' loading.
        If gINIDEMode Then
            tmTimer.Interval = 1
        End If
        Dim SQLCommand As SqlCommand
        Dim SQLDa As SqlDataAdapter
        Dim sDatabaseName, sPassword As String
        ' GetSetting returns the "" default when a key is missing, so a first run leaves
        ' ServerName empty and triggers the prompt below.
        Dim sDataSource As String = GetSetting(My.Application.Info.Title, "Properties", "ServerComputer", "").Trim
        Dim sServerName As String = GetSetting(My.Application.Info.Title, "Properties", "ServerName", "").Trim
        Dim sUserName As String = GetSetting(My.Application.Info.Title, "Properties", "UserName", "").Trim
        sPassword = DecryptText(GetSetting(My.Application.Info.Title, "Properties", "UserPwd", "").Trim)
        sDatabaseName = GetSetting(My.Application.Info.Title, "Properties", "DatabaseName", "").Trim

        ServerInfo.ServerComputer = sDataSource
        ServerInfo.ServerName = sServerName
        ServerInfo.UserName = sUserName
        ServerInfo.Password = sPassword
        ServerInfo.DatabaseName = sDatabaseName

        If ServerInfo.ServerName = "" Then
            Cursor.Current = Cursors.Default
            frmSystemType.ShowForm(False, True)
        End If

        Cursor.Current = Cursors.WaitCursor

' Jump target for the retry loop, which repeats until a connection opens and the test query runs
' without a SqlException; other exception types are not caught here.
Retry:
        Try
            ' Both the server and the database name are required; if either is empty, the server
            ' dialog is shown and the attempt restarts.
            If (ServerInfo.ServerName <> "") And (ServerInfo.DatabaseName <> "") Then
                ds = New DataTable
                SQLConnect = New SqlConnection
                SQLCommand = New SqlCommand

                If ServerInfo.UserName.Trim = "" Then
                    gConnectionString = "Data Source=" & ServerInfo.ServerName & ";Initial Catalog=" & ServerInfo.DatabaseName & ";Integrated Security=SSPI;"
                Else
                    gConnectionString = "Data Source=" & ServerInfo.ServerName & ";Initial Catalog=" & ServerInfo.DatabaseName & ";User ID=" & ServerInfo.UserName & ";Password=" & ServerInfo.Password & ";"
                End If

                SQLConnect.ConnectionString = gConnectionString
                SQLConnect.Open()

                SQLCommand.CommandType = CommandType.Text
                ' A minimal round trip that proves the login and database are reachable; the
                ' filled table is not read afterwards.
                SQLCommand.CommandText = "Select 1"
                SQLCommand.Connection = SQLConnect

                SQLDa = New SqlDataAdapter(SQLCommand)

                SQLDa.Fill(ds)
            Else
                frmServer.ShowForm(True)
                GoTo Retry
            End If

        Catch SQLErr As SqlException
            frmServer.ShowForm(True)
            ' Leaving the Try block by GoTo still runs Finally, so each failed attempt closes its
            ' connection and saves the current settings before retrying.
            GoTo Retry
        Finally
            SQLDa = Nothing
            SQLCommand = Nothing
            ' The check skips Close on passes that took the frmServer branch and never created a
            ' connection.
            If SQLConnect IsNot Nothing Then SQLConnect.Close()
            SQLConnect = Nothing
            SaveSetting(My.Application.Info.Title, "Properties", "ServerComputer", ServerInfo.ServerComputer)
            SaveSetting(My.Application.Info.Title, "Properties", "ServerName", ServerInfo.ServerName)
            SaveSetting(My.Application.Info.Title, "Properties", "UserName", ServerInfo.UserName)
            SaveSetting(My.Application.Info.Title, "Properties", "UserPwd", EncryptText(ServerInfo.Password))
            SaveSetting(My.Application.Info.Title, "Properties", "DatabaseName", ServerInfo.DatabaseName)
        End Try

        ' Runs only after a successful test, so gConnectionString is known to open; a True result
        ' opens the user form for setup.
        bAddNewUser = objCommon.CheckFirstUser(gConnectionString)
        If bAddNewUser Then
            Cursor.Current = Cursors.Default
            frmUser.ShowForm(False, True)
        End If
        Cursor.Current = Cursors.WaitCursor
        tmTimer.Enabled = True
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Copyright.Text = My.Application.Info.Copyright
        GetSysConfig()
        RegistrationStatus()
        ApplicationTitle.Text = elviRenConfiguration.CompanyName & vbCrLf & ApplicationTitle.Text
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub tmTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmTimer.Tick
        ' Disabling first makes the tick act only once before the form closes.
        tmTimer.Enabled = False
        frmMain.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears every company field before reading, so an empty tblSysConfig leaves blanks rather
    ''' than values from an earlier load. Only the first row is used.
    ''' </summary>
    Private Sub GetSysConfig()
        Dim dt As New DataTable
        objCommon.SQLQuery = ("SELECT * FROM tblSysConfig")
        dt = objCommon.GetData(gConnectionString)
        elviRenConfiguration.CompanyName = ""
        elviRenConfiguration.CompanyAddress = ""
        elviRenConfiguration.CompanyPhone = ""
        elviRenConfiguration.CompanyFax = ""
        elviRenConfiguration.CompanyEmail = ""
        elviRenConfiguration.CompanyTIN = ""
        elviRenConfiguration.CompanyECC = ""
        If dt.Rows.Count = 0 Then
            Exit Sub
        End If
        ' ToString turns a DBNull column into an empty string.
        elviRenConfiguration.CompanyName = dt.Rows(0)("COMP_NAME").ToString()
        elviRenConfiguration.CompanyAddress = dt.Rows(0)("COMP_ADDRESS").ToString()
        elviRenConfiguration.CompanyPhone = dt.Rows(0)("COMP_PHONE").ToString()
        elviRenConfiguration.CompanyFax = dt.Rows(0)("COMP_FAX").ToString()
        elviRenConfiguration.CompanyEmail = dt.Rows(0)("COMP_EMAIL").ToString()
        elviRenConfiguration.CompanyTIN = dt.Rows(0)("COMP_TIN").ToString()
        elviRenConfiguration.CompanyECC = dt.Rows(0)("COMP_ECC").ToString()
    End Sub

    Private Sub lnkServerInformation_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkServerInformation.LinkClicked
        ' Rebuilds the connection string from whatever the dialog left in ServerInfo; unlike Load,
        ' it neither tests the connection nor saves the settings.
        frmServer.ShowForm(False)
        If ServerInfo.UserName.Trim = "" Then
            gConnectionString = "Data Source=" & ServerInfo.ServerName & ";Initial Catalog=" & ServerInfo.DatabaseName & ";Integrated Security=SSPI;"
        Else
            gConnectionString = "Data Source=" & ServerInfo.ServerName & ";Initial Catalog=" & ServerInfo.DatabaseName & ";User ID=" & ServerInfo.UserName & ";Password=" & ServerInfo.Password & ";"
        End If

    End Sub
End Class
