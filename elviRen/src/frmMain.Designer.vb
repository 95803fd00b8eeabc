<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuStripLoad = New System.Windows.Forms.MenuStrip()
        Me.mnuProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuIntMsg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangePwd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserMng = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUsersRights = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateUserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSysConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPurchase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertKey = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuServerInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateDemo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHowToUse = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoteRD = New System.Windows.Forms.ToolStripMenuItem()
        Me.stsStatusBar = New System.Windows.Forms.StatusStrip()
        Me.stsUserLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsDateLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsProgramStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsActionLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlOperations = New System.Windows.Forms.Panel()
        Me.cmdFirst = New System.Windows.Forms.Button()
        Me.cmdLast = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.mnuStripManage = New System.Windows.Forms.MenuStrip()
        Me.mnuProjectMNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseMNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntMsgMng = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResourceMNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableMNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMenuMNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListMNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCusRptMNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.tmTimer = New System.Windows.Forms.Timer(Me.components)
        Me.hlpHelp = New System.Windows.Forms.HelpProvider()
        Me.mnuSQLQueryEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStripLoad.SuspendLayout()
        Me.stsStatusBar.SuspendLayout()
        Me.pnlOperations.SuspendLayout()
        Me.mnuStripManage.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuStripLoad
        '
        Me.mnuStripLoad.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProject, Me.mnuTools, Me.mnuHelp})
        Me.mnuStripLoad.Location = New System.Drawing.Point(0, 0)
        Me.mnuStripLoad.Name = "mnuStripLoad"
        Me.mnuStripLoad.Size = New System.Drawing.Size(1264, 24)
        Me.mnuStripLoad.TabIndex = 5
        Me.mnuStripLoad.Text = "MenuStrip"
        Me.mnuStripLoad.Visible = False
        '
        'mnuProject
        '
        Me.mnuProject.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.ToolStripSeparator5, Me.mnuIntMsg, Me.mnuChangePwd, Me.ToolStripSeparator1, Me.mnuExit})
        Me.mnuProject.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.mnuProject.Name = "mnuProject"
        Me.mnuProject.Size = New System.Drawing.Size(56, 20)
        Me.mnuProject.Text = "&Project"
        '
        'mnuOpen
        '
        Me.mnuOpen.Image = CType(resources.GetObject("mnuOpen.Image"), System.Drawing.Image)
        Me.mnuOpen.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuOpen.Size = New System.Drawing.Size(219, 22)
        Me.mnuOpen.Text = "&Open"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(216, 6)
        '
        'mnuIntMsg
        '
        Me.mnuIntMsg.Image = CType(resources.GetObject("mnuIntMsg.Image"), System.Drawing.Image)
        Me.mnuIntMsg.Name = "mnuIntMsg"
        Me.mnuIntMsg.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.mnuIntMsg.Size = New System.Drawing.Size(219, 22)
        Me.mnuIntMsg.Text = "Internal &Messaging"
        '
        'mnuChangePwd
        '
        Me.mnuChangePwd.BackColor = System.Drawing.SystemColors.Control
        Me.mnuChangePwd.Image = CType(resources.GetObject("mnuChangePwd.Image"), System.Drawing.Image)
        Me.mnuChangePwd.Name = "mnuChangePwd"
        Me.mnuChangePwd.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuChangePwd.Size = New System.Drawing.Size(219, 22)
        Me.mnuChangePwd.Text = "&Change Password"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(216, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuExit.Size = New System.Drawing.Size(219, 22)
        Me.mnuExit.Text = "E&xit"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuManage, Me.mnuBackup, Me.mnuRestore, Me.mnuUserMng, Me.mnuSysConfig, Me.mnuPurchase, Me.mnuInsertKey, Me.mnuServerInfo, Me.mnuUpdate, Me.mnuCreateDemo})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(87, 20)
        Me.mnuTools.Text = "Admin &Tools"
        '
        'mnuNew
        '
        Me.mnuNew.Image = CType(resources.GetObject("mnuNew.Image"), System.Drawing.Image)
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuNew.Size = New System.Drawing.Size(288, 22)
        Me.mnuNew.Text = "&New Project"
        '
        'mnuManage
        '
        Me.mnuManage.Image = CType(resources.GetObject("mnuManage.Image"), System.Drawing.Image)
        Me.mnuManage.Name = "mnuManage"
        Me.mnuManage.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.mnuManage.Size = New System.Drawing.Size(288, 22)
        Me.mnuManage.Text = "&Manage Project"
        '
        'mnuBackup
        '
        Me.mnuBackup.Image = CType(resources.GetObject("mnuBackup.Image"), System.Drawing.Image)
        Me.mnuBackup.Name = "mnuBackup"
        Me.mnuBackup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.mnuBackup.Size = New System.Drawing.Size(288, 22)
        Me.mnuBackup.Text = "&Backup"
        '
        'mnuRestore
        '
        Me.mnuRestore.Image = CType(resources.GetObject("mnuRestore.Image"), System.Drawing.Image)
        Me.mnuRestore.Name = "mnuRestore"
        Me.mnuRestore.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuRestore.Size = New System.Drawing.Size(288, 22)
        Me.mnuRestore.Text = "&Restore"
        '
        'mnuUserMng
        '
        Me.mnuUserMng.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddUser, Me.mnuUsersRights, Me.UpdateUserToolStripMenuItem})
        Me.mnuUserMng.Image = CType(resources.GetObject("mnuUserMng.Image"), System.Drawing.Image)
        Me.mnuUserMng.Name = "mnuUserMng"
        Me.mnuUserMng.Size = New System.Drawing.Size(288, 22)
        Me.mnuUserMng.Text = "&User Management"
        '
        'mnuAddUser
        '
        Me.mnuAddUser.Image = CType(resources.GetObject("mnuAddUser.Image"), System.Drawing.Image)
        Me.mnuAddUser.Name = "mnuAddUser"
        Me.mnuAddUser.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuAddUser.Size = New System.Drawing.Size(183, 22)
        Me.mnuAddUser.Text = "&Add User"
        '
        'mnuUsersRights
        '
        Me.mnuUsersRights.Image = CType(resources.GetObject("mnuUsersRights.Image"), System.Drawing.Image)
        Me.mnuUsersRights.Name = "mnuUsersRights"
        Me.mnuUsersRights.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuUsersRights.Size = New System.Drawing.Size(183, 22)
        Me.mnuUsersRights.Text = "User's &Rights"
        '
        'UpdateUserToolStripMenuItem
        '
        Me.UpdateUserToolStripMenuItem.Image = CType(resources.GetObject("UpdateUserToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UpdateUserToolStripMenuItem.Name = "UpdateUserToolStripMenuItem"
        Me.UpdateUserToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.UpdateUserToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.UpdateUserToolStripMenuItem.Text = "&Update User"
        '
        'mnuSysConfig
        '
        Me.mnuSysConfig.Image = CType(resources.GetObject("mnuSysConfig.Image"), System.Drawing.Image)
        Me.mnuSysConfig.Name = "mnuSysConfig"
        Me.mnuSysConfig.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSysConfig.Size = New System.Drawing.Size(288, 22)
        Me.mnuSysConfig.Text = "&System Configuration"
        '
        'mnuPurchase
        '
        Me.mnuPurchase.Image = CType(resources.GetObject("mnuPurchase.Image"), System.Drawing.Image)
        Me.mnuPurchase.Name = "mnuPurchase"
        Me.mnuPurchase.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuPurchase.Size = New System.Drawing.Size(288, 22)
        Me.mnuPurchase.Text = "&Purchase Product Key"
        '
        'mnuInsertKey
        '
        Me.mnuInsertKey.Image = CType(resources.GetObject("mnuInsertKey.Image"), System.Drawing.Image)
        Me.mnuInsertKey.Name = "mnuInsertKey"
        Me.mnuInsertKey.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.mnuInsertKey.Size = New System.Drawing.Size(288, 22)
        Me.mnuInsertKey.Text = "Insert Product &Key"
        '
        'mnuServerInfo
        '
        Me.mnuServerInfo.Image = CType(resources.GetObject("mnuServerInfo.Image"), System.Drawing.Image)
        Me.mnuServerInfo.Name = "mnuServerInfo"
        Me.mnuServerInfo.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuServerInfo.Size = New System.Drawing.Size(288, 22)
        Me.mnuServerInfo.Text = "Change Ser&ver Information"
        '
        'mnuUpdate
        '
        Me.mnuUpdate.Image = CType(resources.GetObject("mnuUpdate.Image"), System.Drawing.Image)
        Me.mnuUpdate.Name = "mnuUpdate"
        Me.mnuUpdate.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuUpdate.Size = New System.Drawing.Size(288, 22)
        Me.mnuUpdate.Text = "U&pdate"
        '
        'mnuCreateDemo
        '
        Me.mnuCreateDemo.Image = CType(resources.GetObject("mnuCreateDemo.Image"), System.Drawing.Image)
        Me.mnuCreateDemo.Name = "mnuCreateDemo"
        Me.mnuCreateDemo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuCreateDemo.Size = New System.Drawing.Size(288, 22)
        Me.mnuCreateDemo.Text = "Create &Demo"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHowToUse, Me.ToolStripSeparator8, Me.mnuAbout, Me.mnuRemoteRD})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHowToUse
        '
        Me.mnuHowToUse.Image = CType(resources.GetObject("mnuHowToUse.Image"), System.Drawing.Image)
        Me.mnuHowToUse.Name = "mnuHowToUse"
        Me.mnuHowToUse.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHowToUse.Size = New System.Drawing.Size(273, 22)
        Me.mnuHowToUse.Text = "How to &Use..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(270, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Image = CType(resources.GetObject("mnuAbout.Image"), System.Drawing.Image)
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnuAbout.Size = New System.Drawing.Size(273, 22)
        Me.mnuAbout.Text = "&About ..."
        '
        'mnuRemoteRD
        '
        Me.mnuRemoteRD.Image = CType(resources.GetObject("mnuRemoteRD.Image"), System.Drawing.Image)
        Me.mnuRemoteRD.Name = "mnuRemoteRD"
        Me.mnuRemoteRD.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuRemoteRD.Size = New System.Drawing.Size(273, 22)
        Me.mnuRemoteRD.Text = "Online Remote &Desktop"
        '
        'stsStatusBar
        '
        Me.stsStatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsUserLabel, Me.stsDateLabel, Me.stsProgramStatusLabel, Me.stsActionLabel})
        Me.stsStatusBar.Location = New System.Drawing.Point(0, 739)
        Me.stsStatusBar.Name = "stsStatusBar"
        Me.stsStatusBar.Size = New System.Drawing.Size(1264, 25)
        Me.stsStatusBar.TabIndex = 7
        Me.stsStatusBar.Text = "StatusStrip"
        '
        'stsUserLabel
        '
        Me.stsUserLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.stsUserLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.stsUserLabel.Image = CType(resources.GetObject("stsUserLabel.Image"), System.Drawing.Image)
        Me.stsUserLabel.Name = "stsUserLabel"
        Me.stsUserLabel.Size = New System.Drawing.Size(59, 20)
        Me.stsUserLabel.Text = "User : "
        '
        'stsDateLabel
        '
        Me.stsDateLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.stsDateLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.stsDateLabel.Name = "stsDateLabel"
        Me.stsDateLabel.Size = New System.Drawing.Size(65, 20)
        Me.stsDateLabel.Text = "Date Time"
        '
        'stsProgramStatusLabel
        '
        Me.stsProgramStatusLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.stsProgramStatusLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.stsProgramStatusLabel.Name = "stsProgramStatusLabel"
        Me.stsProgramStatusLabel.Size = New System.Drawing.Size(99, 20)
        Me.stsProgramStatusLabel.Text = "elviRen Status :"
        '
        'stsActionLabel
        '
        Me.stsActionLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.stsActionLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.stsActionLabel.Name = "stsActionLabel"
        Me.stsActionLabel.Size = New System.Drawing.Size(46, 20)
        Me.stsActionLabel.Text = "Action"
        '
        'pnlOperations
        '
        Me.pnlOperations.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.pnlOperations.Controls.Add(Me.cmdFirst)
        Me.pnlOperations.Controls.Add(Me.cmdLast)
        Me.pnlOperations.Controls.Add(Me.cmdClose)
        Me.pnlOperations.Controls.Add(Me.cmdDelete)
        Me.pnlOperations.Controls.Add(Me.cmdFind)
        Me.pnlOperations.Controls.Add(Me.cmdEdit)
        Me.pnlOperations.Controls.Add(Me.cmdAdd)
        Me.pnlOperations.Controls.Add(Me.cmdNext)
        Me.pnlOperations.Controls.Add(Me.cmdBack)
        Me.pnlOperations.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlOperations.Location = New System.Drawing.Point(0, 24)
        Me.pnlOperations.Name = "pnlOperations"
        Me.pnlOperations.Size = New System.Drawing.Size(90, 715)
        Me.pnlOperations.TabIndex = 9
        '
        'cmdFirst
        '
        Me.cmdFirst.Location = New System.Drawing.Point(12, 181)
        Me.cmdFirst.Name = "cmdFirst"
        Me.cmdFirst.Size = New System.Drawing.Size(65, 22)
        Me.cmdFirst.TabIndex = 0
        Me.cmdFirst.Text = "&First"
        Me.cmdFirst.UseVisualStyleBackColor = True
        '
        'cmdLast
        '
        Me.cmdLast.Location = New System.Drawing.Point(12, 265)
        Me.cmdLast.Name = "cmdLast"
        Me.cmdLast.Size = New System.Drawing.Size(65, 22)
        Me.cmdLast.TabIndex = 3
        Me.cmdLast.Text = "&Last"
        Me.cmdLast.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(12, 321)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(65, 22)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(12, 97)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(65, 22)
        Me.cmdDelete.TabIndex = 7
        Me.cmdDelete.Text = "&Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdFind
        '
        Me.cmdFind.Location = New System.Drawing.Point(12, 69)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(65, 22)
        Me.cmdFind.TabIndex = 6
        Me.cmdFind.Text = "F&ind"
        Me.cmdFind.UseVisualStyleBackColor = True
        '
        'cmdEdit
        '
        Me.cmdEdit.CausesValidation = False
        Me.cmdEdit.Location = New System.Drawing.Point(12, 40)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(65, 22)
        Me.cmdEdit.TabIndex = 5
        Me.cmdEdit.Text = "&Edit"
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(12, 12)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(65, 22)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "&Add New"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(12, 237)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(65, 22)
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.Text = "&Next"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdBack
        '
        Me.cmdBack.Location = New System.Drawing.Point(12, 209)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(65, 22)
        Me.cmdBack.TabIndex = 1
        Me.cmdBack.Text = "&Back"
        Me.cmdBack.UseVisualStyleBackColor = True
        '
        'mnuStripManage
        '
        Me.mnuStripManage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProjectMNG, Me.mnuResourceMNG})
        Me.mnuStripManage.Location = New System.Drawing.Point(0, 0)
        Me.mnuStripManage.Name = "mnuStripManage"
        Me.mnuStripManage.Size = New System.Drawing.Size(1264, 24)
        Me.mnuStripManage.TabIndex = 11
        Me.mnuStripManage.Text = "MenuStrip1"
        Me.mnuStripManage.Visible = False
        '
        'mnuProjectMNG
        '
        Me.mnuProjectMNG.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCloseMNG, Me.mnuIntMsgMng})
        Me.mnuProjectMNG.Name = "mnuProjectMNG"
        Me.mnuProjectMNG.Size = New System.Drawing.Size(66, 20)
        Me.mnuProjectMNG.Text = "&elviRen"
        '
        'mnuCloseMNG
        '
        Me.mnuCloseMNG.Image = CType(resources.GetObject("mnuCloseMNG.Image"), System.Drawing.Image)
        Me.mnuCloseMNG.Name = "mnuCloseMNG"
        Me.mnuCloseMNG.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuCloseMNG.Size = New System.Drawing.Size(219, 22)
        Me.mnuCloseMNG.Text = "&Close Project"
        '
        'mnuIntMsgMng
        '
        Me.mnuIntMsgMng.Image = CType(resources.GetObject("mnuIntMsgMng.Image"), System.Drawing.Image)
        Me.mnuIntMsgMng.Name = "mnuIntMsgMng"
        Me.mnuIntMsgMng.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.mnuIntMsgMng.Size = New System.Drawing.Size(219, 22)
        Me.mnuIntMsgMng.Text = "Internal &Messaging"
        '
        'mnuResourceMNG
        '
        Me.mnuResourceMNG.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTableMNG, Me.mnuMenuMNG, Me.mnuListMNG, Me.mnuCusRptMNG, Me.mnuSQLQueryEditor})
        Me.mnuResourceMNG.Name = "mnuResourceMNG"
        Me.mnuResourceMNG.Size = New System.Drawing.Size(72, 20)
        Me.mnuResourceMNG.Text = "&Resources"
        '
        'mnuTableMNG
        '
        Me.mnuTableMNG.Image = CType(resources.GetObject("mnuTableMNG.Image"), System.Drawing.Image)
        Me.mnuTableMNG.Name = "mnuTableMNG"
        Me.mnuTableMNG.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnuTableMNG.Size = New System.Drawing.Size(200, 22)
        Me.mnuTableMNG.Text = "&Tables"
        '
        'mnuMenuMNG
        '
        Me.mnuMenuMNG.Image = CType(resources.GetObject("mnuMenuMNG.Image"), System.Drawing.Image)
        Me.mnuMenuMNG.Name = "mnuMenuMNG"
        Me.mnuMenuMNG.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.mnuMenuMNG.Size = New System.Drawing.Size(200, 22)
        Me.mnuMenuMNG.Text = "&Menu"
        '
        'mnuListMNG
        '
        Me.mnuListMNG.Image = CType(resources.GetObject("mnuListMNG.Image"), System.Drawing.Image)
        Me.mnuListMNG.Name = "mnuListMNG"
        Me.mnuListMNG.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuListMNG.Size = New System.Drawing.Size(200, 22)
        Me.mnuListMNG.Text = "Create &List"
        '
        'mnuCusRptMNG
        '
        Me.mnuCusRptMNG.Image = CType(resources.GetObject("mnuCusRptMNG.Image"), System.Drawing.Image)
        Me.mnuCusRptMNG.Name = "mnuCusRptMNG"
        Me.mnuCusRptMNG.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuCusRptMNG.Size = New System.Drawing.Size(200, 22)
        Me.mnuCusRptMNG.Text = "Custom &Reports"
        '
        'dlgFolder
        '
        Me.dlgFolder.ShowNewFolderButton = False
        '
        'tmTimer
        '
        Me.tmTimer.Enabled = True
        '
        'hlpHelp
        '
        Me.hlpHelp.HelpNamespace = ""
        '
        'mnuSQLQueryEditor
        '
        Me.mnuSQLQueryEditor.Image = CType(resources.GetObject("mnuSQLQueryEditor.Image"), System.Drawing.Image)
        Me.mnuSQLQueryEditor.Name = "mnuSQLQueryEditor"
        Me.mnuSQLQueryEditor.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSQLQueryEditor.Size = New System.Drawing.Size(204, 22)
        Me.mnuSQLQueryEditor.Text = "&SQL Query Editor"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 764)
        Me.Controls.Add(Me.pnlOperations)
        Me.Controls.Add(Me.mnuStripLoad)
        Me.Controls.Add(Me.stsStatusBar)
        Me.Controls.Add(Me.mnuStripManage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuStripLoad
        Me.Name = "frmMain"
        Me.Text = "elviRen"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuStripLoad.ResumeLayout(False)
        Me.mnuStripLoad.PerformLayout()
        Me.stsStatusBar.ResumeLayout(False)
        Me.stsStatusBar.PerformLayout()
        Me.pnlOperations.ResumeLayout(False)
        Me.mnuStripManage.ResumeLayout(False)
        Me.mnuStripManage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents stsStatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents mnuStripLoad As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHowToUse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuManage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRestore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdFirst As System.Windows.Forms.Button
    Friend WithEvents cmdLast As System.Windows.Forms.Button
    Friend WithEvents mnuStripManage As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuProjectMNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseMNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResourceMNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTableMNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMenuMNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuListMNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCusRptMNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUserMng As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangePwd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntMsg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents pnlOperations As System.Windows.Forms.Panel
    Friend WithEvents mnuAddUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUsersRights As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateUserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntMsgMng As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSysConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents stsUserLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsActionLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsDateLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmTimer As System.Windows.Forms.Timer
    Friend WithEvents stsProgramStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuInsertKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPurchase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteRD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuServerInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents hlpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuCreateDemo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSQLQueryEditor As System.Windows.Forms.ToolStripMenuItem

End Class
