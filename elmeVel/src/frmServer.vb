' A modal dialog that collects SQL Server connection settings (server with an optional instance,
' login and database) and stores them in ServerInfo. ShowForm opens it. On load it lists the
' servers found on the network, fills the fields from ServerInfo, then lists the databases on the
' chosen server. ServerInfo is written back only when the dialog is closed through OK. The OK
' button stays enabled only while both the server box and the database box hold non-blank text.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Sql

Public Class frmServer
    Private iStatus As Integer
    Private prevID As Long
    Private m_Change As Boolean
    Private m_FirstUser As Boolean
    Private m_OK As Boolean
    Private m_ServerName As String
    ''' <summary>
    ''' When bLoad is True the Close button is hidden. m_OK is cleared before the modal show so that
    ''' an earlier OK cannot carry into this session.
    ''' </summary>
    Sub ShowForm(ByVal bLoad As Boolean)

        cmdClose.Visible = Not (bLoad)
        cmdOK.Enabled = False
        m_OK = False
        Me.ShowDialog()

        If m_OK = True Then
            ' The part before the first backslash is the machine name, so "HOST\SQLEXPRESS" gives
            ' "HOST"; text with no backslash is kept whole.
            ServerInfo.ServerComputer = Me.cmbServerName.Text.Split("\"c)(0)
            ServerInfo.ServerName = Me.cmbServerName.Text
            ServerInfo.UserName = Me.txtUserName.Text
            ServerInfo.Password = Me.txtUserPwd.Text
            ServerInfo.DatabaseName = Me.cmbDBName.Text
        End If
        Me.Close()

    End Sub

    Private Sub txtUserName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUserName.Validating

    End Sub

    Private Sub txtUserPwd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUserPwd.Validating

    End Sub

    Private Sub txtUserName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged
        cmdOK.Enabled = OKEnable()
    End Sub

    Private Sub txtUserPwd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserPwd.TextChanged
        cmdOK.Enabled = OKEnable()
    End Sub

    ''' <summary>
    ''' m_OK is set before closing so that ShowForm, resuming once ShowDialog returns, copies the
    ''' fields into ServerInfo.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        m_OK = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exit Function returns the default False. The login boxes are not checked, because a blank
    ''' user name means Windows authentication in RefreshDB.
    ''' </summary>
    Public Function OKEnable() As Boolean
        If (cmbServerName.Text.ToString.Trim = "") Then Exit Function
        If cmbDBName.Text.ToString.Trim = "" Then Exit Function

        Return True
    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Builds a three-column table from the network enumeration and binds it to the server box. The
    ''' box shows the combined server\instance name and uses the bare host as its value.
    ''' </summary>
    Private Sub RefreshSSN()
        Cursor.Current = Cursors.WaitCursor

        Dim Instances As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance
        Dim dtServer As New DataTable
        ' Mono has no server enumeration: the list stays empty and the server is typed.
        Try
            dtServer = Instances.GetDataSources()
        Catch ex As NotImplementedException
        End Try
        Dim dtSerInstFormated As DataTable
        Dim drSerInst As DataRow
        Dim drNewRow As DataRow

        Dim dc1 As DataColumn
        Dim dc2 As DataColumn
        Dim dc3 As DataColumn
        Dim strFinalName As String
        Dim strInstanceName As String
        Dim strServerName As String

        'Initializing New Datatable

        dtSerInstFormated = New DataTable

        'Initializing Column for the new data table

        dc1 = New DataColumn("SERVER_NAME", Type.GetType("System.String"))
        dc2 = New DataColumn("INSTANCE_NAME", Type.GetType("System.String"))
        dc3 = New DataColumn("SVRINST_NAME", Type.GetType("System.String"))

        'Adding New Columns to Datatable
        dtSerInstFormated.Columns.Add(dc1)
        dtSerInstFormated.Columns.Add(dc2)
        dtSerInstFormated.Columns.Add(dc3)


        'Traversing between all the SQL Servers found on Network

        For Each drSerInst In dtServer.Rows
            drNewRow = dtSerInstFormated.Rows.Add

            ' The enumeration's ServerName column is read directly and assigned to a String; only
            ' InstanceName is passed through ToString.
            strServerName = drSerInst("ServerName")
            ' A default instance has a null name; ToString gives "" for it.
            strInstanceName = drSerInst("InstanceName").ToString
            strFinalName = strServerName

            ' With ServerName "HOST" and InstanceName "SQLEXPRESS" this gives "HOST\SQLEXPRESS"; a
            ' blank instance leaves just "HOST".
            If strInstanceName.Trim <> "" Then strFinalName = strFinalName & "\" & strInstanceName

            drNewRow("SERVER_NAME") = strServerName
            drNewRow("INSTANCE_NAME") = strInstanceName
            drNewRow("SVRINST_NAME") = strFinalName

        Next

        'Populating Combo Box with Value

        cmbServerName.DataSource = dtSerInstFormated
        cmbServerName.DisplayMember = "SVRINST_NAME"
        cmbServerName.ValueMember = "SERVER_NAME"

        Cursor.Current = Cursors.Default
    End Sub


    Private Sub frmServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshSSN()

        m_ServerName = ServerInfo.ServerComputer
        ' This is set after RefreshSSN rebinds the list, so the saved server name is what shows in
        ' the box.
        cmbServerName.Text = ServerInfo.ServerName
        txtUserName.Text = ServerInfo.UserName
        ' Shown masked, so OK keeps the saved password unless the user types another.
        txtUserPwd.Text = ServerInfo.Password
        ' The database list is loaded before the saved database name is assigned, so that
        ' rebinding the list does not replace that name.
        RefreshDB()
        cmbDBName.Text = ServerInfo.DatabaseName

    End Sub

    ''' <summary>
    ''' Choosing a server only re-checks the OK button; the database list is refreshed when it is
    ''' next dropped down.
    ''' </summary>
    Private Sub cmbServerName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbServerName.SelectedIndexChanged
        cmdOK.Enabled = OKEnable()
    End Sub

    Private Sub cmdRefreshSSN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshSSN.Click
        RefreshSSN()
    End Sub
    ''' <summary>
    ''' Connects to master with a SQL login when a user name is typed, otherwise with integrated
    ''' Windows security. It then binds the names of all databases except the four system ones to
    ''' the database box. bDropDown selects which password the SQL login uses.
    ''' </summary>
    Private Sub RefreshDB(Optional ByVal bDropDown As Boolean = False)
        Dim con As SqlConnection
        Dim dtDatabase As DataTable = Nothing

        ' A blank server name returns early and leaves the current database list as it is.
        If cmbServerName.Text.Trim = "" Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        Dim cmd As SqlCommand
        Dim da As SqlDataAdapter
        Try
            Dim strConn As String
            dtDatabase = New DataTable()
            con = New SqlConnection()

            cmd = New SqlCommand()


            ' The user name and the typed password are trimmed before they go into the connection
            ' string.
            If txtUserName.Text.Trim <> "" Then

                strConn = "Data Source=" & _
                cmbServerName.Text & _
                ";Initial Catalog=Master;User ID=" & _
                txtUserName.Text.Trim & _
                ";Password=" & txtUserPwd.Text.Trim & ";"

                ' At load the saved password is used; on drop-down the one in the box.
                If bDropDown = False Then
                    strConn = "Data Source=" & _
                    cmbServerName.Text & _
                    ";Initial Catalog=Master;User ID=" & _
                    txtUserName.Text.Trim & _
                    ";Password=" & ServerInfo.Password & ";"

                End If

            Else

                strConn = "Data Source=" & _
                cmbServerName.Text & _
                ";Initial Catalog=Master;Integrated Security=SSPI;"
                If bDropDown = False Then
                    strConn = "Data Source=" & _
                    cmbServerName.Text & _
                    ";Initial Catalog=Master;Integrated Security=SSPI;"
                End If

            End If

            con.ConnectionString = strConn
            con.Open()
            cmd.CommandType = CommandType.Text
            cmd.CommandText = "SELECT [NAME] FROM SYS.DATABASES WHERE [NAME] NOT IN ('MASTER','MSDB','MODEL','TEMPDB')"
            cmd.Connection = con
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDatabase)
        Catch ex As SqlException
            Cursor.Current = Cursors.Default
            cmbDBName.DataSource = Nothing
            MsgBox("Server Information are incorrect", MsgBoxStyle.Information)
            cmbServerName.Focus()
        Finally
            Cursor.Current = Cursors.Default
            da = Nothing
            cmd = Nothing
            ' The connection is disposed whether the query succeeded or failed, so no connection
            ' stays open after the list is filled.
            If con IsNot Nothing Then con.Dispose()
            con = Nothing
        End Try
        ' With no rows the previous server's list is cleared too; on a SQL error it was already.
        If dtDatabase.Rows.Count = 0 Then
            cmbDBName.DataSource = Nothing
            Exit Sub
        End If
        cmbDBName.DataSource = dtDatabase
        ' Binds to the NAME column selected by the query above.
        cmbDBName.DisplayMember = "NAME"
    End Sub
    ''' <summary>
    ''' The list is queried again each time it is opened, using the current server text and the
    ''' typed password, so edits made after load take effect.
    ''' </summary>
    Private Sub cmbDBName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDBName.DropDown
        RefreshDB(True)
    End Sub

    Private Sub cmbDBName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDBName.SelectedIndexChanged
        cmdOK.Enabled = OKEnable()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub


End Class
