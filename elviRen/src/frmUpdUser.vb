' Lets the user pick an account from a name-sorted list and change its full name, while the other
' stored values are saved back as they were loaded. ShowForm fills the list and loads the first
' entry before showing the form. Selecting an entry reads its row into the text box and into the
' username, password and admin fields. OK passes all of these, with the combo's UID, to
' User.SaveUser. objUser is created only in the Load handler, which runs during ShowDialog, so
' saving depends on the form having been shown.
Imports elbeZa.BusinessLayer
Imports elbeZa.DataLayer
Imports System.Data
Imports System.Data.SqlClient

Public Class frmUpdUser

#Region " Modules "

    Private objUser As User
    Private objCommon As Common
    Private iStatus As Integer
    Private sUserName As String
    Private sUserPwd As String
    Private bIsAdmin As Boolean

#End Region

#Region " PUBLIC FUNCTIONS/SUBS "

    Public Sub ShowForm()

        objCommon = New Common
        LoadCombo()
        If cmbUSERNAME.Items.Count > 0 Then
            ' Selecting from code does not raise SelectionChangeCommitted, so the entry shown is
            ' loaded here.
            cmbUSERNAME.SelectedIndex = 0
            cmbUSERNAME_SelectionChangeCommitted(cmbUSERNAME, EventArgs.Empty)
        End If
        ' Loading the first entry sets the name text, and TextChanged then enables OK. Disabling
        ' it here keeps OK off until the name is edited or another user is picked.
        cmdOK.Enabled = False
        ShowDialog()

    End Sub

    Private Sub frmUpdUser_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        frmMain.pnlOperations.Visible = False
    End Sub

    Private Sub frmUpdUser_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' The operations panel on frmMain is hidden while this form is active. On leaving, it is
        ' shown again unless ProgramInfo.IsExpireVersion is true.
        frmMain.pnlOperations.Visible = Not ProgramInfo.IsExpireVersion
    End Sub

    Private Sub frmUpdUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objUser = New User
        objCommon = New Common
        objUser.ConnectionString = gConnectionString
        objCommon.TableName = "tblUsers"
        objCommon.IDFld = "UID"
        objCommon.SortFld = "USER_NAME"
    End Sub

    Public Function GoSave() As Boolean

        GoSave = False
        ' The UID comes from the combo. The username, password and admin flag are the values kept
        ' from the last selection, not read from any control.
        objUser.UID = Val(cmbUSERNAME.SelectedValue)
        objUser.FullName = StringWithSingleQuote(txtFullName.Text)
        objUser.UserName = StringWithSingleQuote(sUserName)
        objUser.UserPwd = StringWithSingleQuote(sUserPwd)
        objUser.ISAdmin = IIf(bIsAdmin, 1, 0)
        objUser.SaveUser()

        ' This is reached whenever SaveUser returns without throwing; an exception passes up to
        ' cmdOK_Click.
        GoSave = True
    End Function

#End Region

#Region "  EVENTS PROCEDURE "

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub

    Private Sub txtFullName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFullName.Validating

        ' Warns and moves focus back when the name is blank.
        If sender.TEXT.ToString.Trim = "" Then
            MsgBox("Insert Full Name", MsgBoxStyle.Information)
            txtFullName.Focus()
        End If
    End Sub

    Private Sub txtFullName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFullName.TextChanged
        OKEnabled()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Cursor.Current = Cursors.WaitCursor
        If GoSave() Then
            Cursor.Current = Cursors.Default
            MsgBox("User is updated successfully", MsgBoxStyle.Information)
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Unsuccess", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub OKEnabled()
        cmdOK.Enabled = (txtFullName.Text.ToString.Trim.Length > 0)
    End Sub
    Private Sub LoadCombo()
        objCommon.LoadCombo(gConnectionString, "SELECT UID,USER_NAME FROM tblUsers ORDER BY USER_NAME", cmbUSERNAME, "UID", "USER_NAME")
    End Sub

    Private Sub cmbUSERNAME_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUSERNAME.SelectionChangeCommitted
        Dim Tbl As DataTable

        ' Val keeps the query numeric: a selected value of 12 gives "SELECT * FROM tblUsers WHERE
        ' UID=12".
        objCommon.SQLQuery = "SELECT * FROM tblUsers WHERE UID=" & Val(cmbUSERNAME.SelectedValue.ToString)
        Tbl = objCommon.GetData(gConnectionString)
        ' The query must return at least one row, because row 0 is read directly.
        txtFullName.Text = Tbl.Rows(0)("FULL_NAME").ToString
        sUserName = Tbl.Rows(0)("USER_NAME").ToString
        sUserPwd = Tbl.Rows(0)("USER_PWD").ToString
        ' A Boolean or bit value prints as "True" or "False", so this yields True only for a true
        ' value; any other text gives False.
        bIsAdmin = Tbl.Rows(0)("IS_ADMIN").ToString.ToUpper = "TRUE"

    End Sub

#End Region

End Class
