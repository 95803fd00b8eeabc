' Main MDI window of the application. After a splash screen and a login, it lets the user pick a
' project from tblProjects and then either builds that project's dynamic menu or shows the
' management menu strip. The toolbar buttons pass record commands (navigate, add, edit, save,
' cancel, find, delete, close) by late binding to whichever MDI child is active, so each child
' must expose the matching Go... method. Items on the dynamic menu all go through MenuClick, where
' the item's Tag picks one of three actions: close the project, open messages, or open a form
' described by a tblMenus row. Project state is held in gProjectID and bPrjClose, which are
' declared outside this class. Project selection and SetZeroValue keep them in step.
Imports elbeZa.DataLayer
Imports elbeZa.BusinessLayer

Public Class frmMain

#Region "Declaration of Variables"
    ''' <summary>
    ''' Created in frmMain_Load only after a successful login. OpenFile, MenuClick, backup, restore
    ''' and update all use it, so it stays Nothing if login fails.
    ''' </summary>
    Dim objCommon As Common
#End Region


    Public Sub ShowForm()
        Me.Show()
    End Sub

    ' Create the Main Menu object.
    Dim mnuDynamic As New MainMenu()

    ' Track the number of new windows created.
    Private m_ChildFormNumber As Integer

    ''' <summary>
    ''' Each call creates a blank child captioned from m_ChildFormNumber. The counter only grows and
    ''' is never lowered when a window closes, so numbers are not reused: the third call gives
    ''' "Window 3" even if the first two windows were closed.
    ''' </summary>
    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs)
        ' Create a new instance of the form to be created.
        Dim ChildForm As New System.Windows.Forms.Form

        ' Set the Parent Form of the Child window.
        ChildForm.MdiParent = Me

        ' Increment the counter
        m_ChildFormNumber += 1

        ' Set the Caption to the current number of child forms opened.
        ChildForm.Text = "Window " & m_ChildFormNumber
        ChildForm.Show()
    End Sub
    ''' <summary>
    ''' Opening a project takes four steps: let the user pick a project, record its ID, close the
    ''' old project's windows, then rebuild mnuDynamic for the new project and the current user's
    ''' rights.
    ''' </summary>
    Private Sub OpenFile(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpen.Click
        Dim bRecSelected As Boolean = False
        Dim strRec As String = ""
        Dim strPrjName As String = ""
        Dim parameters(0) As SqlClient.SqlParameter

        bPrjClose = False '16/08/2008
        Dim strSql As String = "SELECT prjID,prjDesc AS [Project Name] FROM tblProjects ORDER BY prjDesc"
        ' The whole SELECT is passed as the @m_SQL value for the stored procedure spRunQuery,
        ' which frmHelp receives by name along with the connection string.
        parameters(0) = New SqlClient.SqlParameter("@m_SQL", strSql)

        frmHelp.ShowForm(gConnectionString, "spRunQuery", bRecSelected, strRec, 0, parameters, 0, -1, -1, -1, -1, strPrjName, 1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "")
        ' After the picker, bRecSelected decides whether to go on, strRec is read as the chosen
        ' prjID and strPrjName becomes part of the caption. If nothing was picked, the previous
        ' project and menus stay as they were.
        If bRecSelected = False Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' Val reads the leading number and yields 0 for text without one. For example, strRec "42"
        ' gives gProjectID 42.
        gProjectID = CLng(Val(strRec))
        Me.Text = "elviRen - " + strPrjName
        ' Children of the previous project are closed before the menu is rebuilt, so no open form
        ' keeps working against the old project ID.
        Call CloseMDIChilds()
        mnuStripLoad.Visible = False

        '---------------------------------------------------
        'Load Manage PROJECT
        '---------------------------------------------------
        mnuStripManage.Visible = False

        ' The user's admin, full-right and disabled flags are copied onto objCommon before
        ' LoadMenu runs, so they are already set when it builds the menu for gProjectID and the
        ' user's UID.
        objCommon.IsAdmin = CurrentUser.IsAdmin
        objCommon.IsFullRight = CurrentUser.IsFullRight
        objCommon.IsDisable = CurrentUser.IsDisable
        objCommon.LoadMenu(gConnectionString, mnuDynamic, gProjectID, Me, False, CurrentUser.UID)

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim saveFileDialog As New SaveFileDialog
        saveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        saveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"

        If (saveFileDialog.ShowDialog(Me) = DialogResult.OK) Then
            Dim filename As String = saveFileDialog.FileName
        End If
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Close all child forms of the parent.
        Dim ChildForm As System.Windows.Forms.Form
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmSplash.Close()

        ' Asks every running process named "hh" to close its main window, not only those started
        ' from this form. CloseMainWindow only posts a close request and does not wait.
        Dim hhProcess As Process() = Process.GetProcessesByName("hh")
        For Each hh As Process In hhProcess
            hh.CloseMainWindow()
        Next

    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pnlOperations.Visible = False
        stsActionLabel.Text = ""

        ' The splash is modal, so the login dialog appears only after the splash is dismissed.
        frmSplash.ShowDialog()

        Dim bLogin As Boolean
        Dim objLogin As New frmLogin
        objLogin.ShowForm(bLogin)
        ' When login fails, the method returns before objCommon is created and before the menus
        ' and panel are set up.
        If bLogin = False Then Exit Sub
        stsUserLabel.Text = "User : " + CurrentUser.FullName
        objCommon = New Common
        Cursor.Current = Cursors.WaitCursor
        Call Main()

        ' SaveSetting stores both paths in the registry under the application title and a
        ' "Properties" section.
        SaveSetting(My.Application.Info.Title, "Properties", "ApplicationPath", gAppPath)
        SaveSetting(My.Application.Info.Title, "Properties", "SystemPath", gSystemPath)

        ' The operations panel is shown only when the program is not an expired version. It reuses
        ' the form's background image so it blends in.
        pnlOperations.Visible = Not ProgramInfo.IsExpireVersion
        pnlOperations.BackgroundImage = Me.BackgroundImage
        ' Only admins see the Tools menu. The load strip starts visible and the manage strip
        ' hidden, until a project is opened or managed.
        mnuTools.Visible = CurrentUser.IsAdmin
        mnuStripLoad.Visible = True
        mnuStripManage.Visible = False
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmMain_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

    End Sub

    Private Sub frmMain_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        Cursor.Current = Cursors.WaitCursor
        Call ShowMdiChild(frmProject, Me, False, True, False, False)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmMain_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll

    End Sub

#Region "COMMAND BUTTON"
#Region "NAVIGATION BUTTON"
    '***************************************
    ' **     Prev Click            *
    ' ***************************************
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        ' U is Object, so the call is late bound: any active child works if it has a public
        ' GoBack, otherwise the call fails at run time. Every navigation button below follows the
        ' same pattern.
        Dim U As Object
        U = Me.ActiveMdiChild              'AssignACTIVE CHILD FORM
        If U Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        U.GoBack()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor
        Call ShowMdiChild(frmMenu, Me, False, True, False, False)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim U As Object
        U = Me.ActiveMdiChild              'AssignACTIVE CHILD FORM
        If U Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        U.GoNext()
        Cursor.Current = Cursors.Default
    End Sub
    '***************************************
    '**   Add Click                       *
    '***************************************
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim U As Object
        U = Me.ActiveMdiChild             'ASSIGN ACTIVE CHILD FORM OBJECT
        If U Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        ' The button captions serve as the mode flag. "&Add New" with "&Edit" means idle, and
        ' "&Save" with "&Cancel" means a record is being added or edited. Changing these caption
        ' strings anywhere breaks the comparisons here and in cmdEdit_Click.
        If cmdAdd.Text = "&Add New" Then
            cmdAdd.Text = "&Save"
            cmdEdit.Text = "&Cancel"
            ' SetStatus gets 1 when adding, 2 when editing, and 0 when back to idle.
            Call SetStatus(1)
            U.GoAdd()
        Else
            ' The captions go back to idle only if GoSave returns True. On False the buttons stay
            ' on Save and Cancel, so the user can correct the record or cancel.
            If U.GoSave() Then
                cmdAdd.Text = "&Add New"
                cmdEdit.Text = "&Edit"
                Call SetStatus(0)
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub
    '***************************************
    '** Edit/Cancel Click                 * 
    '***************************************
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Dim U As Object
        U = Me.ActiveMdiChild              'Assign ACTIVE CHILD FORM OBJECT
        If U Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        ' "&Edit" starts editing. Any other caption means the button reads "&Cancel", which drops
        ' the pending add or edit through GoCancel.
        If cmdEdit.Text = "&Edit" Then
            ' A project described as "elviRen ERP" is blocked from editing in the project form.
            If U.Name.ToString = "frmProject" And frmProject.txtPrjDesc.Text = "elviRen ERP" Then
                MsgBox("Can't edit", MsgBoxStyle.Information)
            Else
                cmdAdd.Text = "&Save"
                cmdEdit.Text = "&Cancel"
                U.GoEdit()
                Call SetStatus(2)
            End If
        Else
            cmdAdd.Text = "&Add New"
            cmdEdit.Text = "&Edit"
            U.GoCancel()
            Call SetStatus(0)
        End If
        Cursor.Current = Cursors.Default
    End Sub
    '***************************************
    '** Find Click                        *
    '***************************************
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Dim U As Object
        U = Me.ActiveMdiChild              'Assign ACTIVE CHILD FORM OBJECT
        If U Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        U.GoFind()
        Cursor.Current = Cursors.Default
    End Sub
    '***************************************
    '** Delete Click                      *
    '***************************************
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim U As Object

        U = Me.ActiveMdiChild       'Assign ACTIVE CHILD FORM OBJECT
        If U Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        U.GoDelete()
        Cursor.Current = Cursors.Default
    End Sub
    '***************************************
    '** Close Click                      *
    '***************************************
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Dim U As Object
        U = Me.ActiveMdiChild       'Assign ACTIVE CHILD FORM OBJECT
        If U Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        U.GoClose()
        Cursor.Current = Cursors.Default
    End Sub

    '***************************************
    '** First Button Clicked             *
    '***************************************
    Private Sub cmdFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFirst.Click
        Dim U As Object
        U = Me.ActiveMdiChild       'Assign ACTIVE CHILD FORM OBJECT
        If U Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        U.GoFirst()
        Cursor.Current = Cursors.Default
    End Sub
    '***************************************
    '** Last Button Clicked             *
    '***************************************
    Private Sub cmdLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLast.Click
        Dim U As Object
        U = Me.ActiveMdiChild       'Assign ACTIVE CHILD FORM OBJECT
        If U Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        U.GoLast()
        Cursor.Current = Cursors.Default
    End Sub
#End Region    'NAVIGATION BUTTON
#End Region

    ''' <summary>
    ''' Uses the same project picker as OpenFile, but shows the manage strip instead of loading the
    ''' dynamic menu, and leaves bPrjClose as it was.
    ''' </summary>
    Private Sub mnuManage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManage.Click
        Dim bRecSelected As Boolean = False
        Dim strRec As String = ""
        Dim strPrjName As String = ""
        Dim parameters(0) As SqlClient.SqlParameter

        Dim strSql As String = "SELECT prjID,prjDesc AS [Project Name] FROM tblProjects ORDER BY prjDesc"
        parameters(0) = New SqlClient.SqlParameter("@m_SQL", strSql)

        frmHelp.ShowForm(gConnectionString, "spRunQuery", bRecSelected, strRec, 0, parameters, 0, -1, -1, -1, -1, strPrjName, 1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "")
        If bRecSelected = False Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        ' Same parsing as in OpenFile. A picked row "7" sets gProjectID to 7.
        gProjectID = CLng(Val(strRec))
        Me.Text = "elviRen - " + strPrjName
        Call CloseMDIChilds()
        mnuStripLoad.Visible = False
        mnuStripManage.Visible = True
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Leaves project management: clears the project state, resets the caption and closes all
    ''' children before the load strip returns.
    ''' </summary>
    Private Sub mnuCloseMNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseMNG.Click
        SetZeroValue()

        Me.Text = "elviRen"
        Call CloseMDIChilds()
        mnuStripLoad.Visible = True
        mnuStripManage.Visible = False

    End Sub
    ''' <summary>
    ''' Shared by mnuCloseMNG_Click and the "C" branch of MenuClick. A gProjectID of 0 together with
    ''' bPrjClose True marks that no project is open.
    ''' </summary>
    Private Sub SetZeroValue()
        gProjectID = 0
        bPrjClose = True    '16/08/2008
    End Sub
    ''' <summary>
    ''' Public so that other code can clear the workspace. Opening, managing and closing a project
    ''' all call it before switching state.
    ''' </summary>
    Public Sub CloseMDIChilds()
        Dim ChildForm As System.Windows.Forms.Form
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub mnuTableMNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableMNG.Click
        Call ShowMdiChild(frmTable, Me, False, True, False, False)

    End Sub

    Private Sub MenuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMenuMNG.Click
        Call ShowMdiChild(frmMenu, Me, False, True, False, False)

    End Sub
    ''' <summary>
    ''' Handler for the dynamic menu items. The sender's Tag holds either a letter command or a
    ''' numeric tblMenus ID.
    ''' </summary>
    Public Sub MenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Tag "C" closes the project, and its items are cleared from mnuDynamic. Tag "M" opens the
        ' internal messages child. Any other Tag is treated as a menu ID.
        If sender.tag = "C" Then
            Cursor.Current = Cursors.WaitCursor
            SetZeroValue()
            Me.Text = "elviRen"
            Call CloseMDIChilds()
            mnuDynamic.MenuItems.Clear()
            mnuDynamic = Nothing
            mnuStripManage.Visible = False
            mnuStripLoad.Visible = True
            Cursor.Current = Cursors.Default

            Exit Sub
        ElseIf sender.TAG = "M" Then
            Call ShowMdiChild(frmIntMsg, Me, False, False, False, False)
            Exit Sub
        End If

        ' Val turns the Tag into the number placed in the query. For example, Tag "17" gives
        ' MNUID=17, and a non-numeric Tag gives 0.
        objCommon.SQLQuery = "SELECT * FROM TBLMENUS WHERE MNUID=" & Val(sender.tag)

        Dim rsTemp As DataTable = objCommon.GetData(gConnectionString)
        Dim oForm As Object
        Dim lpos As Integer
        Dim tmpName As String

        ' Rows(0) requires the query to return a row. The first letter of RPT_DE, in upper case,
        ' picks the form type: "D" opens data entry and "R" opens list options. Any other letter,
        ' or an empty value, opens nothing.
        Select Case LeftString(rsTemp.Rows(0)("RPT_DE").ToString, 1).ToUpper
            Case "D"
                oForm = New frmDataEntry
                ' Child forms are named "FORM" plus the Tag, so FormLoaded can find a form opened
                ' earlier from the same item. When it returns True, that branch only focuses
                ' oForm.
                If FormLoaded("FORM" & sender.tag, oForm) Then
                    oForm.focus()
                Else
                    tmpName = sender.Text
                    ' The loop strips menu mnemonic markers from the caption. The For bound is
                    ' evaluated once, but removing a character shortens tmpName, so the check on
                    ' the next line stops the loop from reading past the end. A lone "&" is
                    ' removed, and a doubled "&&" is skipped as a pair.
                    For lpos = 0 To tmpName.Length - 1
                        If lpos > tmpName.Length - 1 Then Exit For
                        Dim tmp As Char = tmpName.Chars(lpos)
                        If tmp.ToString = "&" AndAlso lpos < tmpName.Length - 1 Then
                            Dim tmp2 As Char = tmpName.Chars(lpos + 1)
                            If tmp2.ToString <> "&" Then
                                tmpName = LeftString(tmpName, lpos) & tmpName.Substring(lpos + 1)
                            Else
                                lpos = lpos + 1
                            End If
                        End If
                    Next lpos
                    ' Worked example: "&Sales && Stock" loses its first "&" in the loop, leaving
                    ' "Sales && Stock", and this Replace turns it into "Sales & Stock".
                    tmpName = Replace(tmpName, "&&", "&")
                    oForm.Tag = sender.Tag
                    oForm.Text = tmpName
                    oForm.Name = "FORM" & sender.tag
                    If Not oForm.Visible Then
                        ' ShowForm receives the table ID from the tblID column, omits its second
                        ' argument, and gets the numeric menu ID third.
                        oForm.ShowForm(Val(rsTemp.Rows(0)("tblID").ToString), , Val(sender.tag))
                    End If
                End If
            Case "R"
                oForm = New frmListOption
                If FormLoaded("FORM" & sender.tag, oForm) = True Then
                    oForm.focus()
                Else
                    tmpName = sender.Text
                    For lpos = 0 To tmpName.Length - 1
                        If lpos > tmpName.Length - 1 Then Exit For
                        Dim tmp As Char = tmpName.Chars(lpos)
                        If tmp.ToString = "&" AndAlso lpos < tmpName.Length - 1 Then
                            Dim tmp2 As Char = tmpName.Chars(lpos + 1)
                            If tmp2.ToString <> "&" Then
                                tmpName = LeftString(tmpName, lpos) & tmpName.Substring(lpos + 1)
                            Else
                                lpos = lpos + 1
                            End If
                        End If
                    Next lpos
                    tmpName = Replace(tmpName, "&&", "&")
                    oForm.Tag = sender.Tag
                    ' List-option forms get a caption of the form "Select Option for <name>
                    ' ......" and receive only the menu ID.
                    oForm.Text = "Select Option for " & tmpName & " ......"
                    oForm.Name = "FORM" & sender.tag
                    If Not oForm.Visible Then
                        oForm.showform(Val(sender.tag))
                    End If
                End If

        End Select
    End Sub

    Private Sub mnuListMNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListMNG.Click
        Call ShowMdiChild(frmLists, Me, False, True, False, False)

    End Sub

    ''' <summary>
    ''' Moving over the Edit button calls CancelStatus(True) on the active child, and moving over
    ''' the panel calls CancelStatus(False). Each call is late bound, like the toolbar buttons.
    ''' </summary>
    Private Sub cmdEdit_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdEdit.MouseMove
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        Dim U As Object
        U = Me.ActiveMdiChild
        U.CancelStatus(True)
    End Sub

    Private Sub pnlOperations_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlOperations.MouseMove
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        Dim U As Object
        U = Me.ActiveMdiChild
        U.CancelStatus(False)
    End Sub

    Private Sub mnuCusRptMNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCusRptMNG.Click
        Call ShowMdiChild(frmCustomRPT, Me, False, True, False, False)

    End Sub

    Private Sub mnuBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackup.Click
        ' The path returned by Backup is shown together with the server name in upper case. The
        ' message says the backup is on that server machine.
        Dim tmpMsg As String = objCommon.Backup(gConnectionString)
        MsgBox("Backup is created on SERVER : " & ServerInfo.ServerComputer.ToUpper & vbCrLf & "Path of backup is" & vbCrLf & tmpMsg, MsgBoxStyle.Information)
    End Sub

    Private Sub mnuAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddUser.Click
        frmUser.ShowForm(False, False)
    End Sub

    Private Sub mnuChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangePwd.Click
        frmUser.ShowForm(True, False)
    End Sub

    Private Sub mnuIntMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntMsg.Click
        Call ShowMdiChild(frmIntMsg, Me, False, False, False, False)
    End Sub

    Private Sub mnuUsersRights_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUsersRights.Click
        frmRights.ShowForm(False)
    End Sub

    Private Sub mnuIntMsgMng_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntMsgMng.Click
        Call ShowMdiChild(frmIntMsg, Me, False, False, False, False)
    End Sub

    Private Sub UpdateUserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateUserToolStripMenuItem.Click
        frmUpdUser.ShowForm()
    End Sub

    Private Sub mnuSysConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSysConfig.Click
        frmSysConfig.ShowForm()
    End Sub

    Private Sub mnuRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestore.Click
        ' Restore works from a file chosen through dlgOpen, against the database and server named
        ' in ServerInfo.
        objCommon.RestoreDB(dlgOpen, ServerInfo.DatabaseName, ServerInfo.ServerComputer)
    End Sub

    Private Sub tmTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmTimer.Tick
        ' Runs on each timer tick. The format gives a two-digit day, abbreviated month and
        ' four-digit year, then 12-hour time with AM or PM.
        stsDateLabel.Text = Format(Now, "dd/MMM/yyyy hh:mm:ss tt")
    End Sub

    Private Sub mnuUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdate.Click
        Dim bCpy As Boolean
        objCommon.UpdateProgram(dlgFolder, bCpy)
        ' The main form closes as soon as UpdateProgram returns, which ends this session.
        Me.Close()
    End Sub

    Private Sub mnuInsertKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInsertKey.Click
        InsertKey()
    End Sub

    Private Sub mnuPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPurchase.Click
        frmPurchase.ShowForm()
    End Sub

    Private Sub mnuRemoteRD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoteRD.Click
        frmRD.ShowForm()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub mnuServerInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuServerInfo.Click
        frmServer.ShowForm(False)
        ' As the splash's link: the connection follows the server information (Cancel leaves it as it was).
        If ServerInfo.UserName.Trim = "" Then
            gConnectionString = "Data Source=" & ServerInfo.ServerName & ";Initial Catalog=" & ServerInfo.DatabaseName & ";Integrated Security=SSPI;"
        Else
            gConnectionString = "Data Source=" & ServerInfo.ServerName & ";Initial Catalog=" & ServerInfo.DatabaseName & ";User ID=" & ServerInfo.UserName & ";Password=" & ServerInfo.Password & ";"
        End If
        ' ConnectionString is set through the class Common, not through objCommon, so every Common
        ' instance sees it. Keep it equal to gConnectionString.
        Common.ConnectionString = gConnectionString
    End Sub

    Private Sub mnuHowToUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHowToUse.Click
        Try
            ' Shell throws if hh.exe cannot be started. The Catch then opens the file through its
            ' file association. The path is quoted: a folder name may hold spaces.
            Shell("hh.exe """ & gAppPath & "\hlpELBEZA.chm""", AppWinStyle.MaximizedFocus)
        Catch ex As Exception
            Process.Start(gAppPath & "\hlpELBEZA.chm")
        End Try
    End Sub

    Private Sub mnuCreateDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateDemo.Click
        Try
            ' Same fallback as the help item: if hh.exe cannot be started, Process.Start opens the
            ' demo file through its file association.
            Shell("hh.exe """ & gAppPath & "\ELBEZADemo.chm""", AppWinStyle.MaximizedFocus)
        Catch ex As Exception
            Process.Start(gAppPath & "\ELBEZADemo.chm")
        End Try
    End Sub

    Private Sub mnuSQLQueryEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSQLQueryEditor.Click
        Call ShowMdiChild(frmSQL, Me, False, True, False, False)
    End Sub
End Class
