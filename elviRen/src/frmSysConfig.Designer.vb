<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSysConfig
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
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.pnlPanel = New System.Windows.Forms.Panel()
        Me.txtCompTin = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCompEmail = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCompFax = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCompPhone = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCompAddress = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCompName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCompEcc = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(703, 377)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(86, 25)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(703, 408)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(86, 25)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'pnlPanel
        '
        Me.pnlPanel.AutoScroll = True
        Me.pnlPanel.BackColor = System.Drawing.Color.Transparent
        Me.pnlPanel.Controls.Add(Me.txtCompEcc)
        Me.pnlPanel.Controls.Add(Me.Label7)
        Me.pnlPanel.Controls.Add(Me.txtCompTin)
        Me.pnlPanel.Controls.Add(Me.Label6)
        Me.pnlPanel.Controls.Add(Me.txtCompEmail)
        Me.pnlPanel.Controls.Add(Me.Label5)
        Me.pnlPanel.Controls.Add(Me.txtCompFax)
        Me.pnlPanel.Controls.Add(Me.Label4)
        Me.pnlPanel.Controls.Add(Me.txtCompPhone)
        Me.pnlPanel.Controls.Add(Me.Label3)
        Me.pnlPanel.Controls.Add(Me.txtCompAddress)
        Me.pnlPanel.Controls.Add(Me.Label2)
        Me.pnlPanel.Controls.Add(Me.txtCompName)
        Me.pnlPanel.Controls.Add(Me.Label1)
        Me.pnlPanel.Location = New System.Drawing.Point(12, 12)
        Me.pnlPanel.Name = "pnlPanel"
        Me.pnlPanel.Size = New System.Drawing.Size(685, 421)
        Me.pnlPanel.TabIndex = 3
        '
        'txtCompTin
        '
        Me.txtCompTin.Location = New System.Drawing.Point(91, 222)
        Me.txtCompTin.Name = "txtCompTin"
        Me.txtCompTin.Size = New System.Drawing.Size(590, 20)
        Me.txtCompTin.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(3, 225)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "TIN Number"
        '
        'txtCompEmail
        '
        Me.txtCompEmail.Location = New System.Drawing.Point(91, 196)
        Me.txtCompEmail.Name = "txtCompEmail"
        Me.txtCompEmail.Size = New System.Drawing.Size(590, 20)
        Me.txtCompEmail.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(3, 199)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "EMail ID"
        '
        'txtCompFax
        '
        Me.txtCompFax.Location = New System.Drawing.Point(91, 170)
        Me.txtCompFax.Name = "txtCompFax"
        Me.txtCompFax.Size = New System.Drawing.Size(590, 20)
        Me.txtCompFax.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 173)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Fax No."
        '
        'txtCompPhone
        '
        Me.txtCompPhone.Location = New System.Drawing.Point(91, 144)
        Me.txtCompPhone.Name = "txtCompPhone"
        Me.txtCompPhone.Size = New System.Drawing.Size(590, 20)
        Me.txtCompPhone.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 147)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Phone No."
        '
        'txtCompAddress
        '
        Me.txtCompAddress.Location = New System.Drawing.Point(91, 30)
        Me.txtCompAddress.Multiline = True
        Me.txtCompAddress.Name = "txtCompAddress"
        Me.txtCompAddress.Size = New System.Drawing.Size(590, 108)
        Me.txtCompAddress.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Company Address"
        '
        'txtCompName
        '
        Me.txtCompName.Location = New System.Drawing.Point(91, 4)
        Me.txtCompName.Name = "txtCompName"
        Me.txtCompName.Size = New System.Drawing.Size(590, 20)
        Me.txtCompName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Company Name"
        '
        'txtCompEcc
        '
        Me.txtCompEcc.Location = New System.Drawing.Point(91, 248)
        Me.txtCompEcc.Name = "txtCompEcc"
        Me.txtCompEcc.Size = New System.Drawing.Size(590, 20)
        Me.txtCompEcc.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(3, 251)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "ECC Number"
        '
        'frmSysConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(801, 445)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlPanel)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmSysConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "System Configuration"
        Me.pnlPanel.ResumeLayout(False)
        Me.pnlPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents pnlPanel As System.Windows.Forms.Panel
    Friend WithEvents txtCompName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCompAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCompTin As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCompEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCompFax As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCompPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCompEcc As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
