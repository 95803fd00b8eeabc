' Backs up and restores SQL Server databases from a form with one set of controls for backup and
' another for restore. When the form is shown, each server list is filled by network enumeration.
' Each database list re-queries the server every time it drops down. Each action button is enabled
' only while its server and database texts are both non-blank. SetConnectionString builds a
' connection string from either set of fields and also writes it to the shared ConnectionString,
' so whichever side called it last decides what Backup receives and what is in place when
' RestoreDB runs.
Imports System.Data.SqlClient

Public Class frmUtility

#Region "Member Declarations"

    Private iStatus As Integer
    Private prevID As Long
    Private m_Change As Boolean
    Private m_FirstUser As Boolean
    Private m_OK As Boolean
    Private m_ServerName As String

#End Region

    ''' <summary>
    ''' OKEnableBackup does not check the user name or password, so this handler and the password
    ''' one only keep the button state current as the fields change.
    ''' </summary>
    Private Sub txtUserNameBackup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserNameBackup.TextChanged
        btnBackup.Enabled = OKEnableBackup()
    End Sub

    Private Sub txtUserPwdBackup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserPwdBackup.TextChanged
        btnBackup.Enabled = OKEnableBackup()
    End Sub

#Region "Backup"

    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        Dim sPath As String
        m_OK = True

        ' This must run first, because it writes the backup fields into ConnectionString, which is
        ' the value passed to Backup.
        SetConnectionString()
        sPath = Backup(ConnectionString)
        ' An empty path from Backup ends the click with no message shown.
        If sPath = "" Then
            Exit Sub
        End If

        MsgBox("Backup is created on SERVER " & vbCrLf & _
                "Path of backup is" & vbCrLf & sPath, MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Exit Function returns the Boolean default, False, so the result is True only when both the
    ''' server and database texts are non-blank. Credentials are optional because a blank user name
    ''' selects Windows authentication in SetConnectionString.
    ''' </summary>
    Public Function OKEnableBackup() As Boolean
        If cmbServerNameBackup.Text.ToString.Trim = "" Then
            Exit Function
        End If

        If cmbDBNameBackup.Text.ToString.Trim = "" Then
            Exit Function
        End If

        Return True
    End Function

    Private Sub RefreshSSNBackup()
        Cursor.Current = Cursors.WaitCursor
        Dim dataSourceInstance As System.Data.Sql.SqlDataSourceEnumerator = _
            System.Data.Sql.SqlDataSourceEnumerator.Instance
        Dim table As New System.Data.DataTable
        ' Mono has no server enumeration: the list stays empty and the server is typed.
        Try
            ' GetDataSources waits for servers on the network to answer, which is why the wait
            ' cursor is set before it.
            table = dataSourceInstance.GetDataSources()
        Catch ex As NotImplementedException
        End Try
        ' The rows are copied into a three-column table so the list can show server and instance
        ' together while keeping the bare server name as the value.
        Dim dtFinal As New System.Data.DataTable
        Dim dcServerName As New System.Data.DataColumn("SERVER_NAME", System.Type.GetType("System.String"))
        Dim dcInstanceName As New System.Data.DataColumn("INSTANCE_NAME", System.Type.GetType("System.String"))
        Dim dcFinalName As New System.Data.DataColumn("SVRINST_NAME", System.Type.GetType("System.String"))
        Dim dr As DataRow
        Dim drF As DataRow
        dtFinal.Columns.Add(dcServerName)
        dtFinal.Columns.Add(dcInstanceName)
        dtFinal.Columns.Add(dcFinalName)

        For Each dr In table.Rows
            drF = dtFinal.Rows.Add()
            Dim strServerName As String = dr("ServerName")
            ' InstanceName is empty for a default instance, and ToString turns a DBNull into an
            ' empty string so the Trim test below works.
            Dim strInstanceName As String = dr("InstanceName").ToString
            Dim strFinalName As String = strServerName

            ' For example, server DBHOST with instance SQLEXPRESS gives DBHOST\SQLEXPRESS, while
            ' DBHOST with no instance stays DBHOST.
            If strInstanceName.Trim <> "" Then
                strFinalName = strFinalName & "\" & strInstanceName
            End If
            drF("SERVER_NAME") = strServerName
            drF("INSTANCE_NAME") = strInstanceName
            drF("SVRINST_NAME") = strFinalName
        Next

        ' The combo's Text, which SetConnectionString reads as the Data Source, is the combined
        ' SVRINST_NAME, while ValueMember holds only the host part.
        cmbServerNameBackup.DataSource = dtFinal
        cmbServerNameBackup.DisplayMember = "SVRINST_NAME"
        cmbServerNameBackup.ValueMember = "SERVER_NAME"

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmUtility_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmbServerNameBackup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbServerNameBackup.SelectedIndexChanged
        btnBackup.Enabled = OKEnableBackup()
    End Sub

    Private Sub cmdRefreshSSNBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshSSNBackup.Click
        RefreshSSNBackup()
    End Sub


    ''' <summary>
    ''' The listing connection uses the backup fields as they stand: its Initial Catalog is whatever
    ''' the database box holds, or master when that box is blank.
    ''' </summary>
    Private Sub RefreshDBBackup()
        Dim dt As DataTable = Nothing
        Dim oConnection As SqlConnection = Nothing
        ' With no server name there is nothing to connect to, so the current list is left
        ' unchanged.
        If cmbServerNameBackup.Text.Trim = "" Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Try
            dt = New DataTable

            '// Moving to found SQL database
            oConnection = New SqlConnection
            Dim oCommand As New SqlCommand
            Dim conString As String

            ' SetConnectionString stores this string in ConnectionString before Open runs, so a
            ' failed connection still leaves ConnectionString pointing at the failed server.
            conString = SetConnectionString()
            oConnection.ConnectionString = conString
            oConnection.Open()

            oCommand.CommandType = CommandType.Text
            ' The four system databases are filtered out, so only user databases are offered.
            oCommand.CommandText = "SELECT [NAME] FROM SYS.DATABASES WHERE [NAME] NOT IN ('MASTER','MSDB','MODEL','TEMPDB')"
            oCommand.Connection = oConnection

            Dim sqlDataAdapter As New SqlDataAdapter(oCommand)
            sqlDataAdapter.Fill(dt)

            ConnectionString = conString

        Catch ex As SqlException
            ' Only SqlException is handled here; any other exception from Open or Fill still
            ' leaves through the Finally, which disposes the connection.
            Cursor.Current = Cursors.Default
            cmbDBNameBackup.DataSource = Nothing
            MsgBox("Server Information are incorrect", MsgBoxStyle.Information)
            cmbServerNameBackup.Focus()
        Finally
            Cursor.Current = Cursors.Default
            ' Closed whether or not the query ran, so each drop-down gives its connection back.
            If oConnection IsNot Nothing Then oConnection.Dispose()
        End Try

        ' After a SqlException, dt is still the empty table created in the Try, so this exits with
        ' the list already cleared. With no user databases, the previous server's list is cleared.
        If dt.Rows.Count = 0 Then
            cmbDBNameBackup.DataSource = Nothing
            Exit Sub
        End If

        ' NAME is the one column the query returns, so the combo's Text becomes the chosen
        ' database name that SetConnectionString reads.
        cmbDBNameBackup.DataSource = dt
        cmbDBNameBackup.DisplayMember = "NAME"
    End Sub


    ''' <summary>
    ''' The list is re-queried each time it opens, so it follows any edits to the server or
    ''' credential fields.
    ''' </summary>
    Private Sub cmbDBNameBackup_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDBNameBackup.DropDown
        RefreshDBBackup()
    End Sub

    Private Sub cmbDBNameBackup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDBNameBackup.SelectedIndexChanged
        btnBackup.Enabled = OKEnableBackup()
    End Sub


    ''' <summary>
    ''' bRestore chooses which set of four fields is read, and every value, the password included,
    ''' is trimmed.
    ''' </summary>
    Private Function SetConnectionString(Optional ByVal bRestore As Boolean = False) As String
        Dim sDBName, sConnectionString, sSQLServerName, sUserName, sPassword As String

        If bRestore = True Then
            sSQLServerName = cmbServerNameRestore.Text.Trim
            sDBName = cmbDBNameRestore.Text.Trim
            sUserName = txtUserNameRestore.Text.Trim
            sPassword = txtUserPwdRestore.Text.Trim
        Else
            sSQLServerName = cmbServerNameBackup.Text.Trim
            sDBName = cmbDBNameBackup.Text.Trim
            sUserName = txtUserNameBackup.Text.Trim
            sPassword = txtUserPwdBackup.Text.Trim
        End If

        ' A blank database falls back to master, so the listing query can connect before any
        ' database is chosen.
        sDBName = IIf(sDBName.Trim = "", "master", sDBName)

        ' A user name selects SQL authentication; otherwise Windows authentication is used and the
        ' password is ignored. For example, server DBHOST\SQLEXPRESS with a blank database and
        ' blank user gives Data Source=DBHOST\SQLEXPRESS;Initial Catalog=master;Integrated
        ' Security=SSPI;.
        If sUserName.Trim <> "" Then
            sConnectionString = "Data Source=" & sSQLServerName & ";" & _
                                "Initial Catalog=" & sDBName & ";" _
                                & "User ID=" & sUserName & ";Password=" & sPassword & ";"
        Else
            sConnectionString = "Data Source=" & sSQLServerName & ";" & _
                               "Initial Catalog=" & sDBName & ";Integrated Security=SSPI;"
        End If

        ' Every call from either side overwrites the shared ConnectionString.
        ConnectionString = sConnectionString

        Return sConnectionString
    End Function

#End Region

#Region "Restore"

    Private Sub txtUserNameRestore_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserNameRestore.TextChanged
        btnRestore.Enabled = OKEnableRestore()
    End Sub

    Private Sub txtUserPwdRestore_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserPwdRestore.TextChanged
        btnRestore.Enabled = OKEnableRestore()
    End Sub

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        m_OK = True
        ' This loads the restore fields into ConnectionString before RestoreDB is called.
        ' RestoreDB itself gets the open-file dialog plus the untrimmed database and server texts.
        SetConnectionString(True)
        RestoreDB(dlgOpen, cmbDBNameRestore.Text, cmbServerNameRestore.Text, False)

    End Sub

    ''' <summary>
    ''' The same rule as OKEnableBackup, applied to the restore server and database boxes.
    ''' </summary>
    Public Function OKEnableRestore() As Boolean
        If cmbServerNameRestore.Text.ToString.Trim = "" Then
            Exit Function
        End If

        If cmbDBNameRestore.Text.ToString.Trim = "" Then
            Exit Function
        End If

        Return True
    End Function

    ''' <summary>
    ''' Works like RefreshSSNBackup but binds the restore server list, and it runs its own
    ''' enumeration instead of reusing the backup table.
    ''' </summary>
    Private Sub RefreshSSNRestore()
        Cursor.Current = Cursors.WaitCursor
        Dim dataSourceInstance As System.Data.Sql.SqlDataSourceEnumerator = _
            System.Data.Sql.SqlDataSourceEnumerator.Instance
        Dim table As New System.Data.DataTable
        ' Mono has no server enumeration: the list stays empty and the server is typed.
        Try
            table = dataSourceInstance.GetDataSources()
        Catch ex As NotImplementedException
        End Try
        Dim dtFinal As New System.Data.DataTable
        Dim dcServerName As New System.Data.DataColumn("SERVER_NAME", System.Type.GetType("System.String"))
        Dim dcInstanceName As New System.Data.DataColumn("INSTANCE_NAME", System.Type.GetType("System.String"))
        Dim dcFinalName As New System.Data.DataColumn("SVRINST_NAME", System.Type.GetType("System.String"))
        Dim dr As DataRow
        Dim drF As DataRow
        dtFinal.Columns.Add(dcServerName)
        dtFinal.Columns.Add(dcInstanceName)
        dtFinal.Columns.Add(dcFinalName)

        For Each dr In table.Rows
            drF = dtFinal.Rows.Add()
            Dim strServerName As String = dr("ServerName")
            Dim strInstanceName As String = dr("InstanceName").ToString
            Dim strFinalName As String = strServerName

            If strInstanceName.Trim <> "" Then
                strFinalName = strFinalName & "\" & strInstanceName
            End If
            drF("SERVER_NAME") = strServerName
            drF("INSTANCE_NAME") = strInstanceName
            drF("SVRINST_NAME") = strFinalName
        Next

        ' As on the backup side, the combo's Text becomes the combined server and instance name
        ' that the restore connection uses.
        cmbServerNameRestore.DataSource = dtFinal
        cmbServerNameRestore.DisplayMember = "SVRINST_NAME"
        cmbServerNameRestore.ValueMember = "SERVER_NAME"

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmbServerNameRestore_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbServerNameRestore.SelectedIndexChanged
        btnRestore.Enabled = OKEnableRestore()
    End Sub

    Private Sub cmdRefreshSSNRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshSSNRestore.Click
        RefreshSSNRestore()
    End Sub

    ''' <summary>
    ''' Same as RefreshDBBackup, but reads the Restore tab's fields.
    ''' </summary>
    Private Sub RefreshDBRestore()
        Dim dt As DataTable = Nothing
        Dim oConnection As SqlConnection = Nothing
        If cmbServerNameRestore.Text.Trim = "" Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Try
            dt = New DataTable

            '// Moving to found SQL database
            oConnection = New SqlConnection
            Dim oCommand As New SqlCommand
            Dim conString As String

            ' Passing True makes the listing connection use the restore server, database and
            ' credentials.
            conString = SetConnectionString(True)
            oConnection.ConnectionString = conString
            oConnection.Open()

            oCommand.CommandType = CommandType.Text
            oCommand.CommandText = "SELECT [NAME] FROM SYS.DATABASES WHERE [NAME] NOT IN ('MASTER','MSDB','MODEL','TEMPDB')"
            oCommand.Connection = oConnection

            Dim sqlDataAdapter As New SqlDataAdapter(oCommand)
            sqlDataAdapter.Fill(dt)

            ConnectionString = conString

        Catch ex As SqlException
            Cursor.Current = Cursors.Default
            cmbDBNameRestore.DataSource = Nothing
            MsgBox("Server Information are incorrect", MsgBoxStyle.Information)
            cmbServerNameRestore.Focus()
        Finally
            Cursor.Current = Cursors.Default
            ' Closed whether or not the query ran, so each drop-down gives its connection back.
            If oConnection IsNot Nothing Then oConnection.Dispose()
        End Try

        ' As in RefreshDBBackup, an empty result clears the list and exits; this includes the case
        ' after a SqlException, where dt is still the empty table.
        If dt.Rows.Count = 0 Then
            cmbDBNameRestore.DataSource = Nothing
            Exit Sub
        End If

        cmbDBNameRestore.DataSource = dt
        cmbDBNameRestore.DisplayMember = "NAME"
    End Sub
#End Region

    ''' <summary>
    ''' Opening the list re-queries the server each time.
    ''' </summary>
    Private Sub cmbDBNameRestore_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDBNameRestore.DropDown
        RefreshDBRestore()
    End Sub

    Private Sub cmbDBNameRestore_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDBNameRestore.SelectedIndexChanged
        btnRestore.Enabled = OKEnableRestore()
    End Sub

    ''' <summary>
    ''' Load does nothing, so both server lists are first filled here, after the form is visible.
    ''' The two enumerations run one after the other on the UI thread.
    ''' </summary>
    Private Sub frmUtility_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        RefreshSSNBackup()
        RefreshSSNRestore()
    End Sub
End Class
