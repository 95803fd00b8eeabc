<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTable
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
        Me.txtTblDesc = New System.Windows.Forms.TextBox
        Me.txtTblID = New System.Windows.Forms.TextBox
        Me.txtFldName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtFldDesc = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbDataType = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkHideYN = New System.Windows.Forms.CheckBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lvFLD = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdUp = New System.Windows.Forms.Button
        Me.cmdDown = New System.Windows.Forms.Button
        Me.chkUniqueYN = New System.Windows.Forms.CheckBox
        Me.chkNBlankYN = New System.Windows.Forms.CheckBox
        Me.chkPickYN = New System.Windows.Forms.CheckBox
        Me.chkDisableYN = New System.Windows.Forms.CheckBox
        Me.chkDefaultValue = New System.Windows.Forms.CheckBox
        Me.chkAutoYN = New System.Windows.Forms.CheckBox
        Me.cmbLISTNAME = New System.Windows.Forms.ComboBox
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdEdit = New System.Windows.Forms.Button
        Me.chkValidation = New System.Windows.Forms.CheckBox
        Me.cmdDefaultValue = New System.Windows.Forms.Button
        Me.cmdValidation = New System.Windows.Forms.Button
        Me.txtDefaultValueText = New System.Windows.Forms.TextBox
        Me.txtValidationText = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(72, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Table Name"
        '
        'txtTblDesc
        '
        Me.txtTblDesc.Location = New System.Drawing.Point(162, 34)
        Me.txtTblDesc.MaxLength = 50
        Me.txtTblDesc.Name = "txtTblDesc"
        Me.txtTblDesc.Size = New System.Drawing.Size(591, 20)
        Me.txtTblDesc.TabIndex = 1
        '
        'txtTblID
        '
        Me.txtTblID.Location = New System.Drawing.Point(345, 485)
        Me.txtTblID.Name = "txtTblID"
        Me.txtTblID.Size = New System.Drawing.Size(40, 20)
        Me.txtTblID.TabIndex = 2
        Me.txtTblID.Visible = False
        '
        'txtFldName
        '
        Me.txtFldName.Location = New System.Drawing.Point(162, 119)
        Me.txtFldName.MaxLength = 50
        Me.txtFldName.Name = "txtFldName"
        Me.txtFldName.Size = New System.Drawing.Size(304, 20)
        Me.txtFldName.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(72, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Field Name"
        '
        'txtFldDesc
        '
        Me.txtFldDesc.Location = New System.Drawing.Point(162, 171)
        Me.txtFldDesc.MaxLength = 50
        Me.txtFldDesc.Name = "txtFldDesc"
        Me.txtFldDesc.Size = New System.Drawing.Size(304, 20)
        Me.txtFldDesc.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(72, 174)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Description"
        '
        'cmbDataType
        '
        Me.cmbDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataType.FormattingEnabled = True
        Me.cmbDataType.Items.AddRange(New Object() {"DateTime", "Decimal", "Number", "Text", "Yes/No", "Image"})
        Me.cmbDataType.Location = New System.Drawing.Point(162, 224)
        Me.cmbDataType.Name = "cmbDataType"
        Me.cmbDataType.Size = New System.Drawing.Size(304, 21)
        Me.cmbDataType.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(72, 227)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Data Type"
        '
        'chkHideYN
        '
        Me.chkHideYN.AutoSize = True
        Me.chkHideYN.BackColor = System.Drawing.Color.Transparent
        Me.chkHideYN.Location = New System.Drawing.Point(381, 277)
        Me.chkHideYN.Name = "chkHideYN"
        Me.chkHideYN.Size = New System.Drawing.Size(85, 17)
        Me.chkHideYN.TabIndex = 10
        Me.chkHideYN.Text = "Hidden Field"
        Me.chkHideYN.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(381, 432)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(84, 22)
        Me.cmdOK.TabIndex = 21
        Me.cmdOK.Text = "&Add Field"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lvFLD
        '
        Me.lvFLD.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvFLD.FullRowSelect = True
        Me.lvFLD.HideSelection = False
        Me.lvFLD.Location = New System.Drawing.Point(489, 119)
        Me.lvFLD.MultiSelect = False
        Me.lvFLD.Name = "lvFLD"
        Me.lvFLD.Size = New System.Drawing.Size(264, 307)
        Me.lvFLD.TabIndex = 12
        Me.lvFLD.UseCompatibleStateImageBehavior = False
        Me.lvFLD.View = System.Windows.Forms.View.Details
        '
        'cmdCancel
        '
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(291, 432)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(84, 22)
        Me.cmdCancel.TabIndex = 22
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(72, 384)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Field Order"
        '
        'cmdUp
        '
        Me.cmdUp.Enabled = False
        Me.cmdUp.Location = New System.Drawing.Point(162, 379)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(22, 22)
        Me.cmdUp.TabIndex = 19
        Me.cmdUp.Text = "▲"
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdDown
        '
        Me.cmdDown.Enabled = False
        Me.cmdDown.Location = New System.Drawing.Point(183, 379)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(22, 22)
        Me.cmdDown.TabIndex = 20
        Me.cmdDown.Text = "▼"
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'chkUniqueYN
        '
        Me.chkUniqueYN.AutoSize = True
        Me.chkUniqueYN.BackColor = System.Drawing.Color.Transparent
        Me.chkUniqueYN.Location = New System.Drawing.Point(233, 277)
        Me.chkUniqueYN.Name = "chkUniqueYN"
        Me.chkUniqueYN.Size = New System.Drawing.Size(60, 17)
        Me.chkUniqueYN.TabIndex = 9
        Me.chkUniqueYN.Text = "Unique"
        Me.chkUniqueYN.UseVisualStyleBackColor = False
        '
        'chkNBlankYN
        '
        Me.chkNBlankYN.AutoSize = True
        Me.chkNBlankYN.BackColor = System.Drawing.Color.Transparent
        Me.chkNBlankYN.Location = New System.Drawing.Point(75, 300)
        Me.chkNBlankYN.Name = "chkNBlankYN"
        Me.chkNBlankYN.Size = New System.Drawing.Size(110, 17)
        Me.chkNBlankYN.TabIndex = 11
        Me.chkNBlankYN.Text = "Not Blank or Zero"
        Me.chkNBlankYN.UseVisualStyleBackColor = False
        '
        'chkPickYN
        '
        Me.chkPickYN.AutoSize = True
        Me.chkPickYN.BackColor = System.Drawing.Color.Transparent
        Me.chkPickYN.Location = New System.Drawing.Point(75, 323)
        Me.chkPickYN.Name = "chkPickYN"
        Me.chkPickYN.Size = New System.Drawing.Size(89, 17)
        Me.chkPickYN.TabIndex = 16
        Me.chkPickYN.Text = "Pick from List"
        Me.chkPickYN.UseVisualStyleBackColor = False
        '
        'chkDisableYN
        '
        Me.chkDisableYN.AutoSize = True
        Me.chkDisableYN.BackColor = System.Drawing.Color.Transparent
        Me.chkDisableYN.Location = New System.Drawing.Point(75, 277)
        Me.chkDisableYN.Name = "chkDisableYN"
        Me.chkDisableYN.Size = New System.Drawing.Size(61, 17)
        Me.chkDisableYN.TabIndex = 8
        Me.chkDisableYN.Text = "Disable"
        Me.chkDisableYN.UseVisualStyleBackColor = False
        '
        'chkDefaultValue
        '
        Me.chkDefaultValue.AutoSize = True
        Me.chkDefaultValue.BackColor = System.Drawing.Color.Transparent
        Me.chkDefaultValue.Location = New System.Drawing.Point(233, 300)
        Me.chkDefaultValue.Name = "chkDefaultValue"
        Me.chkDefaultValue.Size = New System.Drawing.Size(90, 17)
        Me.chkDefaultValue.TabIndex = 12
        Me.chkDefaultValue.Text = "Default Value"
        Me.chkDefaultValue.UseVisualStyleBackColor = False
        Me.chkDefaultValue.Visible = False
        '
        'chkAutoYN
        '
        Me.chkAutoYN.AutoSize = True
        Me.chkAutoYN.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoYN.Location = New System.Drawing.Point(75, 346)
        Me.chkAutoYN.Name = "chkAutoYN"
        Me.chkAutoYN.Size = New System.Drawing.Size(101, 17)
        Me.chkAutoYN.TabIndex = 18
        Me.chkAutoYN.Text = "Auto Generated"
        Me.chkAutoYN.UseVisualStyleBackColor = False
        Me.chkAutoYN.Visible = False
        '
        'cmbLISTNAME
        '
        Me.cmbLISTNAME.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLISTNAME.FormattingEnabled = True
        Me.cmbLISTNAME.Location = New System.Drawing.Point(162, 321)
        Me.cmbLISTNAME.Name = "cmbLISTNAME"
        Me.cmbLISTNAME.Size = New System.Drawing.Size(304, 21)
        Me.cmbLISTNAME.TabIndex = 17
        Me.cmbLISTNAME.Visible = False
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(579, 432)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(84, 22)
        Me.cmdDelete.TabIndex = 24
        Me.cmdDelete.Text = "&Delete Field"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdEdit
        '
        Me.cmdEdit.Enabled = False
        Me.cmdEdit.Location = New System.Drawing.Point(669, 432)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(84, 22)
        Me.cmdEdit.TabIndex = 23
        Me.cmdEdit.Text = "&Edit Field"
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'chkValidation
        '
        Me.chkValidation.AutoSize = True
        Me.chkValidation.BackColor = System.Drawing.Color.Transparent
        Me.chkValidation.Location = New System.Drawing.Point(381, 300)
        Me.chkValidation.Name = "chkValidation"
        Me.chkValidation.Size = New System.Drawing.Size(72, 17)
        Me.chkValidation.TabIndex = 14
        Me.chkValidation.Text = "Validation"
        Me.chkValidation.UseVisualStyleBackColor = False
        Me.chkValidation.Visible = False
        '
        'cmdDefaultValue
        '
        Me.cmdDefaultValue.Location = New System.Drawing.Point(291, 348)
        Me.cmdDefaultValue.Name = "cmdDefaultValue"
        Me.cmdDefaultValue.Size = New System.Drawing.Size(84, 22)
        Me.cmdDefaultValue.TabIndex = 13
        Me.cmdDefaultValue.Text = "De&fault Value"
        Me.cmdDefaultValue.UseVisualStyleBackColor = True
        '
        'cmdValidation
        '
        Me.cmdValidation.Location = New System.Drawing.Point(381, 348)
        Me.cmdValidation.Name = "cmdValidation"
        Me.cmdValidation.Size = New System.Drawing.Size(84, 22)
        Me.cmdValidation.TabIndex = 15
        Me.cmdValidation.Text = "&Validation"
        Me.cmdValidation.UseVisualStyleBackColor = True
        '
        'txtDefaultValueText
        '
        Me.txtDefaultValueText.Location = New System.Drawing.Point(291, 376)
        Me.txtDefaultValueText.Name = "txtDefaultValueText"
        Me.txtDefaultValueText.Size = New System.Drawing.Size(40, 20)
        Me.txtDefaultValueText.TabIndex = 25
        Me.txtDefaultValueText.Visible = False
        '
        'txtValidationText
        '
        Me.txtValidationText.Location = New System.Drawing.Point(381, 376)
        Me.txtValidationText.Name = "txtValidationText"
        Me.txtValidationText.Size = New System.Drawing.Size(40, 20)
        Me.txtValidationText.TabIndex = 26
        Me.txtValidationText.Visible = False
        '
        'frmTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PaleGreen
        Me.ClientSize = New System.Drawing.Size(794, 531)
        Me.Controls.Add(Me.txtValidationText)
        Me.Controls.Add(Me.txtDefaultValueText)
        Me.Controls.Add(Me.cmdValidation)
        Me.Controls.Add(Me.cmdDefaultValue)
        Me.Controls.Add(Me.chkValidation)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmbLISTNAME)
        Me.Controls.Add(Me.chkAutoYN)
        Me.Controls.Add(Me.chkDefaultValue)
        Me.Controls.Add(Me.chkDisableYN)
        Me.Controls.Add(Me.chkPickYN)
        Me.Controls.Add(Me.chkNBlankYN)
        Me.Controls.Add(Me.chkUniqueYN)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lvFLD)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.chkHideYN)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbDataType)
        Me.Controls.Add(Me.txtFldDesc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFldName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTblID)
        Me.Controls.Add(Me.txtTblDesc)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmTable"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tables"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTblDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtTblID As System.Windows.Forms.TextBox
    Friend WithEvents txtFldName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFldDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbDataType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkHideYN As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lvFLD As System.Windows.Forms.ListView
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents chkUniqueYN As System.Windows.Forms.CheckBox
    Friend WithEvents chkNBlankYN As System.Windows.Forms.CheckBox
    Friend WithEvents chkPickYN As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisableYN As System.Windows.Forms.CheckBox
    Friend WithEvents chkDefaultValue As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoYN As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLISTNAME As System.Windows.Forms.ComboBox
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents chkValidation As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDefaultValue As System.Windows.Forms.Button
    Friend WithEvents cmdValidation As System.Windows.Forms.Button
    Friend WithEvents txtDefaultValueText As System.Windows.Forms.TextBox
    Friend WithEvents txtValidationText As System.Windows.Forms.TextBox
End Class
