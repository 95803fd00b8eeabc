<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewMsg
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
        Me.txtMSGNOTES = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbMSGRECEIVER = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbMSGPRIORTY = New System.Windows.Forms.ComboBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSend = New System.Windows.Forms.Button
        Me.txtMSGSUBJECT = New System.Windows.Forms.TextBox
        Me.dtpMsgDate = New System.Windows.Forms.DateTimePicker
        Me.txtMSGSENDER = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtMSGNOTES
        '
        Me.txtMSGNOTES.Location = New System.Drawing.Point(15, 117)
        Me.txtMSGNOTES.MaxLength = 50
        Me.txtMSGNOTES.Multiline = True
        Me.txtMSGNOTES.Name = "txtMSGNOTES"
        Me.txtMSGNOTES.Size = New System.Drawing.Size(767, 376)
        Me.txtMSGNOTES.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "To"
        '
        'cmbMSGRECEIVER
        '
        Me.cmbMSGRECEIVER.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMSGRECEIVER.FormattingEnabled = True
        Me.cmbMSGRECEIVER.Location = New System.Drawing.Point(103, 38)
        Me.cmbMSGRECEIVER.Name = "cmbMSGRECEIVER"
        Me.cmbMSGRECEIVER.Size = New System.Drawing.Size(385, 21)
        Me.cmbMSGRECEIVER.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Subject"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Send Date"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(281, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Priorty"
        '
        'cmbMSGPRIORTY
        '
        Me.cmbMSGPRIORTY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMSGPRIORTY.FormattingEnabled = True
        Me.cmbMSGPRIORTY.Items.AddRange(New Object() {"Low", "Normal", "High"})
        Me.cmbMSGPRIORTY.Location = New System.Drawing.Point(372, 90)
        Me.cmbMSGPRIORTY.Name = "cmbMSGPRIORTY"
        Me.cmbMSGPRIORTY.Size = New System.Drawing.Size(116, 21)
        Me.cmbMSGPRIORTY.TabIndex = 27
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(112, 499)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 22)
        Me.cmdCancel.TabIndex = 30
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSend
        '
        Me.cmdSend.Location = New System.Drawing.Point(15, 499)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(91, 22)
        Me.cmdSend.TabIndex = 29
        Me.cmdSend.Text = "&Send"
        Me.cmdSend.UseVisualStyleBackColor = True
        '
        'txtMSGSUBJECT
        '
        Me.txtMSGSUBJECT.Location = New System.Drawing.Point(103, 65)
        Me.txtMSGSUBJECT.MaxLength = 50
        Me.txtMSGSUBJECT.Name = "txtMSGSUBJECT"
        Me.txtMSGSUBJECT.Size = New System.Drawing.Size(679, 20)
        Me.txtMSGSUBJECT.TabIndex = 31
        '
        'dtpMsgDate
        '
        Me.dtpMsgDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpMsgDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMsgDate.Location = New System.Drawing.Point(103, 91)
        Me.dtpMsgDate.Name = "dtpMsgDate"
        Me.dtpMsgDate.Size = New System.Drawing.Size(116, 20)
        Me.dtpMsgDate.TabIndex = 33
        '
        'txtMSGSENDER
        '
        Me.txtMSGSENDER.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMSGSENDER.Enabled = False
        Me.txtMSGSENDER.Location = New System.Drawing.Point(103, 12)
        Me.txtMSGSENDER.MaxLength = 50
        Me.txtMSGSENDER.Name = "txtMSGSENDER"
        Me.txtMSGSENDER.Size = New System.Drawing.Size(385, 13)
        Me.txtMSGSENDER.TabIndex = 35
        Me.txtMSGSENDER.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(12, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "From"
        '
        'frmNewMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 533)
        Me.Controls.Add(Me.txtMSGSENDER)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dtpMsgDate)
        Me.Controls.Add(Me.txtMSGSUBJECT)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbMSGPRIORTY)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbMSGRECEIVER)
        Me.Controls.Add(Me.txtMSGNOTES)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmNewMsg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "New Message"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtMSGNOTES As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbMSGRECEIVER As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbMSGPRIORTY As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents txtMSGSUBJECT As System.Windows.Forms.TextBox
    Friend WithEvents dtpMsgDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtMSGSENDER As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
