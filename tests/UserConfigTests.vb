Imports elbeZa.BusinessLayer

''' <summary>
''' Users (add with the duplicate check, change password, update) and the system
''' configuration, through the forms' public members and the business layer.
''' </summary>
Public Class UserConfigTests

    Private Function UserRow(ByVal sCS As String, ByVal lUID As Long) As DataRow
        Dim objCommon As New Common
        objCommon.SQLQuery = "SELECT * FROM tblUsers WHERE UID=" & lUID
        Return objCommon.GetData(sCS).Rows(0)
    End Function

    ''' <summary>Add User: a new name passes SaveValidated and is saved; then CheckDuplicacy (frmUser's check) finds it, in any case.</summary>
    <Fact>
    Public Sub AddUser_SavedThenItsNameIsADuplicate()
        Dim sCS = NewSystemDatabase("adduser")
        Dim objCommon As New Common
        Assert.False(objCommon.CheckDuplicacy(sCS, "tblUsers", "USER_NAME", "clerk"))

        Dim objUser As New User
        objUser.ConnectionString = sCS
        objUser.FullName = "A Clerk"
        objUser.UserName = "clerk"
        objUser.UserPwd = elviRen.modGlobal.EncryptText("pwd")
        objUser.ISAdmin = 0
        Assert.True(objUser.SaveValidated(Nothing))
        Dim lUID = CLng(objUser.SaveUser().Rows(0)("ID"))

        Assert.True(objCommon.CheckDuplicacy(sCS, "tblUsers", "USER_NAME", "CLERK"))
        Assert.Equal("A Clerk", UserRow(sCS, lUID)("FULL_NAME"))
        Assert.NotNull(Login(sCS, "clerk", "pwd"))
    End Sub

    ''' <summary>frmUser in change-password mode: OK enabled, the new password logs in, the old one not, the admin flag kept.</summary>
    <Fact>
    Public Sub ChangePassword_NewPasswordLogsInAdminFlagKept()
        Dim sCS = NewSystemDatabase("chpwd")
        UseDatabase(sCS)
        Dim lUID = AddUser(sCS, "admin", "old", True)
        elviRen.modGlobal.CurrentUser = New elviRen.modGlobal.tUser With {.UID = lUID, .UserName = "admin", .FullName = "admin Full", .IsAdmin = True}

        Using frm As New elviRen.frmUser
            WhileShown(frm, Sub() frm.ShowForm(True, False),
                       Sub()
                           frm.txtUserPwd.Text = "new"
                           frm.txtConPwd.Text = "new"
                           Assert.True(frm.cmdOK.Enabled)
                           Assert.True(frm.GoSave())
                       End Sub)
        End Using

        Assert.Null(Login(sCS, "admin", "old"))
        Dim drUser = Login(sCS, "admin", "new")
        Assert.NotNull(drUser)
        Assert.Equal("TRUE", drUser("IS_ADMIN").ToString.ToUpper)
        Assert.Equal("admin Full", drUser("FULL_NAME"))
    End Sub

    ''' <summary>frmUpdUser: the user shown (the first in the list) gets the new full name; his name, password and admin flag stay.</summary>
    <Fact>
    Public Sub UpdateUser_ChangesOnlyTheFullNameOfTheUserShown()
        Dim sCS = NewSystemDatabase("upduser")
        UseDatabase(sCS)
        Dim lBob = AddUser(sCS, "bob", "pwdb", False)
        Dim lAlice = AddUser(sCS, "alice", "pwda", True)

        Using frm As New elviRen.frmUpdUser
            WhileShown(frm, Sub() frm.ShowForm(),
                       Sub()
                           Assert.Equal("alice Full", frm.txtFullName.Text)
                           frm.txtFullName.Text = "Alice Smith"
                           Assert.True(frm.GoSave())
                       End Sub)
        End Using

        Dim drAlice = UserRow(sCS, lAlice)
        Assert.Equal({"Alice Smith", "alice", elviRen.modGlobal.EncryptText("pwda").ToString, "TRUE"},
                     {drAlice("FULL_NAME"), drAlice("USER_NAME"), drAlice("USER_PWD"), drAlice("IS_ADMIN").ToString.ToUpper})
        Assert.Equal("bob Full", UserRow(sCS, lBob)("FULL_NAME"))
    End Sub

    ''' <summary>SaveSysConfig reports the row saved, LoadSysConfig reads it back; frmSysConfig in the trial shows it read-only.</summary>
    <Fact>
    Public Sub SysConfig_SavedLoadedAndShownReadOnlyInTrial()
        Dim sCS = NewSystemDatabase("config")
        UseDatabase(sCS)
        Dim objSave As New SysConfig With {.ConnectionString = sCS, .CompName = "Acme", .CompAddress = "1 Road" & vbCrLf & "Town",
            .CompPhone = "123", .CompFax = "456", .CompEmail = "a@b.example", .CompTin = "T1", .CompECC = "E1"}
        Assert.Equal("1", objSave.SaveSysConfig().Rows(0)(0).ToString)

        elviRen.modGlobal.objSysConfig = New SysConfig With {.ConnectionString = sCS}
        elviRen.modGlobal.objSysConfig.LoadSysConfig()
        With elviRen.modGlobal.objSysConfig
            Assert.Equal({"Acme", "1 Road" & vbCrLf & "Town", "123", "456", "a@b.example", "T1", "E1"},
                         {.CompName, .CompAddress, .CompPhone, .CompFax, .CompEmail, .CompTin, .CompECC})
        End With

        elviRen.modGlobal.objGrad = New elviRen.clsGradient
        elviRen.modGlobal.ProgramInfo.IsValidKey = False
        Using frm As New elviRen.frmSysConfig
            WhileShown(frm, Sub() frm.ShowForm(),
                       Sub()
                           Assert.Equal("Acme", frm.txtCompName.Text)
                           Assert.Equal("E1", frm.txtCompEcc.Text)
                           Assert.True(frm.txtCompName.ReadOnly AndAlso frm.txtCompEcc.ReadOnly)
                       End Sub)
        End Using
    End Sub

End Class
