Imports elbeZa.BusinessLayer

''' <summary>
''' Issue 3, the first run on a database built from frmSystemType's scripts: the trial registration,
''' the first administrator and the login.
''' </summary>
Public Class FirstRunTests

    ''' <summary>A fresh database starts the trial: DEMO key and six months written, demo status on frmMain's status line.</summary>
    <Fact>
    Public Sub RegistrationStatus_FreshDatabase_StartsTrial()
        UseDatabase(NewSystemDatabase("reg"))
        elviRen.modGlobal.RegistrationStatus()

        Dim drReg = New Common().GetRegistrationDetails(elviRen.modGlobal.gConnectionString).Rows(0)
        Assert.Equal({"0", "DEMO", Format(Now, "yyyy-MM-dd"), Format(DateAdd(DateInterval.Month, 6, Now), "yyyy-MM-dd")},
                     {"F1", "F2", "F3", "F4"}.Select(Function(sCol) elviRen.modGlobal.DecryptText(drReg(sCol).ToString).ToString))
        Assert.False(elviRen.modGlobal.ProgramInfo.IsExpireVersion)
        Assert.False(elviRen.modGlobal.ProgramInfo.IsValidKey)
        Assert.StartsWith("elviRen Status : Demo (", elviRen.My.Forms.frmMain.stsProgramStatusLabel.Text)
        ' Available: the value set, whether or not the (unshown) form is visible
        Assert.True(elviRen.My.Forms.frmMain.mnuInsertKey.Available)
        Assert.True(elviRen.My.Forms.frmMain.mnuPurchase.Available)
    End Sub

    ''' <summary>CheckFirstUser asks for the administrator on an empty tblUsers and no longer once one is saved.</summary>
    <Fact>
    Public Sub CheckFirstUser_TrueUntilAUserIsSaved()
        Dim sCS = NewSystemDatabase("first")
        Dim objCommon As New Common
        Assert.True(objCommon.CheckFirstUser(sCS))
        AddUser(sCS, "admin", "secret", True)
        Assert.False(objCommon.CheckFirstUser(sCS))
    End Sub

    ''' <summary>spAcceptLogin, called as frmLogin calls it, accepts the stored pair (case of the name ignored) and refuses a wrong password.</summary>
    <Fact>
    Public Sub Login_AcceptsRightPasswordRefusesWrongOne()
        Dim sCS = NewSystemDatabase("login")
        Dim lUID = AddUser(sCS, "admin", "secret", True)
        AddUser(sCS, "other", "secret2", False)

        Dim drUser = Login(sCS, "Admin", "secret")
        Assert.NotNull(drUser)
        Assert.Equal(lUID, CLng(drUser("UID")))
        Assert.Equal("TRUE", drUser("IS_ADMIN").ToString.ToUpper)
        Assert.Equal(elviRen.modGlobal.EncryptText("secret"), drUser("USER_PWD").ToString)
        Assert.Null(Login(sCS, "admin", "secret2"))
        Assert.Null(Login(sCS, "admin", ""))
    End Sub

End Class
