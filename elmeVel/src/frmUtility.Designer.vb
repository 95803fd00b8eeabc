<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUtility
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUtility))
        Me.tabUtility = New System.Windows.Forms.TabControl()
        Me.tpBackup = New System.Windows.Forms.TabPage()
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.cmbDBNameBackup = New System.Windows.Forms.ComboBox()
        Me.cmdRefreshSSNBackup = New System.Windows.Forms.Button()
        Me.cmbServerNameBackup = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUserPwdBackup = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUserNameBackup = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tpRestore = New System.Windows.Forms.TabPage()
        Me.btnRestore = New System.Windows.Forms.Button()
        Me.cmbDBNameRestore = New System.Windows.Forms.ComboBox()
        Me.cmdRefreshSSNRestore = New System.Windows.Forms.Button()
        Me.cmbServerNameRestore = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtUserPwdRestore = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUserNameRestore = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.tabUtility.SuspendLayout()
        Me.tpBackup.SuspendLayout()
        Me.tpRestore.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabUtility
        '
        Me.tabUtility.Controls.Add(Me.tpBackup)
        Me.tabUtility.Controls.Add(Me.tpRestore)
        Me.tabUtility.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabUtility.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabUtility.Location = New System.Drawing.Point(0, 0)
        Me.tabUtility.Name = "tabUtility"
        Me.tabUtility.SelectedIndex = 0
        Me.tabUtility.Size = New System.Drawing.Size(474, 234)
        Me.tabUtility.TabIndex = 0
        '
        'tpBackup
        '
        Me.tpBackup.Controls.Add(Me.btnBackup)
        Me.tpBackup.Controls.Add(Me.cmbDBNameBackup)
        Me.tpBackup.Controls.Add(Me.cmdRefreshSSNBackup)
        Me.tpBackup.Controls.Add(Me.cmbServerNameBackup)
        Me.tpBackup.Controls.Add(Me.Label4)
        Me.tpBackup.Controls.Add(Me.txtUserPwdBackup)
        Me.tpBackup.Controls.Add(Me.Label3)
        Me.tpBackup.Controls.Add(Me.txtUserNameBackup)
        Me.tpBackup.Controls.Add(Me.Label2)
        Me.tpBackup.Controls.Add(Me.Label1)
        Me.tpBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpBackup.Location = New System.Drawing.Point(4, 24)
        Me.tpBackup.Name = "tpBackup"
        Me.tpBackup.Padding = New System.Windows.Forms.Padding(3)
        Me.tpBackup.Size = New System.Drawing.Size(466, 206)
        Me.tpBackup.TabIndex = 0
        Me.tpBackup.Text = "Backup"
        Me.tpBackup.UseVisualStyleBackColor = True
        '
        'btnBackup
        '
        Me.btnBackup.Enabled = False
        Me.btnBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBackup.Location = New System.Drawing.Point(367, 139)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(54, 21)
        Me.btnBackup.TabIndex = 25
        Me.btnBackup.Text = "&Backup"
        Me.btnBackup.UseVisualStyleBackColor = True
        '
        'cmbDBNameBackup
        '
        Me.cmbDBNameBackup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDBNameBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDBNameBackup.FormattingEnabled = True
        Me.cmbDBNameBackup.Location = New System.Drawing.Point(136, 112)
        Me.cmbDBNameBackup.Name = "cmbDBNameBackup"
        Me.cmbDBNameBackup.Size = New System.Drawing.Size(225, 21)
        Me.cmbDBNameBackup.TabIndex = 21
        '
        'cmdRefreshSSNBackup
        '
        Me.cmdRefreshSSNBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshSSNBackup.Location = New System.Drawing.Point(367, 33)
        Me.cmdRefreshSSNBackup.Name = "cmdRefreshSSNBackup"
        Me.cmdRefreshSSNBackup.Size = New System.Drawing.Size(54, 21)
        Me.cmdRefreshSSNBackup.TabIndex = 24
        Me.cmdRefreshSSNBackup.Text = "&Refresh"
        Me.cmdRefreshSSNBackup.UseVisualStyleBackColor = True
        '
        'cmbServerNameBackup
        '
        Me.cmbServerNameBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbServerNameBackup.FormattingEnabled = True
        Me.cmbServerNameBackup.Location = New System.Drawing.Point(136, 33)
        Me.cmbServerNameBackup.Name = "cmbServerNameBackup"
        Me.cmbServerNameBackup.Size = New System.Drawing.Size(225, 21)
        Me.cmbServerNameBackup.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(37, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Database Name"
        '
        'txtUserPwdBackup
        '
        Me.txtUserPwdBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserPwdBackup.Location = New System.Drawing.Point(136, 86)
        Me.txtUserPwdBackup.Name = "txtUserPwdBackup"
        Me.txtUserPwdBackup.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPwdBackup.Size = New System.Drawing.Size(225, 20)
        Me.txtUserPwdBackup.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(37, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Password"
        '
        'txtUserNameBackup
        '
        Me.txtUserNameBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserNameBackup.Location = New System.Drawing.Point(136, 60)
        Me.txtUserNameBackup.Name = "txtUserNameBackup"
        Me.txtUserNameBackup.Size = New System.Drawing.Size(225, 20)
        Me.txtUserNameBackup.TabIndex = 18
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(37, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "User Name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(37, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "SQL Server Name"
        '
        'tpRestore
        '
        Me.tpRestore.Controls.Add(Me.btnRestore)
        Me.tpRestore.Controls.Add(Me.cmbDBNameRestore)
        Me.tpRestore.Controls.Add(Me.cmdRefreshSSNRestore)
        Me.tpRestore.Controls.Add(Me.cmbServerNameRestore)
        Me.tpRestore.Controls.Add(Me.Label5)
        Me.tpRestore.Controls.Add(Me.txtUserPwdRestore)
        Me.tpRestore.Controls.Add(Me.Label6)
        Me.tpRestore.Controls.Add(Me.txtUserNameRestore)
        Me.tpRestore.Controls.Add(Me.Label7)
        Me.tpRestore.Controls.Add(Me.Label8)
        Me.tpRestore.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpRestore.Location = New System.Drawing.Point(4, 24)
        Me.tpRestore.Name = "tpRestore"
        Me.tpRestore.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRestore.Size = New System.Drawing.Size(466, 206)
        Me.tpRestore.TabIndex = 1
        Me.tpRestore.Text = "Restore"
        Me.tpRestore.UseVisualStyleBackColor = True
        '
        'btnRestore
        '
        Me.btnRestore.Enabled = False
        Me.btnRestore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRestore.Location = New System.Drawing.Point(367, 139)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(54, 21)
        Me.btnRestore.TabIndex = 35
        Me.btnRestore.Text = "&Restore"
        Me.btnRestore.UseVisualStyleBackColor = True
        '
        'cmbDBNameRestore
        '
        Me.cmbDBNameRestore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDBNameRestore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDBNameRestore.FormattingEnabled = True
        Me.cmbDBNameRestore.Location = New System.Drawing.Point(136, 112)
        Me.cmbDBNameRestore.Name = "cmbDBNameRestore"
        Me.cmbDBNameRestore.Size = New System.Drawing.Size(225, 21)
        Me.cmbDBNameRestore.TabIndex = 31
        '
        'cmdRefreshSSNRestore
        '
        Me.cmdRefreshSSNRestore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshSSNRestore.Location = New System.Drawing.Point(367, 33)
        Me.cmdRefreshSSNRestore.Name = "cmdRefreshSSNRestore"
        Me.cmdRefreshSSNRestore.Size = New System.Drawing.Size(54, 21)
        Me.cmdRefreshSSNRestore.TabIndex = 34
        Me.cmdRefreshSSNRestore.Text = "&Refresh"
        Me.cmdRefreshSSNRestore.UseVisualStyleBackColor = True
        '
        'cmbServerNameRestore
        '
        Me.cmbServerNameRestore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbServerNameRestore.FormattingEnabled = True
        Me.cmbServerNameRestore.Location = New System.Drawing.Point(136, 33)
        Me.cmbServerNameRestore.Name = "cmbServerNameRestore"
        Me.cmbServerNameRestore.Size = New System.Drawing.Size(225, 21)
        Me.cmbServerNameRestore.TabIndex = 26
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(37, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Database Name"
        '
        'txtUserPwdRestore
        '
        Me.txtUserPwdRestore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserPwdRestore.Location = New System.Drawing.Point(136, 86)
        Me.txtUserPwdRestore.Name = "txtUserPwdRestore"
        Me.txtUserPwdRestore.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPwdRestore.Size = New System.Drawing.Size(225, 20)
        Me.txtUserPwdRestore.TabIndex = 30
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(37, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Password"
        '
        'txtUserNameRestore
        '
        Me.txtUserNameRestore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserNameRestore.Location = New System.Drawing.Point(136, 60)
        Me.txtUserNameRestore.Name = "txtUserNameRestore"
        Me.txtUserNameRestore.Size = New System.Drawing.Size(225, 20)
        Me.txtUserNameRestore.TabIndex = 28
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(37, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "User Name"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(37, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(93, 13)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "SQL Server Name"
        '
        'frmUtility
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(474, 234)
        Me.Controls.Add(Me.tabUtility)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUtility"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "elviRen Utility"
        Me.tabUtility.ResumeLayout(False)
        Me.tpBackup.ResumeLayout(False)
        Me.tpBackup.PerformLayout()
        Me.tpRestore.ResumeLayout(False)
        Me.tpRestore.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabUtility As System.Windows.Forms.TabControl
    Friend WithEvents tpBackup As System.Windows.Forms.TabPage
    Friend WithEvents tpRestore As System.Windows.Forms.TabPage
    Friend WithEvents cmbDBNameBackup As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRefreshSSNBackup As System.Windows.Forms.Button
    Friend WithEvents cmbServerNameBackup As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUserPwdBackup As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUserNameBackup As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents cmbDBNameRestore As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRefreshSSNRestore As System.Windows.Forms.Button
    Friend WithEvents cmbServerNameRestore As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUserPwdRestore As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUserNameRestore As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
End Class
