<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomRPT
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCRNAME = New System.Windows.Forms.TextBox()
        Me.txtCRID = New System.Windows.Forms.TextBox()
        Me.txtPRMNAME = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbPRMTYPE = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lvPRM = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmbSPNAME = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRPTName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.cmdRPTExport = New System.Windows.Forms.Button()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.cmbLISTNAME = New System.Windows.Forms.ComboBox()
        Me.chkPickYN = New System.Windows.Forms.CheckBox()
        Me.txtPrmDesc = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(72, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Report Name"
        '
        'txtCRNAME
        '
        Me.txtCRNAME.Location = New System.Drawing.Point(162, 34)
        Me.txtCRNAME.MaxLength = 50
        Me.txtCRNAME.Name = "txtCRNAME"
        Me.txtCRNAME.Size = New System.Drawing.Size(224, 20)
        Me.txtCRNAME.TabIndex = 0
        '
        'txtCRID
        '
        Me.txtCRID.Location = New System.Drawing.Point(345, 485)
        Me.txtCRID.Name = "txtCRID"
        Me.txtCRID.Size = New System.Drawing.Size(40, 20)
        Me.txtCRID.TabIndex = 2
        Me.txtCRID.Visible = False
        '
        'txtPRMNAME
        '
        Me.txtPRMNAME.Location = New System.Drawing.Point(162, 119)
        Me.txtPRMNAME.MaxLength = 50
        Me.txtPRMNAME.Name = "txtPRMNAME"
        Me.txtPRMNAME.Size = New System.Drawing.Size(304, 20)
        Me.txtPRMNAME.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(72, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Parameter Name"
        '
        'cmbPRMTYPE
        '
        Me.cmbPRMTYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPRMTYPE.FormattingEnabled = True
        Me.cmbPRMTYPE.Items.AddRange(New Object() {"DateTime", "Decimal", "Number", "Text", "Yes/No"})
        Me.cmbPRMTYPE.Location = New System.Drawing.Point(162, 209)
        Me.cmbPRMTYPE.Name = "cmbPRMTYPE"
        Me.cmbPRMTYPE.Size = New System.Drawing.Size(304, 21)
        Me.cmbPRMTYPE.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(72, 212)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Data Type"
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(381, 432)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(84, 22)
        Me.cmdOK.TabIndex = 15
        Me.cmdOK.Text = "&Add Field"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lvPRM
        '
        Me.lvPRM.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvPRM.FullRowSelect = True
        Me.lvPRM.HideSelection = False
        Me.lvPRM.Location = New System.Drawing.Point(489, 119)
        Me.lvPRM.MultiSelect = False
        Me.lvPRM.Name = "lvPRM"
        Me.lvPRM.Size = New System.Drawing.Size(264, 307)
        Me.lvPRM.TabIndex = 3
        Me.lvPRM.UseCompatibleStateImageBehavior = False
        Me.lvPRM.View = System.Windows.Forms.View.Details
        '
        'cmdCancel
        '
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(291, 432)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(84, 22)
        Me.cmdCancel.TabIndex = 16
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(541, 432)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(103, 22)
        Me.cmdDelete.TabIndex = 18
        Me.cmdDelete.Text = "&Delete Parameter"
        Me.cmdDelete.UseVisualStyleBackColor = True
        Me.cmdDelete.Visible = False
        '
        'cmdEdit
        '
        Me.cmdEdit.Enabled = False
        Me.cmdEdit.Location = New System.Drawing.Point(650, 432)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(103, 22)
        Me.cmdEdit.TabIndex = 17
        Me.cmdEdit.Text = "&Edit Parameter"
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'cmbSPNAME
        '
        Me.cmbSPNAME.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSPNAME.FormattingEnabled = True
        Me.cmbSPNAME.Location = New System.Drawing.Point(489, 34)
        Me.cmbSPNAME.Name = "cmbSPNAME"
        Me.cmbSPNAME.Size = New System.Drawing.Size(264, 21)
        Me.cmbSPNAME.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(393, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Stored Procedure"
        '
        'txtRPTName
        '
        Me.txtRPTName.Location = New System.Drawing.Point(161, 60)
        Me.txtRPTName.MaxLength = 50
        Me.txtRPTName.Name = "txtRPTName"
        Me.txtRPTName.ReadOnly = True
        Me.txtRPTName.Size = New System.Drawing.Size(549, 20)
        Me.txtRPTName.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(72, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Report File Name"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.Location = New System.Drawing.Point(716, 60)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(37, 22)
        Me.cmdBrowse.TabIndex = 23
        Me.cmdBrowse.Text = "...."
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'cmdRPTExport
        '
        Me.cmdRPTExport.Location = New System.Drawing.Point(74, 432)
        Me.cmdRPTExport.Name = "cmdRPTExport"
        Me.cmdRPTExport.Size = New System.Drawing.Size(168, 22)
        Me.cmdRPTExport.TabIndex = 24
        Me.cmdRPTExport.Text = "E&xport as Crystal Report"
        Me.cmdRPTExport.UseVisualStyleBackColor = True
        '
        'cmbLISTNAME
        '
        Me.cmbLISTNAME.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLISTNAME.FormattingEnabled = True
        Me.cmbLISTNAME.Location = New System.Drawing.Point(162, 316)
        Me.cmbLISTNAME.Name = "cmbLISTNAME"
        Me.cmbLISTNAME.Size = New System.Drawing.Size(304, 21)
        Me.cmbLISTNAME.TabIndex = 8
        Me.cmbLISTNAME.Visible = False
        '
        'chkPickYN
        '
        Me.chkPickYN.AutoSize = True
        Me.chkPickYN.BackColor = System.Drawing.Color.Transparent
        Me.chkPickYN.Location = New System.Drawing.Point(75, 318)
        Me.chkPickYN.Name = "chkPickYN"
        Me.chkPickYN.Size = New System.Drawing.Size(89, 17)
        Me.chkPickYN.TabIndex = 7
        Me.chkPickYN.Text = "Pick from List"
        Me.chkPickYN.UseVisualStyleBackColor = False
        '
        'txtPrmDesc
        '
        Me.txtPrmDesc.Location = New System.Drawing.Point(162, 164)
        Me.txtPrmDesc.MaxLength = 50
        Me.txtPrmDesc.Name = "txtPrmDesc"
        Me.txtPrmDesc.Size = New System.Drawing.Size(304, 20)
        Me.txtPrmDesc.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(72, 167)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Description"
        '
        'frmCustomRPT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PaleGreen
        Me.ClientSize = New System.Drawing.Size(794, 531)
        Me.Controls.Add(Me.cmbLISTNAME)
        Me.Controls.Add(Me.chkPickYN)
        Me.Controls.Add(Me.txtPrmDesc)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdRPTExport)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.txtRPTName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbSPNAME)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lvPRM)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbPRMTYPE)
        Me.Controls.Add(Me.txtPRMNAME)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCRID)
        Me.Controls.Add(Me.txtCRNAME)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCustomRPT"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Custom Reports"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCRNAME As System.Windows.Forms.TextBox
    Friend WithEvents txtCRID As System.Windows.Forms.TextBox
    Friend WithEvents txtPRMNAME As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbPRMTYPE As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lvPRM As System.Windows.Forms.ListView
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmbSPNAME As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRPTName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdRPTExport As System.Windows.Forms.Button
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmbLISTNAME As System.Windows.Forms.ComboBox
    Friend WithEvents chkPickYN As System.Windows.Forms.CheckBox
    Friend WithEvents txtPrmDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
