<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuRights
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
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.chkAdd = New System.Windows.Forms.CheckBox
        Me.chkEdit = New System.Windows.Forms.CheckBox
        Me.chkFind = New System.Windows.Forms.CheckBox
        Me.chkDelete = New System.Windows.Forms.CheckBox
        Me.chkFirst = New System.Windows.Forms.CheckBox
        Me.chkBack = New System.Windows.Forms.CheckBox
        Me.chkNext = New System.Windows.Forms.CheckBox
        Me.chkLast = New System.Windows.Forms.CheckBox
        Me.lnkSelectAll = New System.Windows.Forms.LinkLabel
        Me.lnkDeselectAll = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(38, 127)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(65, 22)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(131, 127)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(65, 22)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'chkAdd
        '
        Me.chkAdd.AutoSize = True
        Me.chkAdd.BackColor = System.Drawing.Color.Transparent
        Me.chkAdd.Location = New System.Drawing.Point(38, 35)
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Size = New System.Drawing.Size(45, 17)
        Me.chkAdd.TabIndex = 0
        Me.chkAdd.Text = "&Add"
        Me.chkAdd.UseVisualStyleBackColor = False
        '
        'chkEdit
        '
        Me.chkEdit.AutoSize = True
        Me.chkEdit.BackColor = System.Drawing.Color.Transparent
        Me.chkEdit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEdit.Location = New System.Drawing.Point(152, 35)
        Me.chkEdit.Name = "chkEdit"
        Me.chkEdit.Size = New System.Drawing.Size(44, 17)
        Me.chkEdit.TabIndex = 1
        Me.chkEdit.Text = "&Edit"
        Me.chkEdit.UseVisualStyleBackColor = False
        '
        'chkFind
        '
        Me.chkFind.AutoSize = True
        Me.chkFind.BackColor = System.Drawing.Color.Transparent
        Me.chkFind.Location = New System.Drawing.Point(38, 58)
        Me.chkFind.Name = "chkFind"
        Me.chkFind.Size = New System.Drawing.Size(46, 17)
        Me.chkFind.TabIndex = 2
        Me.chkFind.Text = "Fi&nd"
        Me.chkFind.UseVisualStyleBackColor = False
        '
        'chkDelete
        '
        Me.chkDelete.AutoSize = True
        Me.chkDelete.BackColor = System.Drawing.Color.Transparent
        Me.chkDelete.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDelete.Location = New System.Drawing.Point(139, 58)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(57, 17)
        Me.chkDelete.TabIndex = 3
        Me.chkDelete.Text = "&Delete"
        Me.chkDelete.UseVisualStyleBackColor = False
        '
        'chkFirst
        '
        Me.chkFirst.AutoSize = True
        Me.chkFirst.BackColor = System.Drawing.Color.Transparent
        Me.chkFirst.Location = New System.Drawing.Point(38, 81)
        Me.chkFirst.Name = "chkFirst"
        Me.chkFirst.Size = New System.Drawing.Size(45, 17)
        Me.chkFirst.TabIndex = 4
        Me.chkFirst.Text = "&First"
        Me.chkFirst.UseVisualStyleBackColor = False
        '
        'chkBack
        '
        Me.chkBack.AutoSize = True
        Me.chkBack.BackColor = System.Drawing.Color.Transparent
        Me.chkBack.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBack.Location = New System.Drawing.Point(145, 81)
        Me.chkBack.Name = "chkBack"
        Me.chkBack.Size = New System.Drawing.Size(51, 17)
        Me.chkBack.TabIndex = 5
        Me.chkBack.Text = "&Back"
        Me.chkBack.UseVisualStyleBackColor = False
        '
        'chkNext
        '
        Me.chkNext.AutoSize = True
        Me.chkNext.BackColor = System.Drawing.Color.Transparent
        Me.chkNext.Location = New System.Drawing.Point(38, 104)
        Me.chkNext.Name = "chkNext"
        Me.chkNext.Size = New System.Drawing.Size(48, 17)
        Me.chkNext.TabIndex = 6
        Me.chkNext.Text = "&Next"
        Me.chkNext.UseVisualStyleBackColor = False
        '
        'chkLast
        '
        Me.chkLast.AutoSize = True
        Me.chkLast.BackColor = System.Drawing.Color.Transparent
        Me.chkLast.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLast.Location = New System.Drawing.Point(150, 104)
        Me.chkLast.Name = "chkLast"
        Me.chkLast.Size = New System.Drawing.Size(46, 17)
        Me.chkLast.TabIndex = 7
        Me.chkLast.Text = "&Last"
        Me.chkLast.UseVisualStyleBackColor = False
        '
        'lnkSelectAll
        '
        Me.lnkSelectAll.AutoSize = True
        Me.lnkSelectAll.BackColor = System.Drawing.Color.Transparent
        Me.lnkSelectAll.Location = New System.Drawing.Point(35, 9)
        Me.lnkSelectAll.Name = "lnkSelectAll"
        Me.lnkSelectAll.Size = New System.Drawing.Size(51, 13)
        Me.lnkSelectAll.TabIndex = 10
        Me.lnkSelectAll.TabStop = True
        Me.lnkSelectAll.Text = "&Select All"
        '
        'lnkDeselectAll
        '
        Me.lnkDeselectAll.AutoSize = True
        Me.lnkDeselectAll.BackColor = System.Drawing.Color.Transparent
        Me.lnkDeselectAll.Location = New System.Drawing.Point(137, 9)
        Me.lnkDeselectAll.Name = "lnkDeselectAll"
        Me.lnkDeselectAll.Size = New System.Drawing.Size(63, 13)
        Me.lnkDeselectAll.TabIndex = 11
        Me.lnkDeselectAll.TabStop = True
        Me.lnkDeselectAll.Text = "Deselec&t All"
        '
        'frmMenuRights
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(231, 194)
        Me.ControlBox = False
        Me.Controls.Add(Me.lnkDeselectAll)
        Me.Controls.Add(Me.lnkSelectAll)
        Me.Controls.Add(Me.chkLast)
        Me.Controls.Add(Me.chkNext)
        Me.Controls.Add(Me.chkBack)
        Me.Controls.Add(Me.chkFirst)
        Me.Controls.Add(Me.chkDelete)
        Me.Controls.Add(Me.chkFind)
        Me.Controls.Add(Me.chkEdit)
        Me.Controls.Add(Me.chkAdd)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMenuRights"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Menu's Rights"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents chkAdd As System.Windows.Forms.CheckBox
    Friend WithEvents chkEdit As System.Windows.Forms.CheckBox
    Friend WithEvents chkFind As System.Windows.Forms.CheckBox
    Friend WithEvents chkDelete As System.Windows.Forms.CheckBox
    Friend WithEvents chkFirst As System.Windows.Forms.CheckBox
    Friend WithEvents chkBack As System.Windows.Forms.CheckBox
    Friend WithEvents chkNext As System.Windows.Forms.CheckBox
    Friend WithEvents chkLast As System.Windows.Forms.CheckBox
    Friend WithEvents lnkSelectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDeselectAll As System.Windows.Forms.LinkLabel
End Class
