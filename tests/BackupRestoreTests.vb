Imports elbeZa.BusinessLayer

''' <summary>
''' Backup through elmeVel's module (the business layer's Backup behind it) and the
''' business layer's restore of a given backup file.
''' </summary>
Public Class BackupRestoreTests

    Private Function CompanyName(ByVal sCS As String) As String
        Dim objConfig As New SysConfig With {.ConnectionString = sCS}
        objConfig.LoadSysConfig()
        Return objConfig.CompName
    End Function

    ''' <summary>elmeVel's Backup returns the path of a backup file named after the database, and the file is there.</summary>
    <Fact>
    Public Sub Backup_FileExistsAtReturnedPath()
        Dim sCS = NewSystemDatabase("bak")
        elmeVel.modGlobal.ConnectionString = sCS
        Dim sPath = elmeVel.modGlobal.Backup(elmeVel.modGlobal.ConnectionString)

        Assert.StartsWith(New SqlConnectionStringBuilder(sCS).InitialCatalog & "_", Path.GetFileName(sPath))
        Assert.EndsWith(".BAK", sPath)
        Assert.True(File.Exists(sPath), sPath)
        Assert.True(New FileInfo(sPath).Length > 0)
    End Sub

    ''' <summary>
    ''' elmeVel's database lists, on the Backup and the Restore tab, are read from the server each time they
    ''' open, and each read gives its connection back: more openings than a connection pool holds (100) all list.
    ''' </summary>
    <Fact>
    Public Sub Utility_DatabaseListsOpenedOften_EachGivesItsConnectionBack()
        Dim sDB = New SqlConnectionStringBuilder(NewSystemDatabase("util")).InitialCatalog
        Using frm As New elmeVel.frmUtility
            For Each ctlServer In {frm.cmbServerNameBackup, frm.cmbServerNameRestore}
                ctlServer.Text = "localhost," & TestServer.Port
            Next
            frm.txtUserNameBackup.Text = "sa"
            frm.txtUserPwdBackup.Text = "elviRen"
            frm.txtUserNameRestore.Text = "sa"
            frm.txtUserPwdRestore.Text = "elviRen"
            For i = 0 To 100
                CallPrivate(frm, "cmbDBNameBackup_DropDown", frm.cmbDBNameBackup, EventArgs.Empty)
                CallPrivate(frm, "cmbDBNameRestore_DropDown", frm.cmbDBNameRestore, EventArgs.Empty)
            Next
            For Each cmbList In {frm.cmbDBNameBackup, frm.cmbDBNameRestore}
                Assert.Contains(sDB, CType(cmbList.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("NAME").ToString))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A backup restored over its database brings back a row changed after the backup. RestoreDB picks the
    ''' file with a dialog and reports with a message box, so the test calls what it runs on the picked file.
    ''' </summary>
    <Fact>
    Public Sub Restore_GivenFile_RowChangedAfterBackupIsBack()
        Dim sCS = NewSystemDatabase("restore")
        Dim objConfig As New SysConfig With {.ConnectionString = sCS, .CompName = "Before"}
        objConfig.SaveSysConfig()
        Dim objCommon As New Common
        Dim sPath = objCommon.Backup(sCS)
        objConfig.CompName = "After"
        objConfig.SaveSysConfig()
        Assert.Equal("After", CompanyName(sCS))

        Common.ConnectionString = sCS
        Assert.True(CBool(CallPrivate(objCommon, "RestoreDBFile", Common.ConnectionString, New SqlConnectionStringBuilder(sCS).InitialCatalog, sPath)))
        Assert.Equal("Before", CompanyName(sCS))
    End Sub

    ''' <summary>
    ''' Update program: the files of the picked folder replace the program's, each old one kept as .old.
    ''' UpdateProgram asks for the folder with a dialog, so the test calls the copy it runs on the folder.
    ''' </summary>
    <Fact>
    Public Sub UpdateProgram_CopiesFolderOverProgramFolder()
        Dim sNew = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "upd" & Guid.NewGuid.ToString("N"))).FullName
        Dim sProgram = Directory.CreateDirectory(Path.Combine(sNew, "program")).FullName
        File.WriteAllText(Path.Combine(sNew, "elviRen.exe"), "new build")
        File.WriteAllText(Path.Combine(sProgram, "elviRen.exe"), "old build")

        CallPrivate(New Common, "CopyProgramFiles", sNew, sProgram)

        Assert.Equal("new build", File.ReadAllText(Path.Combine(sProgram, "elviRen.exe")))
        Assert.Equal("old build", File.ReadAllText(Path.Combine(sProgram, "elviRen.exe.old")))
    End Sub

End Class
