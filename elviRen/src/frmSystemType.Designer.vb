<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSystemType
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSystemType))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtUserPwd = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbServerName = New System.Windows.Forms.ComboBox
        Me.cmdRefreshSSN = New System.Windows.Forms.Button
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox
        Me.txtDBName = New System.Windows.Forms.TextBox
        Me.optClient = New System.Windows.Forms.RadioButton
        Me.optServer = New System.Windows.Forms.RadioButton
        Me.cmdAvailable = New System.Windows.Forms.Button
        Me.txtSqlText0 = New System.Windows.Forms.TextBox
        Me.txtSqlText1 = New System.Windows.Forms.TextBox
        Me.txtSqlText2 = New System.Windows.Forms.TextBox
        Me.txtSqlText3 = New System.Windows.Forms.TextBox
        Me.txtSqlText4 = New System.Windows.Forms.TextBox
        Me.txtSqlText5 = New System.Windows.Forms.TextBox
        Me.txtSqlText6 = New System.Windows.Forms.TextBox
        Me.txtSqlText7 = New System.Windows.Forms.TextBox
        Me.txtSqlText8 = New System.Windows.Forms.TextBox
        Me.txtSqlText9 = New System.Windows.Forms.TextBox
        Me.txtSqlText10 = New System.Windows.Forms.TextBox
        Me.txtSqlText11 = New System.Windows.Forms.TextBox
        Me.txtSqlText12 = New System.Windows.Forms.TextBox
        Me.txtSqlText13 = New System.Windows.Forms.TextBox
        Me.txtSqlText14 = New System.Windows.Forms.TextBox
        Me.txtSqlText15 = New System.Windows.Forms.TextBox
        Me.txtSqlText16 = New System.Windows.Forms.TextBox
        Me.txtSqlText17 = New System.Windows.Forms.TextBox
        Me.txtSqlText18 = New System.Windows.Forms.TextBox
        Me.txtSqlText19 = New System.Windows.Forms.TextBox
        Me.txtSqlText20 = New System.Windows.Forms.TextBox
        Me.txtSqlText21 = New System.Windows.Forms.TextBox
        Me.txtSqlText22 = New System.Windows.Forms.TextBox
        Me.txtSqlText23 = New System.Windows.Forms.TextBox
        Me.txtSqlText24 = New System.Windows.Forms.TextBox
        Me.txtSqlText25 = New System.Windows.Forms.TextBox
        Me.txtSqlText26 = New System.Windows.Forms.TextBox
        Me.txtSqlText27 = New System.Windows.Forms.TextBox
        Me.txtSqlText28 = New System.Windows.Forms.TextBox
        Me.txtSqlText29 = New System.Windows.Forms.TextBox
        Me.txtSqlText30 = New System.Windows.Forms.TextBox
        Me.txtSqlText31 = New System.Windows.Forms.TextBox
        Me.txtSqlText32 = New System.Windows.Forms.TextBox
        Me.txtSqlText33 = New System.Windows.Forms.TextBox
        Me.txtSqlText34 = New System.Windows.Forms.TextBox
        Me.txtSqlText35 = New System.Windows.Forms.TextBox
        Me.txtSqlText36 = New System.Windows.Forms.TextBox
        Me.txtSqlText37 = New System.Windows.Forms.TextBox
        Me.txtSqlText38 = New System.Windows.Forms.TextBox
        Me.txtSqlText39 = New System.Windows.Forms.TextBox
        Me.txtSqlText40 = New System.Windows.Forms.TextBox
        Me.txtSqlText41 = New System.Windows.Forms.TextBox
        Me.txtSqlText42 = New System.Windows.Forms.TextBox
        Me.txtSqlText43 = New System.Windows.Forms.TextBox
        Me.txtSqlText44 = New System.Windows.Forms.TextBox
        Me.txtSqlText45 = New System.Windows.Forms.TextBox
        Me.txtSqlText46 = New System.Windows.Forms.TextBox
        Me.txtSqlText47 = New System.Windows.Forms.TextBox
        Me.txtSqlText48 = New System.Windows.Forms.TextBox
        Me.txtSqlText49 = New System.Windows.Forms.TextBox
        Me.txtSqlText50 = New System.Windows.Forms.TextBox
        Me.txtSqlText51 = New System.Windows.Forms.TextBox
        Me.txtSqlText52 = New System.Windows.Forms.TextBox
        Me.txtSqlText53 = New System.Windows.Forms.TextBox
        Me.txtSqlTextArray = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.cmdClose = New System.Windows.Forms.Button
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSqlTextArray, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(271, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "SQL Server Name"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(383, 143)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(225, 20)
        Me.txtUserName.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(271, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "User Name"
        '
        'txtUserPwd
        '
        Me.txtUserPwd.Location = New System.Drawing.Point(383, 169)
        Me.txtUserPwd.Name = "txtUserPwd"
        Me.txtUserPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPwd.Size = New System.Drawing.Size(225, 20)
        Me.txtUserPwd.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(271, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Password"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(614, 258)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(271, 198)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "New Database Name"
        '
        'cmbServerName
        '
        Me.cmbServerName.FormattingEnabled = True
        Me.cmbServerName.Location = New System.Drawing.Point(383, 116)
        Me.cmbServerName.Name = "cmbServerName"
        Me.cmbServerName.Size = New System.Drawing.Size(225, 21)
        Me.cmbServerName.TabIndex = 2
        '
        'cmdRefreshSSN
        '
        Me.cmdRefreshSSN.Enabled = False
        Me.cmdRefreshSSN.Location = New System.Drawing.Point(614, 116)
        Me.cmdRefreshSSN.Name = "cmdRefreshSSN"
        Me.cmdRefreshSSN.Size = New System.Drawing.Size(81, 25)
        Me.cmdRefreshSSN.TabIndex = 15
        Me.cmdRefreshSSN.Text = "&Refresh"
        Me.cmdRefreshSSN.UseVisualStyleBackColor = True
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(197, 358)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoPictureBox.TabIndex = 18
        Me.LogoPictureBox.TabStop = False
        '
        'txtDBName
        '
        Me.txtDBName.Location = New System.Drawing.Point(383, 195)
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(225, 20)
        Me.txtDBName.TabIndex = 5
        '
        'optClient
        '
        Me.optClient.AutoSize = True
        Me.optClient.Location = New System.Drawing.Point(255, 47)
        Me.optClient.Name = "optClient"
        Me.optClient.Size = New System.Drawing.Size(154, 17)
        Me.optClient.TabIndex = 0
        Me.optClient.TabStop = True
        Me.optClient.Text = "Client System (Workstation)"
        Me.optClient.UseVisualStyleBackColor = True
        '
        'optServer
        '
        Me.optServer.AutoSize = True
        Me.optServer.Location = New System.Drawing.Point(255, 93)
        Me.optServer.Name = "optServer"
        Me.optServer.Size = New System.Drawing.Size(151, 17)
        Me.optServer.TabIndex = 1
        Me.optServer.TabStop = True
        Me.optServer.Text = "Server System (Sql Server)"
        Me.optServer.UseVisualStyleBackColor = True
        '
        'cmdAvailable
        '
        Me.cmdAvailable.Location = New System.Drawing.Point(614, 192)
        Me.cmdAvailable.Name = "cmdAvailable"
        Me.cmdAvailable.Size = New System.Drawing.Size(81, 25)
        Me.cmdAvailable.TabIndex = 6
        Me.cmdAvailable.Text = "&Available"
        Me.cmdAvailable.UseVisualStyleBackColor = True
        '
        'txtSqlText0
        '
        Me.txtSqlText0.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText0.Multiline = True
        Me.txtSqlText0.Name = "txtSqlText0"
        Me.txtSqlText0.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText0.TabIndex = 24
        Me.txtSqlText0.Text = resources.GetString("txtSqlText0.Text")
        Me.txtSqlText0.Visible = False
        '
        'txtSqlText1
        '
        Me.txtSqlText1.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText1.Multiline = True
        Me.txtSqlText1.Name = "txtSqlText1"
        Me.txtSqlText1.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText1.TabIndex = 25
        Me.txtSqlText1.Text = "CREATE PROCEDURE [dbo].[spRunQuery]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(9) & _
            "@m_SQL" & Global.Microsoft.VisualBasic.ChrW(9) & "text" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WITH ENCRYPTION" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "AS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(9) & "EXECUTE(@m_SQL)"
        Me.txtSqlText1.Visible = False
        '
        'txtSqlText2
        '
        Me.txtSqlText2.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText2.Multiline = True
        Me.txtSqlText2.Name = "txtSqlText2"
        Me.txtSqlText2.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText2.TabIndex = 26
        Me.txtSqlText2.Text = resources.GetString("txtSqlText2.Text")
        Me.txtSqlText2.Visible = False
        '
        'txtSqlText3
        '
        Me.txtSqlText3.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText3.Multiline = True
        Me.txtSqlText3.Name = "txtSqlText3"
        Me.txtSqlText3.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText3.TabIndex = 27
        Me.txtSqlText3.Text = "CREATE TABLE [dbo].[TBLID](" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(9) & "[ID] [bigint] IDENTITY(1,1) NOT NU" & _
            "LL" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ") ON [PRIMARY]"
        Me.txtSqlText3.Visible = False
        '
        'txtSqlText4
        '
        Me.txtSqlText4.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText4.Multiline = True
        Me.txtSqlText4.Name = "txtSqlText4"
        Me.txtSqlText4.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText4.TabIndex = 28
        Me.txtSqlText4.Text = resources.GetString("txtSqlText4.Text")
        Me.txtSqlText4.Visible = False
        '
        'txtSqlText5
        '
        Me.txtSqlText5.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText5.Multiline = True
        Me.txtSqlText5.Name = "txtSqlText5"
        Me.txtSqlText5.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText5.TabIndex = 29
        Me.txtSqlText5.Text = resources.GetString("txtSqlText5.Text")
        Me.txtSqlText5.Visible = False
        '
        'txtSqlText6
        '
        Me.txtSqlText6.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText6.Multiline = True
        Me.txtSqlText6.Name = "txtSqlText6"
        Me.txtSqlText6.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText6.TabIndex = 30
        Me.txtSqlText6.Text = resources.GetString("txtSqlText6.Text")
        Me.txtSqlText6.Visible = False
        '
        'txtSqlText7
        '
        Me.txtSqlText7.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText7.Multiline = True
        Me.txtSqlText7.Name = "txtSqlText7"
        Me.txtSqlText7.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText7.TabIndex = 31
        Me.txtSqlText7.Text = resources.GetString("txtSqlText7.Text")
        Me.txtSqlText7.Visible = False
        '
        'txtSqlText8
        '
        Me.txtSqlText8.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText8.Multiline = True
        Me.txtSqlText8.Name = "txtSqlText8"
        Me.txtSqlText8.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText8.TabIndex = 32
        Me.txtSqlText8.Text = resources.GetString("txtSqlText8.Text")
        Me.txtSqlText8.Visible = False
        '
        'txtSqlText9
        '
        Me.txtSqlText9.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText9.Multiline = True
        Me.txtSqlText9.Name = "txtSqlText9"
        Me.txtSqlText9.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText9.TabIndex = 33
        Me.txtSqlText9.Text = resources.GetString("txtSqlText9.Text")
        Me.txtSqlText9.Visible = False
        '
        'txtSqlText10
        '
        Me.txtSqlText10.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText10.Multiline = True
        Me.txtSqlText10.Name = "txtSqlText10"
        Me.txtSqlText10.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText10.TabIndex = 34
        Me.txtSqlText10.Text = resources.GetString("txtSqlText10.Text")
        Me.txtSqlText10.Visible = False
        '
        'txtSqlText11
        '
        Me.txtSqlText11.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText11.Multiline = True
        Me.txtSqlText11.Name = "txtSqlText11"
        Me.txtSqlText11.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText11.TabIndex = 35
        Me.txtSqlText11.Text = resources.GetString("txtSqlText11.Text")
        Me.txtSqlText11.Visible = False
        '
        'txtSqlText12
        '
        Me.txtSqlText12.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText12.Multiline = True
        Me.txtSqlText12.Name = "txtSqlText12"
        Me.txtSqlText12.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText12.TabIndex = 36
        Me.txtSqlText12.Text = resources.GetString("txtSqlText12.Text")
        Me.txtSqlText12.Visible = False
        '
        'txtSqlText13
        '
        Me.txtSqlText13.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText13.Multiline = True
        Me.txtSqlText13.Name = "txtSqlText13"
        Me.txtSqlText13.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText13.TabIndex = 37
        Me.txtSqlText13.Text = resources.GetString("txtSqlText13.Text")
        Me.txtSqlText13.Visible = False
        '
        'txtSqlText14
        '
        Me.txtSqlText14.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText14.Multiline = True
        Me.txtSqlText14.Name = "txtSqlText14"
        Me.txtSqlText14.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText14.TabIndex = 38
        Me.txtSqlText14.Text = resources.GetString("txtSqlText14.Text")
        Me.txtSqlText14.Visible = False
        '
        'txtSqlText15
        '
        Me.txtSqlText15.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText15.Multiline = True
        Me.txtSqlText15.Name = "txtSqlText15"
        Me.txtSqlText15.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText15.TabIndex = 39
        Me.txtSqlText15.Text = resources.GetString("txtSqlText15.Text")
        Me.txtSqlText15.Visible = False
        '
        'txtSqlText16
        '
        Me.txtSqlText16.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText16.Multiline = True
        Me.txtSqlText16.Name = "txtSqlText16"
        Me.txtSqlText16.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText16.TabIndex = 40
        Me.txtSqlText16.Text = resources.GetString("txtSqlText16.Text")
        Me.txtSqlText16.Visible = False
        '
        'txtSqlText17
        '
        Me.txtSqlText17.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText17.Multiline = True
        Me.txtSqlText17.Name = "txtSqlText17"
        Me.txtSqlText17.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText17.TabIndex = 41
        Me.txtSqlText17.Text = resources.GetString("txtSqlText17.Text")
        Me.txtSqlText17.Visible = False
        '
        'txtSqlText18
        '
        Me.txtSqlText18.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText18.Multiline = True
        Me.txtSqlText18.Name = "txtSqlText18"
        Me.txtSqlText18.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText18.TabIndex = 42
        Me.txtSqlText18.Text = resources.GetString("txtSqlText18.Text")
        Me.txtSqlText18.Visible = False
        '
        'txtSqlText19
        '
        Me.txtSqlText19.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText19.Multiline = True
        Me.txtSqlText19.Name = "txtSqlText19"
        Me.txtSqlText19.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText19.TabIndex = 43
        Me.txtSqlText19.Text = resources.GetString("txtSqlText19.Text")
        Me.txtSqlText19.Visible = False
        '
        'txtSqlText20
        '
        Me.txtSqlText20.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText20.Multiline = True
        Me.txtSqlText20.Name = "txtSqlText20"
        Me.txtSqlText20.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText20.TabIndex = 44
        Me.txtSqlText20.Text = resources.GetString("txtSqlText20.Text")
        Me.txtSqlText20.Visible = False
        '
        'txtSqlText21
        '
        Me.txtSqlText21.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText21.Multiline = True
        Me.txtSqlText21.Name = "txtSqlText21"
        Me.txtSqlText21.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText21.TabIndex = 45
        Me.txtSqlText21.Text = resources.GetString("txtSqlText21.Text")
        Me.txtSqlText21.Visible = False
        '
        'txtSqlText22
        '
        Me.txtSqlText22.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText22.Multiline = True
        Me.txtSqlText22.Name = "txtSqlText22"
        Me.txtSqlText22.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText22.TabIndex = 46
        Me.txtSqlText22.Text = resources.GetString("txtSqlText22.Text")
        Me.txtSqlText22.Visible = False
        '
        'txtSqlText23
        '
        Me.txtSqlText23.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText23.Multiline = True
        Me.txtSqlText23.Name = "txtSqlText23"
        Me.txtSqlText23.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText23.TabIndex = 47
        Me.txtSqlText23.Text = resources.GetString("txtSqlText23.Text")
        Me.txtSqlText23.Visible = False
        '
        'txtSqlText24
        '
        Me.txtSqlText24.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText24.Multiline = True
        Me.txtSqlText24.Name = "txtSqlText24"
        Me.txtSqlText24.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText24.TabIndex = 48
        Me.txtSqlText24.Text = resources.GetString("txtSqlText24.Text")
        Me.txtSqlText24.Visible = False
        '
        'txtSqlText25
        '
        Me.txtSqlText25.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText25.Multiline = True
        Me.txtSqlText25.Name = "txtSqlText25"
        Me.txtSqlText25.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText25.TabIndex = 49
        Me.txtSqlText25.Text = resources.GetString("txtSqlText25.Text")
        Me.txtSqlText25.Visible = False
        '
        'txtSqlText26
        '
        Me.txtSqlText26.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText26.Multiline = True
        Me.txtSqlText26.Name = "txtSqlText26"
        Me.txtSqlText26.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText26.TabIndex = 50
        Me.txtSqlText26.Text = resources.GetString("txtSqlText26.Text")
        Me.txtSqlText26.Visible = False
        '
        'txtSqlText27
        '
        Me.txtSqlText27.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText27.Multiline = True
        Me.txtSqlText27.Name = "txtSqlText27"
        Me.txtSqlText27.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText27.TabIndex = 51
        Me.txtSqlText27.Text = resources.GetString("txtSqlText27.Text")
        Me.txtSqlText27.Visible = False
        '
        'txtSqlText28
        '
        Me.txtSqlText28.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText28.Multiline = True
        Me.txtSqlText28.Name = "txtSqlText28"
        Me.txtSqlText28.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText28.TabIndex = 52
        Me.txtSqlText28.Text = resources.GetString("txtSqlText28.Text")
        Me.txtSqlText28.Visible = False
        '
        'txtSqlText29
        '
        Me.txtSqlText29.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText29.Multiline = True
        Me.txtSqlText29.Name = "txtSqlText29"
        Me.txtSqlText29.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText29.TabIndex = 53
        Me.txtSqlText29.Text = resources.GetString("txtSqlText29.Text")
        Me.txtSqlText29.Visible = False
        '
        'txtSqlText30
        '
        Me.txtSqlText30.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText30.Multiline = True
        Me.txtSqlText30.Name = "txtSqlText30"
        Me.txtSqlText30.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText30.TabIndex = 54
        Me.txtSqlText30.Text = resources.GetString("txtSqlText30.Text")
        Me.txtSqlText30.Visible = False
        '
        'txtSqlText31
        '
        Me.txtSqlText31.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText31.Multiline = True
        Me.txtSqlText31.Name = "txtSqlText31"
        Me.txtSqlText31.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText31.TabIndex = 55
        Me.txtSqlText31.Text = resources.GetString("txtSqlText31.Text")
        Me.txtSqlText31.Visible = False
        '
        'txtSqlText32
        '
        Me.txtSqlText32.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText32.Multiline = True
        Me.txtSqlText32.Name = "txtSqlText32"
        Me.txtSqlText32.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText32.TabIndex = 56
        Me.txtSqlText32.Text = resources.GetString("txtSqlText32.Text")
        Me.txtSqlText32.Visible = False
        '
        'txtSqlText33
        '
        Me.txtSqlText33.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText33.Multiline = True
        Me.txtSqlText33.Name = "txtSqlText33"
        Me.txtSqlText33.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText33.TabIndex = 57
        Me.txtSqlText33.Text = resources.GetString("txtSqlText33.Text")
        Me.txtSqlText33.Visible = False
        '
        'txtSqlText34
        '
        Me.txtSqlText34.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText34.Multiline = True
        Me.txtSqlText34.Name = "txtSqlText34"
        Me.txtSqlText34.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText34.TabIndex = 58
        Me.txtSqlText34.Text = resources.GetString("txtSqlText34.Text")
        Me.txtSqlText34.Visible = False
        '
        'txtSqlText35
        '
        Me.txtSqlText35.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText35.Multiline = True
        Me.txtSqlText35.Name = "txtSqlText35"
        Me.txtSqlText35.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText35.TabIndex = 59
        Me.txtSqlText35.Text = resources.GetString("txtSqlText35.Text")
        Me.txtSqlText35.Visible = False
        '
        'txtSqlText36
        '
        Me.txtSqlText36.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText36.Multiline = True
        Me.txtSqlText36.Name = "txtSqlText36"
        Me.txtSqlText36.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText36.TabIndex = 60
        Me.txtSqlText36.Text = resources.GetString("txtSqlText36.Text")
        Me.txtSqlText36.Visible = False
        '
        'txtSqlText37
        '
        Me.txtSqlText37.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText37.Multiline = True
        Me.txtSqlText37.Name = "txtSqlText37"
        Me.txtSqlText37.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText37.TabIndex = 61
        Me.txtSqlText37.Text = resources.GetString("txtSqlText37.Text")
        Me.txtSqlText37.Visible = False
        '
        'txtSqlText38
        '
        Me.txtSqlText38.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText38.Multiline = True
        Me.txtSqlText38.Name = "txtSqlText38"
        Me.txtSqlText38.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText38.TabIndex = 62
        Me.txtSqlText38.Text = resources.GetString("txtSqlText38.Text")
        Me.txtSqlText38.Visible = False
        '
        'txtSqlText39
        '
        Me.txtSqlText39.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText39.Multiline = True
        Me.txtSqlText39.Name = "txtSqlText39"
        Me.txtSqlText39.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText39.TabIndex = 63
        Me.txtSqlText39.Text = resources.GetString("txtSqlText39.Text")
        Me.txtSqlText39.Visible = False
        '
        'txtSqlText40
        '
        Me.txtSqlText40.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText40.Multiline = True
        Me.txtSqlText40.Name = "txtSqlText40"
        Me.txtSqlText40.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText40.TabIndex = 64
        Me.txtSqlText40.Text = resources.GetString("txtSqlText40.Text")
        Me.txtSqlText40.Visible = False
        '
        'txtSqlText41
        '
        Me.txtSqlText41.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText41.Multiline = True
        Me.txtSqlText41.Name = "txtSqlText41"
        Me.txtSqlText41.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText41.TabIndex = 65
        Me.txtSqlText41.Text = resources.GetString("txtSqlText41.Text")
        Me.txtSqlText41.Visible = False
        '
        'txtSqlText42
        '
        Me.txtSqlText42.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText42.Multiline = True
        Me.txtSqlText42.Name = "txtSqlText42"
        Me.txtSqlText42.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText42.TabIndex = 66
        Me.txtSqlText42.Text = resources.GetString("txtSqlText42.Text")
        Me.txtSqlText42.Visible = False
        '
        'txtSqlText43
        '
        Me.txtSqlText43.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText43.Multiline = True
        Me.txtSqlText43.Name = "txtSqlText43"
        Me.txtSqlText43.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText43.TabIndex = 67
        Me.txtSqlText43.Text = resources.GetString("txtSqlText43.Text")
        Me.txtSqlText43.Visible = False
        '
        'txtSqlText44
        '
        Me.txtSqlText44.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText44.Multiline = True
        Me.txtSqlText44.Name = "txtSqlText44"
        Me.txtSqlText44.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText44.TabIndex = 68
        Me.txtSqlText44.Text = resources.GetString("txtSqlText44.Text")
        Me.txtSqlText44.Visible = False
        '
        'txtSqlText45
        '
        Me.txtSqlText45.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText45.Multiline = True
        Me.txtSqlText45.Name = "txtSqlText45"
        Me.txtSqlText45.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText45.TabIndex = 69
        Me.txtSqlText45.Text = resources.GetString("txtSqlText45.Text")
        Me.txtSqlText45.Visible = False
        '
        'txtSqlText46
        '
        Me.txtSqlText46.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText46.Multiline = True
        Me.txtSqlText46.Name = "txtSqlText46"
        Me.txtSqlText46.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText46.TabIndex = 70
        Me.txtSqlText46.Text = resources.GetString("txtSqlText46.Text")
        Me.txtSqlText46.Visible = False
        '
        'txtSqlText47
        '
        Me.txtSqlText47.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText47.Multiline = True
        Me.txtSqlText47.Name = "txtSqlText47"
        Me.txtSqlText47.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText47.TabIndex = 71
        Me.txtSqlText47.Text = resources.GetString("txtSqlText47.Text")
        Me.txtSqlText47.Visible = False
        '
        'txtSqlText48
        '
        Me.txtSqlText48.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText48.Multiline = True
        Me.txtSqlText48.Name = "txtSqlText48"
        Me.txtSqlText48.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText48.TabIndex = 72
        Me.txtSqlText48.Text = resources.GetString("txtSqlText48.Text")
        Me.txtSqlText48.Visible = False
        '
        'txtSqlText49
        '
        Me.txtSqlText49.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText49.Multiline = True
        Me.txtSqlText49.Name = "txtSqlText49"
        Me.txtSqlText49.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText49.TabIndex = 73
        Me.txtSqlText49.Text = resources.GetString("txtSqlText49.Text")
        Me.txtSqlText49.Visible = False
        '
        'txtSqlText50
        '
        Me.txtSqlText50.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText50.Multiline = True
        Me.txtSqlText50.Name = "txtSqlText50"
        Me.txtSqlText50.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText50.TabIndex = 74
        Me.txtSqlText50.Text = resources.GetString("txtSqlText50.Text")
        Me.txtSqlText50.Visible = False
        '
        'txtSqlText51
        '
        Me.txtSqlText51.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText51.Multiline = True
        Me.txtSqlText51.Name = "txtSqlText51"
        Me.txtSqlText51.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText51.TabIndex = 75
        Me.txtSqlText51.Text = resources.GetString("txtSqlText51.Text")
        Me.txtSqlText51.Visible = False
        '
        'txtSqlText52
        '
        Me.txtSqlText52.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText52.Multiline = True
        Me.txtSqlText52.Name = "txtSqlText52"
        Me.txtSqlText52.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText52.TabIndex = 76
        Me.txtSqlText52.Text = resources.GetString("txtSqlText52.Text")
        Me.txtSqlText52.Visible = False
        '
        'txtSqlText53
        '
        Me.txtSqlText53.Location = New System.Drawing.Point(222, 297)
        Me.txtSqlText53.Multiline = True
        Me.txtSqlText53.Name = "txtSqlText53"
        Me.txtSqlText53.Size = New System.Drawing.Size(386, 22)
        Me.txtSqlText53.TabIndex = 77
        Me.txtSqlText53.Text = resources.GetString("txtSqlText53.Text")
        Me.txtSqlText53.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.CausesValidation = False
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(614, 289)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(81, 25)
        Me.cmdClose.TabIndex = 78
        Me.cmdClose.Text = "&Exit"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmSystemType
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PaleGreen
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(755, 358)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtSqlText53)
        Me.Controls.Add(Me.txtSqlText52)
        Me.Controls.Add(Me.txtSqlText51)
        Me.Controls.Add(Me.txtSqlText50)
        Me.Controls.Add(Me.txtSqlText49)
        Me.Controls.Add(Me.txtSqlText48)
        Me.Controls.Add(Me.txtSqlText47)
        Me.Controls.Add(Me.txtSqlText46)
        Me.Controls.Add(Me.txtSqlText45)
        Me.Controls.Add(Me.txtSqlText44)
        Me.Controls.Add(Me.txtSqlText43)
        Me.Controls.Add(Me.txtSqlText42)
        Me.Controls.Add(Me.txtSqlText41)
        Me.Controls.Add(Me.txtSqlText40)
        Me.Controls.Add(Me.txtSqlText39)
        Me.Controls.Add(Me.txtSqlText38)
        Me.Controls.Add(Me.txtSqlText37)
        Me.Controls.Add(Me.txtSqlText36)
        Me.Controls.Add(Me.txtSqlText35)
        Me.Controls.Add(Me.txtSqlText34)
        Me.Controls.Add(Me.txtSqlText33)
        Me.Controls.Add(Me.txtSqlText32)
        Me.Controls.Add(Me.txtSqlText31)
        Me.Controls.Add(Me.txtSqlText30)
        Me.Controls.Add(Me.txtSqlText29)
        Me.Controls.Add(Me.txtSqlText28)
        Me.Controls.Add(Me.txtSqlText27)
        Me.Controls.Add(Me.txtSqlText26)
        Me.Controls.Add(Me.txtSqlText25)
        Me.Controls.Add(Me.txtSqlText24)
        Me.Controls.Add(Me.txtSqlText23)
        Me.Controls.Add(Me.txtSqlText22)
        Me.Controls.Add(Me.txtSqlText21)
        Me.Controls.Add(Me.txtSqlText20)
        Me.Controls.Add(Me.txtSqlText19)
        Me.Controls.Add(Me.txtSqlText18)
        Me.Controls.Add(Me.txtSqlText17)
        Me.Controls.Add(Me.txtSqlText16)
        Me.Controls.Add(Me.txtSqlText15)
        Me.Controls.Add(Me.txtSqlText14)
        Me.Controls.Add(Me.txtSqlText13)
        Me.Controls.Add(Me.txtSqlText12)
        Me.Controls.Add(Me.txtSqlText11)
        Me.Controls.Add(Me.txtSqlText10)
        Me.Controls.Add(Me.txtSqlText9)
        Me.Controls.Add(Me.txtSqlText8)
        Me.Controls.Add(Me.txtSqlText7)
        Me.Controls.Add(Me.txtSqlText6)
        Me.Controls.Add(Me.txtSqlText5)
        Me.Controls.Add(Me.txtSqlText4)
        Me.Controls.Add(Me.txtSqlText3)
        Me.Controls.Add(Me.txtSqlText2)
        Me.Controls.Add(Me.txtSqlText1)
        Me.Controls.Add(Me.txtSqlText0)
        Me.Controls.Add(Me.cmdAvailable)
        Me.Controls.Add(Me.optServer)
        Me.Controls.Add(Me.optClient)
        Me.Controls.Add(Me.txtDBName)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.cmdRefreshSSN)
        Me.Controls.Add(Me.cmbServerName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtUserPwd)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSystemType"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Type of System"
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSqlTextArray, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUserPwd As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbServerName As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRefreshSSN As System.Windows.Forms.Button
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents txtDBName As System.Windows.Forms.TextBox
    Friend WithEvents optClient As System.Windows.Forms.RadioButton
    Friend WithEvents optServer As System.Windows.Forms.RadioButton
    Friend WithEvents cmdAvailable As System.Windows.Forms.Button
    Friend WithEvents txtSqlText0 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText4 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText5 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText6 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText7 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText8 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText9 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText10 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText11 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText12 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText13 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText14 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText15 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText16 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText17 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText18 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText19 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText20 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText21 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText22 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText23 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText24 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText25 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText26 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText27 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText28 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText29 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText30 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText31 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText32 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText33 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText34 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText35 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText36 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText37 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText38 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText39 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText40 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText41 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText42 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText43 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText44 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText45 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText46 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText47 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText48 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText49 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText50 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText51 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText52 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlText53 As System.Windows.Forms.TextBox
    Friend WithEvents txtSqlTextArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
