' Runs a modal dialog for adding a user, adding the first administrator, or changing the current
' user's password. ShowForm sets the mode flags, pre-fills the boxes and calls ShowDialog, whose
' Load creates the business objects. Each text change copies the trimmed fields into objUser, and
' its OKEnable result gates the OK button. OK calls GoSave, which reloads objUser with the
' converted values, validates, saves and then closes the dialog.
Imports System.ComponentModel
Imports elbeZa.BusinessLayer

Public Class frmUser

    Inherits System.Windows.Forms.Form
    Dim iStatus As Integer
    Dim objUser As elbeZa.BusinessLayer.User
    Dim objCommon As Common
    Dim prevID As Long
    ''' <summary>
    ''' True in password-change mode, where the boxes start from CurrentUser and the user name
    ''' cannot be edited.
    ''' </summary>
    Dim m_Change As Boolean
    ''' <summary>
    ''' True when the dialog must create an administrator; Cancel is then disabled, so the dialog
    ''' can only close through OK.
    ''' </summary>
    Dim m_FirstUser As Boolean

    Public Sub ShowForm(Optional ByVal bChange As Boolean = False, Optional ByVal bFirstUser As Boolean = False)

        m_Change = bChange
        m_FirstUser = bFirstUser
        txtUID.Text = IIf(m_Change, CurrentUser.UID, "")
        txtFullName.Text = IIf(m_Change, CurrentUser.FullName, "")
        txtUserName.Text = IIf(m_Change, CurrentUser.UserName, "")
        txtUserPwd.Text = ""
        txtConPwd.Text = ""
        txtUserName.ReadOnly = m_Change
        cmdCancel.Enabled = Not m_FirstUser
        Me.Text = IIf(m_FirstUser, "Add Administrator......", IIf(m_Change, "Change Password......", "Add User......"))
        ' OK stays disabled until a text change runs OKEnabled after Load has created objUser.
        cmdOK.Enabled = False
        txtFullName.Focus()
        Me.ShowDialog()
    End Sub


    Private Sub frmUser_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub frmUser_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate

    End Sub

    Private Sub frmUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load runs on the first ShowDialog, so it runs after ShowForm has already filled the
        ' boxes.
        objUser = New elbeZa.BusinessLayer.User
        objCommon = New Common

        objUser.ConnectionString = gConnectionString
        objCommon.TableName = "tblUsers"
        objCommon.IDFld = "UID"
        objCommon.SortFld = "USER_NAME"

    End Sub

    Public Function GoSave() As Boolean


        GoSave = False

        ' In add mode the UID box is empty, and Val of an empty string gives 0.
        objUser.UID = Val(txtUID.Text)
        objUser.FullName = StringWithSingleQuote(txtFullName.Text)
        objUser.UserName = StringWithSingleQuote(Trim(txtUserName.Text))
        objUser.UserPwd = StringWithSingleQuote(EncryptText((Trim(txtUserPwd.Text))))
        ' Admin flag: 1 for the first user, or when an administrator changes their own password; a
        ' user added from any account gets 0 (both flags False).
        objUser.ISAdmin = IIf(m_FirstUser Or (m_Change And CurrentUser.IsAdmin), 1, 0)
        ' SaveValidated gets the user name box itself; when it fails, GoSave returns False and
        ' nothing is saved.
        If Not objUser.SaveValidated(txtUserName) Then Exit Function

        objUser.SaveUser()
        GoSave = True
    End Function

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub txtUserName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUserName.Validating

        ' An empty name or a duplicate shows a message and sets e.Cancel, which holds focus in
        ' the field.
        If sender.TEXT.ToString.Trim() = "" Then
            MsgBox("Insert User Name", MsgBoxStyle.Information)
            e.Cancel = True
        End If
        ' Change mode skips the duplicate check because the read-only name is the current user's
        ' existing name.
        If Not m_Change AndAlso objCommon.CheckDuplicacy(gConnectionString, "tblUsers", "USER_NAME", sender.TEXT) Then
            MsgBox("Duplicate Name", MsgBoxStyle.Information)
            e.Cancel = True
            Exit Sub
        End If



    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Under Mono, Close validates every field; a DialogResult closes the dialog as Windows does, without validating.
        Me.DialogResult = DialogResult.Cancel
        ' The DialogResult is set before Dispose, so the caller still sees Cancel.
        Me.Dispose()
    End Sub

    Private Sub txtFullName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFullName.Validating
        If sender.TEXT.ToString.Trim() = "" Then
            MsgBox("Insert Full Name", MsgBoxStyle.Information)
            ' e.Cancel keeps the focus in the field: under Mono a Focus() call here validates the field just entered, endlessly.
            e.Cancel = True
        End If

    End Sub

    Private Sub txtUserPwd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUserPwd.Validating
        If sender.TEXT.ToString.Trim() = "" Then
            MsgBox("Insert Password", MsgBoxStyle.Information)
            e.Cancel = True
        End If
    End Sub

    Private Sub txtFullName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFullName.TextChanged
        OKEnabled()
    End Sub

    Private Sub txtUserName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged
        OKEnabled()
    End Sub

    Private Sub txtUserPwd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserPwd.TextChanged
        OKEnabled()
    End Sub

    Private Sub txtConPwd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConPwd.TextChanged
        OKEnabled()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The wait cursor is reset in both branches before the message box.
        Cursor.Current = Cursors.WaitCursor
        If GoSave() Then
            Cursor.Current = Cursors.Default
            MsgBox(IIf(m_Change, "Password is changed successfully", "User is added successfully"), MsgBoxStyle.Information)
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Unsuccess", MsgBoxStyle.Information)
        End If
        ' The result is OK whether or not the save succeeded, so the dialog closes in both cases.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub OKEnabled()
        ' ShowForm fills the boxes before ShowDialog raises Load, which creates objUser.
        If objUser Is Nothing Then Exit Sub
        ' These are plain trimmed values for the enable check only; GoSave overwrites them with
        ' the converted forms before saving.
        objUser.FullName = txtFullName.Text.Trim
        objUser.UserName = txtUserName.Text.Trim
        objUser.UserPwd = txtUserPwd.Text.Trim
        objUser.ConfirmPwd = txtConPwd.Text.Trim
        cmdOK.Enabled = objUser.OKEnable
    End Sub
End Class
