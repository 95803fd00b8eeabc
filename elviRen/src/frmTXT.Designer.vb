<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTXT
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
        Me.txtTXT = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbValidation = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbFLD = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'txtTXT
        '
        Me.txtTXT.Location = New System.Drawing.Point(12, 38)
        Me.txtTXT.MaxLength = 8000
        Me.txtTXT.Multiline = True
        Me.txtTXT.Name = "txtTXT"
        Me.txtTXT.Size = New System.Drawing.Size(638, 219)
        Me.txtTXT.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(564, 263)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(86, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(564, 294)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(86, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Validation"
        '
        'cmbValidation
        '
        Me.cmbValidation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidation.FormattingEnabled = True
        Me.cmbValidation.Items.AddRange(New Object() {"Greater Than and Equal To"})
        Me.cmbValidation.Location = New System.Drawing.Point(71, 12)
        Me.cmbValidation.Name = "cmbValidation"
        Me.cmbValidation.Size = New System.Drawing.Size(156, 21)
        Me.cmbValidation.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(248, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Current Data Fields"
        '
        'cmbFLD
        '
        Me.cmbFLD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFLD.FormattingEnabled = True
        Me.cmbFLD.Items.AddRange(New Object() {"Greater Than and Equal To"})
        Me.cmbFLD.Location = New System.Drawing.Point(348, 12)
        Me.cmbFLD.Name = "cmbFLD"
        Me.cmbFLD.Size = New System.Drawing.Size(302, 21)
        Me.cmbFLD.TabIndex = 23
        '
        'frmTXT
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PaleGreen
        Me.ClientSize = New System.Drawing.Size(662, 331)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbFLD)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbValidation)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtTXT)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmTXT"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TXT"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTXT As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbValidation As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbFLD As System.Windows.Forms.ComboBox
End Class
