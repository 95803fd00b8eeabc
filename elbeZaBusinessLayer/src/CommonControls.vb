Imports System.Reflection

''' <summary>
''' The members of Common that work on controls and files: combos, the generated project menu, the
''' generated data entry and report option controls, backup, restore and the program update. This
''' library cannot see the program's form types, so the handlers are found by name on the form that
''' is passed in (MenuClick, CTLKeyPress, CTLValidating, CTLGotFocus, CTLLostFocus, CTLBrowsing).
''' </summary>
Partial Public Class Common

    Private Shared m_ConnectionString As String = ""

    ' Layout of the generated controls: top of the first row, space between rows, left edge of the
    ' captions, and left edge of the inputs unless a caption is wider.
    Private Const FIRST_TOP As Integer = 30
    Private Const ROW_SPACE As Integer = 6
    Private Const CAPTION_LEFT As Integer = 15
    Private Const INPUT_LEFT As Integer = 180

#Region "Connection"
    ''' <summary>
    ''' The program's connection string, shared by every Common: RestoreDB, which is given none,
    ''' restores through it (connected to master on that server). In elviRen frmLogin sets it.
    ''' </summary>
    Public Shared Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property
#End Region

#Region "Combo"
    ''' <summary>
    ''' Binds the combo to the rows of sSQL: SelectedValue gives the sValueMember column and the text
    ''' the sDisplayMember column. Nothing is left selected; callers pick the first entry themselves.
    ''' </summary>
    Public Sub LoadCombo(ByVal sConnectionString As String, ByVal sSQL As String, ByVal cmbCombo As ComboBox, _
                         ByVal sValueMember As String, ByVal sDisplayMember As String)
        Dim dtData As DataTable

        dtData = RunText(sConnectionString, sSQL)

        ' The members are set before the source, so SelectedValue is never a whole row.
        cmbCombo.DisplayMember = sDisplayMember
        cmbCombo.ValueMember = sValueMember
        cmbCombo.DataSource = dtData
        cmbCombo.SelectedIndex = -1
    End Sub
#End Region

#Region "Menu"
    ''' <summary>
    ''' Builds the project's menu into mnuMain (a new MainMenu when it is Nothing, handed back to the
    ''' caller) and shows it on frm: the menus of tblMenus with their sub menus under their parent,
    ''' then "Internal Messaging" (Tag "M") and "Close Project" (Tag "C"). Tags of the project's menus
    ''' are their MNUID. Unless IsAdmin or IsFullRight is set, only the menus whose SHOW_YN is set for
    ''' lUID in tblUserRights are shown (with the parents that lead to them); IsDisable greys them out.
    ''' Each item's Click goes to frm's Public MenuClick(sender, e). With bPreview (the menu designer)
    ''' every menu is shown and nothing is wired.
    ''' </summary>
    Public Sub LoadMenu(ByVal sConnectionString As String, ByRef mnuMain As MainMenu, ByVal lPrjID As Long, _
                        ByVal frm As Form, ByVal bPreview As Boolean, Optional ByVal lUID As Long = 0)
        Dim dtMenus As DataTable
        Dim dtRights As DataTable = Nothing
        Dim miClick As MethodInfo = Nothing
        Dim mnuItem As MenuItem
        Dim drMenu As DataRow

        If mnuMain Is Nothing Then mnuMain = New MainMenu
        mnuMain.MenuItems.Clear()

        dtMenus = RunText(sConnectionString, "SELECT MNUID,MNUNAME,PARENT_ID FROM tblMenus WHERE PRJID=@m_PRJID ORDER BY MNUID", _
                          CreateParam("@m_PRJID", lPrjID))
        If Not (bPreview Or IsAdmin Or IsFullRight) Then
            dtRights = RunText(sConnectionString, "SELECT MNUID FROM tblUserRights WHERE UID=@m_UID AND PRJID=@m_PRJID AND SHOW_YN=1", _
                               CreateParam("@m_UID", lUID), CreateParam("@m_PRJID", lPrjID))
        End If
        If Not bPreview Then miClick = frm.GetType.GetMethod("MenuClick")

        ' A menu is top level when its parent is not one of the project's menus (PARENT_ID NULL).
        For Each drMenu In dtMenus.Rows
            If IsDBNull(drMenu("PARENT_ID")) OrElse dtMenus.Select("MNUID=" & drMenu("PARENT_ID").ToString).Length = 0 Then
                mnuItem = NewMenuItem(drMenu, dtMenus, dtRights, frm, miClick)
                If mnuItem IsNot Nothing Then mnuMain.MenuItems.Add(mnuItem)
            End If
        Next

        mnuItem = New MenuItem("Internal &Messaging")
        mnuItem.Tag = "M"
        WireClick(mnuItem, frm, miClick)
        mnuMain.MenuItems.Add(mnuItem)

        mnuItem = New MenuItem("&Close Project")
        mnuItem.Tag = "C"
        WireClick(mnuItem, frm, miClick)
        mnuMain.MenuItems.Add(mnuItem)

        frm.Menu = mnuMain
    End Sub

    ''' <summary>
    ''' Rebuilds the menu after a menu has been saved in the menu designer; the same as LoadMenu.
    ''' </summary>
    Public Sub LoadMenuFromMenu(ByVal sConnectionString As String, ByRef mnuMain As MainMenu, ByVal lPrjID As Long, _
                                ByVal frm As Form, ByVal bPreview As Boolean)
        LoadMenu(sConnectionString, mnuMain, lPrjID, frm, bPreview)
        ' An MDI child's menu is shown merged into its parent's. Mono makes that merged copy once,
        ' so it is filled again here; otherwise the saved menu would not show until the form reopens.
        If frm.MergedMenu IsNot Nothing AndAlso frm.MergedMenu IsNot mnuMain Then
            frm.MergedMenu.MenuItems.Clear()
            If frm.MdiParent.Menu IsNot Nothing Then frm.MergedMenu.MergeMenu(frm.MdiParent.Menu)
            frm.MergedMenu.MergeMenu(mnuMain)
        End If
    End Sub

    ''' <summary>
    ''' The item of one menu row with its sub menus, or Nothing when the user may see neither the menu
    ''' nor any of its sub menus.
    ''' </summary>
    Private Function NewMenuItem(ByVal drMenu As DataRow, ByVal dtMenus As DataTable, ByVal dtRights As DataTable, _
                                 ByVal frm As Form, ByVal miClick As MethodInfo) As MenuItem
        Dim mnuItem As New MenuItem(drMenu("MNUNAME").ToString)
        Dim mnuSub As MenuItem
        Dim sMnuID As String = drMenu("MNUID").ToString

        ' A String Tag: MenuClick compares it with "C" and "M" and reads it with Val.
        mnuItem.Tag = sMnuID
        For Each drSub As DataRow In dtMenus.Select("PARENT_ID=" & sMnuID, "MNUID")
            mnuSub = NewMenuItem(drSub, dtMenus, dtRights, frm, miClick)
            If mnuSub IsNot Nothing Then mnuItem.MenuItems.Add(mnuSub)
        Next
        If dtRights IsNot Nothing AndAlso mnuItem.MenuItems.Count = 0 Then
            If dtRights.Select("MNUID=" & sMnuID).Length = 0 Then Return Nothing
        End If
        mnuItem.Enabled = Not IsDisable
        WireClick(mnuItem, frm, miClick)
        Return mnuItem
    End Function

    Private Sub WireClick(ByVal mnuItem As MenuItem, ByVal frm As Form, ByVal miClick As MethodInfo)
        If miClick Is Nothing Then Exit Sub
        AddHandler mnuItem.Click, CType([Delegate].CreateDelegate(GetType(EventHandler), frm, miClick), EventHandler)
    End Sub
#End Region

#Region "Generated controls"
    ''' <summary>
    ''' Creates on frm (directly in frm.Controls) one input per field of table tblID, in tblFields ID
    ''' order: a TextBox for Number, Decimal and Text, a DateTimePicker with a check box for DateTime, a
    ''' CheckBox for Yes/No, and for Image a PictureBox, a Label that holds the chosen file's path and a
    ''' browse Button. Every input's Tag is its FLD_NAME and the next control in tab order is its caption
    ''' Label (FLD_DESC); a red "*" follows a required field. HIDE_YN hides a field, DISABLE_YN disables
    ''' it. Last comes the hidden TextBox of the record key (Tag "ID") with its hidden caption. Inputs
    ''' get KeyPress, Validating, GotFocus and LostFocus wired to frm's CTLKeyPress, CTLValidating,
    ''' CTLGotFocus and CTLLostFocus, the browse Button's Click to CTLBrowsing. sLastDate (the licence
    ''' end date) is not needed to build the controls.
    ''' </summary>
    Public Sub LoadControls(ByVal sConnectionString As String, ByVal frm As Form, ByVal sLastDate As String)
        Dim dtFields As DataTable
        Dim ctlInput As Control
        Dim lblCaption As Label
        Dim cmdBrowse As Button
        Dim iInputLeft As Integer
        Dim iTop As Integer = FIRST_TOP
        Dim iTab As Integer = 1
        Dim sFldName As String
        Dim sCaption As String
        Dim bVisible As Boolean

        dtFields = RunText(sConnectionString, "SELECT * FROM tblFields WHERE TBLID=@m_TBLID ORDER BY ID", CreateParam("@m_TBLID", tblID))
        iInputLeft = InputLeft(dtFields, "FLD_DESC", "FLD_NAME", frm.Font)

        frm.SuspendLayout()
        For Each drField As DataRow In dtFields.Rows
            sFldName = drField("FLD_NAME").ToString
            sCaption = drField("FLD_DESC").ToString
            If sCaption.Trim = "" Then sCaption = sFldName
            bVisible = Not (drField("HIDE_YN").ToString.ToUpper = "TRUE")

            Select Case drField("DATA_TYPE").ToString.ToUpper
                Case "DATETIME"
                    ctlInput = NewDatePicker("dtp" & sFldName)
                    CType(ctlInput, DateTimePicker).ShowCheckBox = True
                Case "YES/NO"
                    ctlInput = NewCheckBox("chk" & sFldName)
                Case "IMAGE"
                    ctlInput = New PictureBox
                    ctlInput.Name = "pic" & sFldName
                    ctlInput.Size = New Size(150, 120)
                    CType(ctlInput, PictureBox).BorderStyle = BorderStyle.FixedSingle
                    CType(ctlInput, PictureBox).BackgroundImageLayout = ImageLayout.Stretch
                Case Else
                    ctlInput = NewTextBox("txt" & sFldName, drField("DATA_TYPE").ToString.ToUpper)
            End Select
            ctlInput.Tag = sFldName
            ctlInput.Location = New Point(iInputLeft, iTop)
            ctlInput.TabIndex = iTab
            ctlInput.Visible = bVisible
            ctlInput.Enabled = Not (drField("DISABLE_YN").ToString.ToUpper = "TRUE")
            frm.Controls.Add(ctlInput)

            lblCaption = NewCaption("lbl" & sFldName, sCaption, iTop, iTab + 1)
            lblCaption.Visible = bVisible
            frm.Controls.Add(lblCaption)
            iTab = iTab + 2

            If TypeOf ctlInput Is PictureBox Then
                ' The caption holds the chosen file's path (CTLBrowsing, GoSave), so it starts empty.
                lblCaption.Tag = ""
                cmdBrowse = New Button
                cmdBrowse.Name = "cmd" & sFldName
                cmdBrowse.Text = "&Browse..."
                cmdBrowse.Tag = ""
                cmdBrowse.Location = New Point(ctlInput.Right + 5, iTop)
                cmdBrowse.Size = New Size(86, 25)
                cmdBrowse.TabIndex = iTab
                cmdBrowse.Visible = bVisible
                cmdBrowse.UseVisualStyleBackColor = True
                WireEvent(cmdBrowse, "Click", frm, "CTLBrowsing")
                frm.Controls.Add(cmdBrowse)
                iTab = iTab + 1
            Else
                WireInput(ctlInput, frm)
            End If

            If drField("NBLANK_YN").ToString.ToUpper = "TRUE" Then
                frm.Controls.Add(NewRequiredMark("req" & sFldName, ctlInput.Right + 5, iTop, iTab, bVisible))
                iTab = iTab + 1
            End If

            If bVisible Then iTop = iTop + ctlInput.Height + ROW_SPACE
        Next

        ' The record key is read by its Tag; it stays hidden so the first visible input is the first field.
        ctlInput = NewTextBox("txtID", "NUMBER")
        ctlInput.Tag = "ID"
        ctlInput.Location = New Point(iInputLeft, iTop)
        ctlInput.TabIndex = iTab
        ctlInput.Visible = False
        frm.Controls.Add(ctlInput)
        lblCaption = NewCaption("lblID", "ID", iTop, iTab + 1)
        lblCaption.Visible = False
        frm.Controls.Add(lblCaption)
        frm.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Creates the report options of menu sMenuID inside frm's Public pnlPanel: one input per row of
    ''' spGetMnuParameters, a TextBox for Number, Decimal and Text, a DateTimePicker for DateTime and a
    ''' CheckBox for Yes/No, each followed in tab order by its caption Label (PRM_DESC). The Tag of an
    ''' input is its PRM_NAME ("@m_..."), the name of the report procedure's parameter. KeyPress,
    ''' Validating, GotFocus and LostFocus go to frm's CTLKeyPress, CTLValidating, CTLGotFocus and
    ''' CTLLostFocus.
    ''' </summary>
    Public Sub LoadOptionControls(ByVal sConnectionString As String, ByVal frm As Form, ByVal sMenuID As String)
        Dim dtParams As DataTable
        Dim pnlPanel As Panel
        Dim ctlInput As Control
        Dim iInputLeft As Integer
        Dim iTop As Integer = 10
        Dim iTab As Integer = 0
        Dim sPrmName As String
        Dim sCaption As String

        pnlPanel = CObj(frm).pnlPanel
        dtParams = RunText(sConnectionString, "EXEC spGetMnuParameters @MenuID", CreateParam("@MenuID", sMenuID))
        iInputLeft = InputLeft(dtParams, "PRM_DESC", "PRM_NAME", frm.Font) - 5

        pnlPanel.SuspendLayout()
        For Each drParam As DataRow In dtParams.Rows
            sPrmName = drParam("PRM_NAME").ToString
            ' A report without parameters still gives one row (its procedure and source), with no name.
            If sPrmName.Trim = "" Then Continue For
            sCaption = drParam("PRM_DESC").ToString
            If sCaption.Trim = "" Then sCaption = sPrmName

            Select Case drParam("PRM_TYPE").ToString.ToUpper
                Case "DATETIME"
                    ctlInput = NewDatePicker("dtp" & sPrmName.Replace("@", ""))
                Case "YES/NO"
                    ctlInput = NewCheckBox("chk" & sPrmName.Replace("@", ""))
                Case Else
                    ctlInput = NewTextBox("txt" & sPrmName.Replace("@", ""), drParam("PRM_TYPE").ToString.ToUpper)
            End Select
            ctlInput.Tag = sPrmName
            ctlInput.Location = New Point(iInputLeft, iTop)
            ctlInput.TabIndex = iTab
            pnlPanel.Controls.Add(ctlInput)
            pnlPanel.Controls.Add(NewCaption("lbl" & sPrmName.Replace("@", ""), sCaption, iTop, iTab + 1, CAPTION_LEFT - 5))
            WireInput(ctlInput, frm)

            iTab = iTab + 2
            iTop = iTop + ctlInput.Height + ROW_SPACE
        Next
        pnlPanel.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Left edge of the inputs: INPUT_LEFT, or further right when a caption is wider.
    ''' </summary>
    Private Function InputLeft(ByVal dtRows As DataTable, ByVal sCaptionCol As String, ByVal sNameCol As String, ByVal fntForm As Font) As Integer
        Dim iLeft As Integer = INPUT_LEFT
        Dim sCaption As String

        For Each drRow As DataRow In dtRows.Rows
            sCaption = drRow(sCaptionCol).ToString
            If sCaption.Trim = "" Then sCaption = drRow(sNameCol).ToString
            iLeft = Math.Max(iLeft, CAPTION_LEFT + TextRenderer.MeasureText(sCaption, fntForm).Width + 20)
        Next
        Return iLeft
    End Function

    Private Function NewTextBox(ByVal sName As String, ByVal sDataType As String) As TextBox
        Dim txtInput As New TextBox

        txtInput.Name = sName
        If sDataType = "TEXT" Then
            txtInput.Size = New Size(300, 20)
            ' Text fields are VARCHAR(1000) columns.
            txtInput.MaxLength = 1000
        Else
            txtInput.Size = New Size(150, 20)
            txtInput.TextAlign = HorizontalAlignment.Right
        End If
        Return txtInput
    End Function

    Private Function NewDatePicker(ByVal sName As String) As DateTimePicker
        Dim dtpInput As New DateTimePicker

        dtpInput.Name = sName
        dtpInput.Format = DateTimePickerFormat.Custom
        dtpInput.CustomFormat = "dd/MMM/yyyy"
        dtpInput.Size = New Size(150, 20)
        Return dtpInput
    End Function

    Private Function NewCheckBox(ByVal sName As String) As CheckBox
        Dim chkInput As New CheckBox

        chkInput.Name = sName
        chkInput.Text = ""
        chkInput.Size = New Size(20, 20)
        chkInput.BackColor = Color.Transparent
        Return chkInput
    End Function

    Private Function NewCaption(ByVal sName As String, ByVal sText As String, ByVal iTop As Integer, ByVal iTab As Integer, _
                                Optional ByVal iLeft As Integer = CAPTION_LEFT) As Label
        Dim lblCaption As New Label

        lblCaption.Name = sName
        lblCaption.Text = sText
        lblCaption.AutoSize = True
        lblCaption.BackColor = Color.Transparent
        lblCaption.Location = New Point(iLeft, iTop + 3)
        lblCaption.TabIndex = iTab
        Return lblCaption
    End Function

    ''' <summary>
    ''' The red "*" beside a required field, as in the form's "* Required Field" note.
    ''' </summary>
    Private Function NewRequiredMark(ByVal sName As String, ByVal iLeft As Integer, ByVal iTop As Integer, _
                                     ByVal iTab As Integer, ByVal bVisible As Boolean) As Label
        Dim lblMark As Label = NewCaption(sName, "*", iTop, iTab, iLeft)

        lblMark.ForeColor = Color.Red
        lblMark.Font = New Font("Times New Roman", 12.0!, FontStyle.Bold)
        lblMark.Location = New Point(iLeft, iTop)
        lblMark.Visible = bVisible
        Return lblMark
    End Function

    Private Sub WireInput(ByVal ctlInput As Control, ByVal frm As Form)
        WireEvent(ctlInput, "KeyPress", frm, "CTLKeyPress")
        WireEvent(ctlInput, "Validating", frm, "CTLValidating")
        WireEvent(ctlInput, "GotFocus", frm, "CTLGotFocus")
        WireEvent(ctlInput, "LostFocus", frm, "CTLLostFocus")
    End Sub

    ''' <summary>
    ''' Adds frm's Public sub sHandler as handler of the control's event sEvent; nothing when the form
    ''' has no such sub.
    ''' </summary>
    Private Sub WireEvent(ByVal ctlSource As Control, ByVal sEvent As String, ByVal frm As Form, ByVal sHandler As String)
        Dim miHandler As MethodInfo = frm.GetType.GetMethod(sHandler)
        Dim eiEvent As EventInfo = ctlSource.GetType.GetEvent(sEvent)

        If miHandler Is Nothing Then Exit Sub
        eiEvent.AddEventHandler(ctlSource, [Delegate].CreateDelegate(eiEvent.EventHandlerType, frm, miHandler))
    End Sub
#End Region

#Region "Backup, restore and update"
    ''' <summary>
    ''' Backs the database of the connection up on its server (spELBEZABackup, into the server's
    ''' backup folder, as &lt;database&gt;_&lt;yyyyMMddHHmmss&gt;.BAK) and returns the backup file's path
    ''' on the server; "" when it failed (the data layer has shown the error).
    ''' </summary>
    Public Function Backup(ByVal sConnectionString As String) As String
        Dim dtPath As DataTable
        Dim sFileName As String

        sFileName = New SqlConnectionStringBuilder(sConnectionString).InitialCatalog & "_" & Format(Now, "yyyyMMddHHmmss") & ".BAK"
        dtPath = RunProcedure(sConnectionString, "spELBEZABackup", CreateParam("@m_FILE_NAME", sFileName))
        If dtPath.Rows.Count = 0 Then Return ""
        Return dtPath.Rows(0)("BACKUP_PATH").ToString
    End Function

    ''' <summary>
    ''' Lets the user pick a backup file with dlgOpen and restores it over database sDBName, on the
    ''' server of ConnectionString (sServerName names the same server). bFlag changes nothing.
    ''' </summary>
    Public Sub RestoreDB(ByVal dlgOpen As OpenFileDialog, ByVal sDBName As String, ByVal sServerName As String, _
                         Optional ByVal bFlag As Boolean = False)
        dlgOpen.Title = "Select Backup File"
        dlgOpen.Filter = "Backup Files (*.BAK)|*.BAK|All Files (*.*)|*.*"
        dlgOpen.FileName = ""
        If dlgOpen.ShowDialog <> DialogResult.OK Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        If RestoreDBFile(m_ConnectionString, sDBName, dlgOpen.FileName) Then
            Cursor.Current = Cursors.Default
            MsgBox("Database " & sDBName & " is restored successfully", MsgBoxStyle.Information)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Restores backup file sFile over database sDBName, through a connection to master on the server
    ''' of sConnectionString. True when it worked (otherwise the data layer has shown the error).
    ''' </summary>
    Private Function RestoreDBFile(ByVal sConnectionString As String, ByVal sDBName As String, ByVal sFile As String) As Boolean
        Dim cnBuilder As New SqlConnectionStringBuilder(sConnectionString)
        Dim dtDone As DataTable

        cnBuilder.InitialCatalog = "master"
        ' Idle pooled connections still use the database, and a database in use cannot be restored.
        SqlConnection.ClearAllPools()
        ' The SELECT answers only when the RESTORE raised no error.
        dtDone = RunText(cnBuilder.ConnectionString, "RESTORE DATABASE " & QuoteName(sDBName) & " FROM DISK = @m_FILE_NAME WITH REPLACE; SELECT 1 AS RESTORED", _
                         CreateParam("@m_FILE_NAME", sFile))
        Return dtDone.Rows.Count > 0
    End Function

    ''' <summary>
    ''' Lets the user pick the folder of a newer build with dlgFolder and copies its files over the
    ''' program's folder; bCpy tells whether they were copied. A running program's files cannot be
    ''' overwritten but can be renamed, so each replaced file is kept beside the new one as .old.
    ''' </summary>
    Public Sub UpdateProgram(ByVal dlgFolder As FolderBrowserDialog, ByRef bCpy As Boolean)
        bCpy = False
        dlgFolder.Description = "Select the folder of the new program files"
        If dlgFolder.ShowDialog <> DialogResult.OK Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        Try
            CopyProgramFiles(dlgFolder.SelectedPath, Application.StartupPath)
            bCpy = True
            Cursor.Current = Cursors.Default
            MsgBox("Program is updated successfully" & vbCrLf & "Start it again", MsgBoxStyle.Information)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the files of sFolder over sTargetFolder, keeping each replaced file as .old.
    ''' </summary>
    Private Sub CopyProgramFiles(ByVal sFolder As String, ByVal sTargetFolder As String)
        Dim sTarget As String

        For Each sFile As String In Directory.GetFiles(sFolder)
            sTarget = Path.Combine(sTargetFolder, Path.GetFileName(sFile))
            File.Copy(sFile, sTarget & ".new", True)
            If File.Exists(sTarget) Then
                If File.Exists(sTarget & ".old") Then File.Delete(sTarget & ".old")
                File.Move(sTarget, sTarget & ".old")
            End If
            File.Move(sTarget & ".new", sTarget)
        Next
    End Sub
#End Region

End Class
