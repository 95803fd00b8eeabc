Imports System.Data.SqlClient
Imports elbeZa.BusinessLayer

''' <summary>
''' Login dialog, shown by frmMain_Load after the splash. It runs before modGlobal.Main, so objGrad
''' and objSysConfig do not exist yet and are not used here.
''' </summary>
Public Class frmLogin

    Private m_OK As Boolean

    ''' <summary>
    ''' Shows the dialog modally. bLogin comes back True once a user name and password have been
    ''' accepted; CurrentUser then holds that user. Cancel leaves it False.
    ''' </summary>
    Public Sub ShowForm(ByRef bLogin As Boolean)
        m_OK = False
        txtUserName.Text = ""
        txtUserPwd.Text = ""
        Me.ShowDialog()
        bLogin = m_OK
    End Sub

    ''' <summary>
    ''' spAcceptLogin returns the user's row only when name and password match; a wrong pair leaves
    ''' the dialog open for another try.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim objCommon As New Common
        Dim pParam(1) As SqlParameter
        Dim dtUser As DataTable

        Cursor.Current = Cursors.WaitCursor
        pParam(0) = New SqlParameter("@m_USER_NAME", txtUserName.Text.Trim)
        ' The password is compared as frmUser stores it: trimmed, then EncryptText-encoded.
        pParam(1) = New SqlParameter("@m_USER_PWD", EncryptText(Trim(txtUserPwd.Text)))
        dtUser = objCommon.GetHelpData(gConnectionString, "spAcceptLogin", pParam)
        Cursor.Current = Cursors.Default

        If dtUser.Rows.Count = 0 Then
            MsgBox("Wrong User Name or Password", MsgBoxStyle.Information)
            txtUserPwd.Text = ""
            txtUserPwd.Focus()
            Exit Sub
        End If

        With dtUser.Rows(0)
            CurrentUser.UID = Val(.Item("UID").ToString)
            CurrentUser.UserName = .Item("USER_NAME").ToString
            CurrentUser.UserPwd = .Item("USER_PWD").ToString
            CurrentUser.FullName = .Item("FULL_NAME").ToString
            CurrentUser.IsAdmin = (.Item("IS_ADMIN").ToString.ToUpper = "TRUE")
            CurrentUser.IsDisable = (.Item("IS_DISABLE").ToString.ToUpper = "TRUE")
            CurrentUser.IsFullRight = (.Item("IS_FULLRIGHT").ToString.ToUpper = "TRUE")
        End With
        ' Common keeps the program's connection for RestoreDB, to which frmMain's Restore gives none.
        Common.ConnectionString = gConnectionString
        m_OK = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtUserName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged
        cmdOK.Enabled = (txtUserName.Text.Trim <> "")
    End Sub
End Class
