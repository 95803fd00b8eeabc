Imports elbeZa.BusinessLayer

''' <summary>
''' The first run on a database built from frmSystemType's scripts: the trial registration,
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

    ''' <summary>
    ''' Type of System in server mode (as F2 on the splash opens it): OK waits for Available; a setup that
    ''' then fails on the server (the password changed after the check) shows the server's message and is not kept.
    ''' </summary>
    <Fact>
    Public Sub SystemType_ServerSetup_OKWaitsForAvailable_FailedSetupNotKept()
        Dim sTitle = elviRen.My.Application.Info.Title
        Dim sSavedDB = GetSetting(sTitle, "Properties", "DatabaseName", "")
        Dim sNewDB = "setup_" & Guid.NewGuid.ToString("N")
        Dim bOK As Boolean = True, bOKAtOpen As Boolean, bOKAfterCheck As Boolean
        Dim lstMsg As List(Of String)
        Using frm As New elviRen.frmSystemType
            lstMsg = ClosingMessageBoxes(Sub() WhileShown(frm, Sub() frm.ShowForm(True, bOK),
                                                          Sub()
                                                              bOKAtOpen = frm.cmdOK.Enabled
                                                              frm.cmbServerName.Text = "localhost," & TestServer.Port
                                                              frm.txtUserName.Text = "sa"
                                                              frm.txtUserPwd.Text = "elviRen"
                                                              frm.txtDBName.Text = sNewDB
                                                              CallPrivate(frm, "cmdAvailable_Click", frm.cmdAvailable, EventArgs.Empty)
                                                              bOKAfterCheck = frm.cmdOK.Enabled
                                                              frm.txtUserPwd.Text = "changed"
                                                              CallPrivate(frm, "cmdOK_Click", frm.cmdOK, EventArgs.Empty)
                                                          End Sub))
        End Using
        Assert.False(bOKAtOpen)
        Assert.True(bOKAfterCheck)
        Assert.False(bOK)
        Assert.Contains("Login failed", lstMsg.Single)
        Assert.NotEqual(sNewDB, elviRen.modGlobal.ServerInfo.DatabaseName)
        Assert.Equal(sSavedDB, GetSetting(sTitle, "Properties", "DatabaseName", ""))
    End Sub

    ''' <summary>The server dialog of the connect retry shows the saved server; OK without retyping the password keeps it.</summary>
    <Fact>
    Public Sub ServerDialog_OKWithoutRetyping_KeepsThePassword()
        Dim sCS = NewSystemDatabase("srv")
        UseDatabase(sCS)
        Using frm As New elviRen.frmServer
            WhileShown(frm, Sub() frm.ShowForm(True), Sub() CallPrivate(frm, "cmdOK_Click", frm.cmdOK, EventArgs.Empty))
        End Using
        Assert.Equal("elviRen", elviRen.modGlobal.ServerInfo.Password)
        Assert.Equal(New SqlConnectionStringBuilder(sCS).InitialCatalog, elviRen.modGlobal.ServerInfo.DatabaseName, ignoreCase:=True)
    End Sub

End Class
