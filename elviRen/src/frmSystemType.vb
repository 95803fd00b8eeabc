' Runs a modal setup dialog that either keeps the client choice or, in server mode, creates a new
' database on a chosen server, builds its schema and stores the connection details. ShowForm opens
' the dialog. Load fills the server list from a network scan. The option buttons switch the server
' fields on or off, and Available checks the name against the server's database list before OK can
' be pressed. OK only closes the dialog and records the server choice in m_OK; the database work
' runs in ShowForm after ShowDialog returns, reading the controls. CreateDB creates the database
' and then runs the txtSqlText boxes in order, and only when every step succeeds are the values
' copied to ServerInfo and saved as settings.
Option Explicit On

Imports System.Data.SqlClient
Imports elbeZa.BusinessLayer

Public Class frmSystemType
    Private iStatus As Integer
    Dim objUser As User
    Dim objCommon As New Common

    Dim prevID As Long
    Dim m_Change As Boolean
    Dim m_FirstUser As Boolean

    ''' <summary>
    ''' Set True by cmdOK only in server mode. ShowForm then replaces it with CreateDB's result and
    ''' hands the final value back through bOK.
    ''' </summary>
    Dim m_OK As Boolean
    ''' <summary>
    ''' Copy of ShowForm's bF2. When True, the client option is locked off and cmdClose ignores
    ''' clicks.
    ''' </summary>
    Dim m_F2 As Boolean
    Dim m_ServerName As String

    ''' <summary>
    ''' bOK is ByRef, so the caller learns whether the database was built and the settings saved. If
    ''' setting optClient.Checked changes it, its CheckedChanged handler enables OK, which is why OK
    ''' is disabled again after that line.
    ''' </summary>
    Public Sub ShowForm(Optional ByVal bF2 As Boolean = False, Optional ByRef bOK As Boolean = True)
        Me.optClient.Checked = True
        Me.cmdOK.Enabled = False
        m_OK = False
        m_F2 = bF2
        Me.cmdOK.Enabled = False
        If bF2 Then
            Me.optClient.Enabled = False
            ' Checking server raises optServer_CheckedChanged, which locks OK and enables the
            ' server fields through CTLEnable.
            Me.optServer.Checked = True
        Else
            Me.optClient.Enabled = True
            Me.optClient.Checked = True
        End If
        ' Blocks until the dialog is closed. Load, and with it the server scan, runs inside this
        ' call.
        Me.ShowDialog()

        If m_OK Then
            ' CreateDB reads the server, login and database name from this form's controls, so it
            ' has to run before Me.Close below. cmdOK only closed the dialog, so those values are still
            ' readable. A failed setup is no setup: nothing below is kept for it.
            m_OK = CreateDB(txtDBName.Text.Trim)
        End If
        If m_OK Then
            ' The text before the first backslash is the machine name: "HOST1\INST1" gives
            ' "HOST1", and a name with no backslash is kept whole as the single element Split
            ' returns.
            ServerInfo.ServerComputer = cmbServerName.Text.Split(CChar("\"))(0)
            ServerInfo.ServerName = cmbServerName.Text
            ServerInfo.UserName = txtUserName.Text
            ServerInfo.Password = txtUserPwd.Text
            ServerInfo.DatabaseName = txtDBName.Text
            ' SaveSetting writes each value under the application title and the Properties
            ' section, so a later run can read the same keys back.
            SaveSetting(My.Application.Info.Title, "Properties", "ServerComputer", ServerInfo.ServerComputer)
            SaveSetting(My.Application.Info.Title, "Properties", "ServerName", ServerInfo.ServerName)
            SaveSetting(My.Application.Info.Title, "Properties", "UserName", ServerInfo.UserName)
            ' Only the password goes through EncryptText before it is written; the other values
            ' are stored as typed.
            SaveSetting(My.Application.Info.Title, "Properties", "UserPwd", CStr(EncryptText(ServerInfo.Password)))
            SaveSetting(My.Application.Info.Title, "Properties", "DatabaseName", ServerInfo.DatabaseName)
        End If

        ' False when the dialog was left in client mode, closed without OK, or when CreateDB
        ' failed.
        bOK = m_OK
        Me.Close()
    End Sub

    Private Sub txtUserName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUserName.Validating
    End Sub

    Private Sub txtUserPwd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUserPwd.Validating

    End Sub

    Private Sub txtUserName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged
    End Sub

    Private Sub txtUserPwd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserPwd.TextChanged
    End Sub

    ''' <summary>
    ''' Closing ends ShowDialog in ShowForm. m_OK is set only in server mode, so in client mode
    ''' ShowForm returns bOK False and saves nothing.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If optServer.Checked Then
            m_OK = True
        End If
        Me.Close()
    End Sub

    '- OK return True , Available => Enale OK
    Public Function OKEnable() As Boolean
        ' Client mode always passes. Server mode needs both a server name and a database name that
        ' are not blank after trimming, so a server entry of only spaces fails even when a
        ' database name is typed. Exit Function leaves the False set first.
        OKEnable = False
        If optClient.Checked Then
            OKEnable = True
        Else
            If cmbServerName.Text.ToString.Trim = "" Then Exit Function
            If txtDBName.Text.ToString.Trim = "" Then Exit Function
            OKEnable = True
        End If
    End Function

    Private Sub RefreshSSN()
        ' The network scan can take a while, so the wait cursor covers it until the list is bound.
        Cursor.Current = Cursors.WaitCursor
        ' GetDataSources returns one row per server instance it finds, with the ServerName and
        ' InstanceName columns read in the loop below.
        With System.Data.Sql.SqlDataSourceEnumerator.Instance
            Dim dtSources As New DataTable
            ' Mono has no server enumeration: the list stays empty and the server is typed.
            Try
                dtSources = .GetDataSources()
            Catch ex As NotImplementedException
            End Try

            ' Built fresh on each call, so a refresh replaces the combo's list instead of adding
            ' to it.
            Dim dt As DataTable = New DataTable()

            Dim serverNameColumn As DataColumn = New DataColumn("SERVER_NAME", Type.GetType("System.String"))
            dt.Columns.Add(serverNameColumn)

            Dim instanceColumn As DataColumn = New DataColumn("INSTANCE_NAME", Type.GetType("System.String"))
            dt.Columns.Add(instanceColumn)

            Dim nameColumn As DataColumn = New DataColumn("SVRINST_NAME", Type.GetType("System.String"))
            dt.Columns.Add(nameColumn)

            For Each dr As DataRow In dtSources.Rows
                Dim dtRow As DataRow = dt.Rows.Add()
                Dim serverName = CStr(dr("ServerName"))
                ' InstanceName can be DBNull for a server listed without an instance name; it then
                ' becomes an empty string so the test below treats it as blank.
                Dim instanceName = If(IsDBNull(dr("InstanceName")), "", CStr(dr("InstanceName")))


                Dim name = serverName

                ' Example: ServerName "HOST1" with InstanceName "INST1" is shown as "HOST1\INST1",
                ' the server\instance form used as Data Source. With a blank instance it is shown
                ' as "HOST1".
                If instanceName.Trim() <> "" Then
                    name = serverName & "\" & instanceName
                End If

                dtRow("SERVER_NAME") = serverName
                dtRow("INSTANCE_NAME") = instanceName
                dtRow("SVRINST_NAME") = name
            Next
            ' The combo's Text is the displayed server\instance string. That Text, not the
            ' SERVER_NAME value, is what ExistDB, CreateDB and ShowForm read.
            Me.cmbServerName.DataSource = dt
            Me.cmbServerName.DisplayMember = "SVRINST_NAME"
            Me.cmbServerName.ValueMember = "SERVER_NAME"
        End With
        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Load runs inside ShowDialog, after ShowForm has set the option buttons and disabled OK, so
    ''' these lines leave OK enabled when the form first appears in client mode; in server mode OK
    ''' waits for Available. The server scan below also runs here, before the form is drawn.
    ''' </summary>
    Private Sub frmSystemType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdAvailable.Enabled = True
        cmdOK.Enabled = optClient.Checked
        RefreshSSN()
    End Sub

    Private Sub cmbServerName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbServerName.SelectedIndexChanged

    End Sub

    Private Sub cmdRefreshSSN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshSSN.Click
        RefreshSSN()
    End Sub

    'Return True => DB Exists
    Private Function ExistDB(ByVal sDBName As String) As Boolean
        Dim cnConnection As SqlConnection = Nothing
        Dim dtTable As New DataTable
        Dim cmdSQLCommand As SqlCommand
        Dim daData As SqlDataAdapter
        Dim sCNString As String

        Cursor.Current = Cursors.WaitCursor
        Try
            ExistDB = False
            dtTable = New DataTable
            cnConnection = New SqlClient.SqlConnection

            cmdSQLCommand = New SqlClient.SqlCommand

            ' A non-blank user name selects a SQL login with the typed password. A blank one uses
            ' the Windows account of the running process. CreateDB repeats the same rule for both
            ' of its connections.
            If txtUserName.Text.Trim <> "" Then
                ' Connects to master because the database being checked may not exist yet.
                sCNString = "Data Source=" & cmbServerName.Text & ";Initial Catalog=Master" & _
                            ";User ID=" & txtUserName.Text.Trim & ";Password=" & txtUserPwd.Text.Trim & ";"
            Else
                sCNString = "Data Source=" & cmbServerName.Text & ";Initial Catalog=Master" & _
                            ";Integrated Security=SSPI;"
            End If
            cnConnection.ConnectionString = sCNString
            cnConnection.Open()

            cmdSQLCommand.CommandType = CommandType.Text
            ' The name is passed as a parameter, so quotes or brackets in it are compared as plain
            ' characters against sys.databases.
            cmdSQLCommand.CommandText = "SELECT [NAME] FROM SYS.DATABASES WHERE [NAME]=@DBName"
            cmdSQLCommand.Parameters.AddWithValue("@DBName", Me.txtDBName.Text.Trim)
            cmdSQLCommand.Connection = cnConnection

            'Open 
            daData = New SqlDataAdapter(cmdSQLCommand)
            ' Fill uses the connection that is already open and leaves one row per matching
            ' database.
            daData.Fill(dtTable)

        Catch mySQLException As SqlException
            Cursor.Current = Cursors.Default
            Me.cmbServerName.Focus()
            ' Counting a failure as "exists" makes cmdAvailable refuse the name and keeps OK
            ' locked.
            ExistDB = True
        Finally
            Cursor.Current = Cursors.Default
            daData = Nothing
            cmdSQLCommand = Nothing

            ' Finally runs after a failure too, so the connection opened above is closed on every
            ' path out of the Try.
            If cnConnection IsNot Nothing Then cnConnection.Close()
            cnConnection = Nothing
        End Try
        ' Checked after Finally. On a SqlException the table has no rows, so the True set in Catch
        ' stands.
        If dtTable.Rows.Count <> 0 Then
            ExistDB = True
        End If
        dtTable = Nothing
    End Function

    ''' <summary>
    ''' Creates the database on the chosen server, builds its schema from the hidden txtSqlText
    ''' boxes, then calls CreateProjects. A SqlException at any step is caught here, shown, and the
    ''' result is False; other exception types reach ShowForm.
    ''' </summary>
    Private Function CreateDB(ByVal sDBName As String) As Boolean
        Dim cnConnection As SqlConnection = Nothing
        Dim cmdSQLCommand As SqlCommand
        Dim sCNString As String

        Cursor.Current = Cursors.WaitCursor
        Try
            CreateDB = False
            cnConnection = New SqlClient.SqlConnection

            'Create Database
            cmdSQLCommand = New SqlClient.SqlCommand

            If txtUserName.Text.Trim <> "" Then
                sCNString = "Data Source=" & cmbServerName.Text & ";Initial Catalog=Master" & _
                            ";User ID=" & txtUserName.Text.Trim & ";Password=" & txtUserPwd.Text.Trim & ";"
            Else
                sCNString = "Data Source=" & cmbServerName.Text & ";Initial Catalog=Master" & _
                            ";Integrated Security=SSPI;"
            End If
            cnConnection.ConnectionString = sCNString
            cnConnection.Open()

            cmdSQLCommand.CommandType = CommandType.Text
            ' The name is quoted in brackets and each "]" is doubled, so "a]b" becomes CREATE
            ' DATABASE [a]]b].
            cmdSQLCommand.CommandText = "CREATE DATABASE [" & Me.txtDBName.Text.Trim.Replace("]", "]]") & "]"
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()

            'Renew new connection
            cnConnection.Close()
            ' A second connection with Initial Catalog set to the new name makes every schema text
            ' below run inside the new database rather than in master.
            cnConnection = New SqlClient.SqlConnection
            If txtUserName.Text.Trim <> "" Then
                sCNString = "Data Source=" & cmbServerName.Text & ";Initial Catalog=" & Me.txtDBName.Text.Trim & _
                            ";User ID=" & txtUserName.Text.Trim & ";Password=" & txtUserPwd.Text.Trim & ";"
            Else
                sCNString = "Data Source=" & cmbServerName.Text & ";Initial Catalog=" & Me.txtDBName.Text.Trim & _
                            ";Integrated Security=SSPI;"
            End If
            cnConnection.ConnectionString = sCNString
            cnConnection.Open()

            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            ' Each box holds one batch, and the boxes run in index order from txtSqlText0 to
            ' txtSqlText53. ExecuteNonQuery sends the whole text as a single batch, so a box
            ' cannot use GO separators. An empty box raises InvalidOperationException rather than
            ' SqlException.
            cmdSQLCommand.CommandText = txtSqlText0.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()

            ' A failure at any step stops the rest. The new database stays on the server with only
            ' the earlier texts applied, and the result is False.
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText1.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText2.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText3.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText4.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText5.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText6.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText7.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText8.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText9.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText10.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText11.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText12.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText13.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText14.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText15.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText16.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText17.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText18.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText19.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText20.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText21.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText22.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText23.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText24.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText25.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText26.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText27.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText28.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText29.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText30.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText31.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText32.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText33.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText34.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText35.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()

            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText36.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText37.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText38.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText39.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText40.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText41.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText42.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText43.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText44.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText45.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText46.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText47.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText48.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText49.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText50.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText51.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText52.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()
            cmdSQLCommand = New SqlClient.SqlCommand
            cmdSQLCommand.CommandType = CommandType.Text
            cmdSQLCommand.CommandText = txtSqlText53.Text
            cmdSQLCommand.Connection = cnConnection
            cmdSQLCommand.ExecuteNonQuery()

            ' Receives the last command object and the open connection to the new database. It is
            ' reached only after every schema text has succeeded.
            CreateProjects(cmdSQLCommand, cnConnection)
            ' True only when every step above ran. ShowForm saves settings only on this value.
            CreateDB = True

        Catch mySQLException As SqlException
            Cursor.Current = Cursors.Default
            ' The server's own message is shown as is. The False result below makes ShowForm skip
            ' saving.
            MsgBox(mySQLException.Message, MsgBoxStyle.Information)
            Me.cmbServerName.Focus()
            CreateDB = False
        Finally
            Cursor.Current = Cursors.Default
            cmdSQLCommand = Nothing

            ' Closes whichever connection is current: the master one if the failure came before
            ' the switch, the new-database one otherwise.
            If cnConnection IsNot Nothing Then cnConnection.Close()
            cnConnection = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Any edit to the database name voids an earlier Available check. OK stays locked until
    ''' Available passes again for the new name.
    ''' </summary>
    Private Sub txtDBName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDBName.TextChanged
        Me.cmdAvailable.Enabled = True
        Me.cmdOK.Enabled = False
    End Sub

    ''' <summary>
    ''' Each server-only box and its label follows optServer, so client mode greys all of them out.
    ''' </summary>
    Private Sub CTLEnable()
        Me.Label1.Enabled = Me.optServer.Checked
        Me.cmbServerName.Enabled = Me.optServer.Checked
        Me.cmdRefreshSSN.Enabled = Me.optServer.Checked
        Me.Label2.Enabled = Me.optServer.Checked
        Me.txtUserName.Enabled = Me.optServer.Checked
        Me.Label3.Enabled = Me.optServer.Checked
        Me.txtUserPwd.Enabled = Me.optServer.Checked
        Me.Label4.Enabled = Me.optServer.Checked
        Me.txtDBName.Enabled = Me.optServer.Checked

        Me.cmdAvailable.Enabled = Me.optServer.Checked
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when client is checked and when it is cleared, and this handler
    ''' enables OK in both cases.
    ''' </summary>
    Private Sub optClient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optClient.CheckedChanged
        CTLEnable()
        Me.cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Server mode needs a passed Available check before OK, so OK is locked here.
    ''' </summary>
    Private Sub optServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optServer.CheckedChanged
        Me.cmdOK.Enabled = False
        CTLEnable()
    End Sub

    ''' <summary>
    ''' Guards OK in server mode. With a blank server or database name, the server is still queried:
    ''' a match or a SqlException gives "not available", and otherwise the user is asked to check
    ''' the server details. With both names filled in, OK is enabled only when ExistDB returns
    ''' False.
    ''' </summary>
    Private Sub cmdAvailable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvailable.Click
        If Not OKEnable() Then
            If ExistDB(Me.txtDBName.Text.Trim) Then
                MsgBox("Database is not available", MsgBoxStyle.Information)
                txtDBName.Focus()
            Else
                MsgBox("Server Information is incorrect or please check Server Information", MsgBoxStyle.Information)
                txtUserName.Focus()
            End If
            Exit Sub
        End If
        ' Example: a name already listed in sys.databases, or an unreachable server, shows the
        ' message. A new name on a reachable server falls through to enable OK.
        If ExistDB(Me.txtDBName.Text.Trim) Then
            MsgBox("Database is not available", MsgBoxStyle.Information)
            txtDBName.Focus()
            Exit Sub
        End If

        ' Disabling Available marks the name as checked. txtDBName_TextChanged reverses both
        ' lines.
        cmdAvailable.Enabled = False
        cmdOK.Enabled = True
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Outside F2 mode, Close quits the whole program: the message only informs, then this form
        ' and frmMain are disposed and End stops the process. In F2 mode the click has no effect.
        If Not m_F2 Then
            MsgBox("You want to exit elviRen", MsgBoxStyle.Information)
            Me.Dispose()
            frmMain.Dispose()
            End
        End If
    End Sub

    Private Sub CreateProjects(ByVal cmdSQLCommand As SqlCommand, ByVal cnConnection As SqlConnection)
        Dim bUserConsole As Boolean = False

        If bUserConsole And IO.File.Exists("CMSData.dat") Then
            Dim sqlLine As String
            Dim sqlStart As String()
            Dim isIndex As Long
            Dim nLen As Long

            sqlLine = IO.File.OpenText("CMSData.dat").ReadToEnd
            sqlStart = Split(sqlLine, "--GO--")
            nLen = sqlStart.Count
            If nLen > 0 Then
                For isIndex = 0 To nLen - 1
                    cmdSQLCommand = New SqlClient.SqlCommand
                    cmdSQLCommand.CommandType = CommandType.Text
                    cmdSQLCommand.CommandText = sqlStart(CInt(isIndex))
                    cmdSQLCommand.Connection = cnConnection
                    cmdSQLCommand.ExecuteNonQuery()
                Next
            End If
        End If
        ' CMSData.dat is a relative path, so it is looked for in the current working directory. It
        ' is deleted whenever present, once all the schema texts have run.
        If FileIO.FileSystem.FileExists("CMSData.dat") Then
            FileIO.FileSystem.DeleteFile("CMSData.dat")
        End If
    End Sub

End Class
