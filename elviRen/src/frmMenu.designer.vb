<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtMnuName = New System.Windows.Forms.TextBox
        Me.txtMnuID = New System.Windows.Forms.TextBox
        Me.txtMnuDesc = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbRPTDE = New System.Windows.Forms.ComboBox
        Me.lblRPTTBL = New System.Windows.Forms.Label
        Me.cmbTblDesc = New System.Windows.Forms.ComboBox
        Me.cmbRPTNAME = New System.Windows.Forms.ComboBox
        Me.chkSubMnu = New System.Windows.Forms.CheckBox
        Me.cmbParentMnu = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(73, 150)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Menu Name"
        '
        'txtMnuName
        '
        Me.txtMnuName.Location = New System.Drawing.Point(163, 147)
        Me.txtMnuName.Name = "txtMnuName"
        Me.txtMnuName.Size = New System.Drawing.Size(364, 20)
        Me.txtMnuName.TabIndex = 0
        '
        'txtMnuID
        '
        Me.txtMnuID.Location = New System.Drawing.Point(163, 432)
        Me.txtMnuID.Name = "txtMnuID"
        Me.txtMnuID.Size = New System.Drawing.Size(40, 20)
        Me.txtMnuID.TabIndex = 2
        Me.txtMnuID.Visible = False
        '
        'txtMnuDesc
        '
        Me.txtMnuDesc.Location = New System.Drawing.Point(163, 200)
        Me.txtMnuDesc.Name = "txtMnuDesc"
        Me.txtMnuDesc.Size = New System.Drawing.Size(364, 20)
        Me.txtMnuDesc.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(73, 203)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Description"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(73, 256)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Menu Type"
        '
        'cmbRPTDE
        '
        Me.cmbRPTDE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRPTDE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRPTDE.FormattingEnabled = True
        Me.cmbRPTDE.Items.AddRange(New Object() {"Data Entry", "Reporting"})
        Me.cmbRPTDE.Location = New System.Drawing.Point(163, 253)
        Me.cmbRPTDE.Name = "cmbRPTDE"
        Me.cmbRPTDE.Size = New System.Drawing.Size(364, 21)
        Me.cmbRPTDE.TabIndex = 2
        '
        'lblRPTTBL
        '
        Me.lblRPTTBL.AutoSize = True
        Me.lblRPTTBL.BackColor = System.Drawing.Color.Transparent
        Me.lblRPTTBL.Location = New System.Drawing.Point(73, 309)
        Me.lblRPTTBL.Name = "lblRPTTBL"
        Me.lblRPTTBL.Size = New System.Drawing.Size(34, 13)
        Me.lblRPTTBL.TabIndex = 12
        Me.lblRPTTBL.Text = "Table"
        '
        'cmbTblDesc
        '
        Me.cmbTblDesc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTblDesc.FormattingEnabled = True
        Me.cmbTblDesc.Location = New System.Drawing.Point(163, 306)
        Me.cmbTblDesc.Name = "cmbTblDesc"
        Me.cmbTblDesc.Size = New System.Drawing.Size(364, 21)
        Me.cmbTblDesc.TabIndex = 3
        Me.cmbTblDesc.Visible = False
        '
        'cmbRPTNAME
        '
        Me.cmbRPTNAME.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRPTNAME.FormattingEnabled = True
        Me.cmbRPTNAME.Location = New System.Drawing.Point(163, 306)
        Me.cmbRPTNAME.Name = "cmbRPTNAME"
        Me.cmbRPTNAME.Size = New System.Drawing.Size(364, 21)
        Me.cmbRPTNAME.TabIndex = 4
        Me.cmbRPTNAME.Visible = False
        '
        'chkSubMnu
        '
        Me.chkSubMnu.AutoSize = True
        Me.chkSubMnu.BackColor = System.Drawing.Color.Transparent
        Me.chkSubMnu.Location = New System.Drawing.Point(76, 353)
        Me.chkSubMnu.Name = "chkSubMnu"
        Me.chkSubMnu.Size = New System.Drawing.Size(75, 17)
        Me.chkSubMnu.TabIndex = 5
        Me.chkSubMnu.Text = "Sub Menu"
        Me.chkSubMnu.UseVisualStyleBackColor = False
        '
        'cmbParentMnu
        '
        Me.cmbParentMnu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParentMnu.FormattingEnabled = True
        Me.cmbParentMnu.Location = New System.Drawing.Point(163, 394)
        Me.cmbParentMnu.Name = "cmbParentMnu"
        Me.cmbParentMnu.Size = New System.Drawing.Size(364, 21)
        Me.cmbParentMnu.TabIndex = 6
        Me.cmbParentMnu.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(73, 397)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Parent Menu"
        Me.Label3.Visible = False
        '
        'frmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PaleGreen
        Me.ClientSize = New System.Drawing.Size(794, 531)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbParentMnu)
        Me.Controls.Add(Me.chkSubMnu)
        Me.Controls.Add(Me.cmbRPTNAME)
        Me.Controls.Add(Me.lblRPTTBL)
        Me.Controls.Add(Me.cmbTblDesc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbRPTDE)
        Me.Controls.Add(Me.txtMnuDesc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMnuID)
        Me.Controls.Add(Me.txtMnuName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmMenu"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Menu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMnuName As System.Windows.Forms.TextBox
    Friend WithEvents txtMnuID As System.Windows.Forms.TextBox
    Friend WithEvents txtMnuDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbRPTDE As System.Windows.Forms.ComboBox
    Friend WithEvents lblRPTTBL As System.Windows.Forms.Label
    Friend WithEvents cmbTblDesc As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRPTNAME As System.Windows.Forms.ComboBox
    Friend WithEvents chkSubMnu As System.Windows.Forms.CheckBox
    Friend WithEvents cmbParentMnu As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
