<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRights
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
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbUSERNAME = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbPROJECT = New System.Windows.Forms.ComboBox()
        Me.lvRights = New System.Windows.Forms.ListView()
        Me.colMNUNAME = New System.Windows.Forms.ColumnHeader()
        Me.colSHOW = New System.Windows.Forms.ColumnHeader()
        Me.colADD = New System.Windows.Forms.ColumnHeader()
        Me.colEDIT = New System.Windows.Forms.ColumnHeader()
        Me.colFIND = New System.Windows.Forms.ColumnHeader()
        Me.colDELETE = New System.Windows.Forms.ColumnHeader()
        Me.colFIRST = New System.Windows.Forms.ColumnHeader()
        Me.colBACK = New System.Windows.Forms.ColumnHeader()
        Me.colNEXT = New System.Windows.Forms.ColumnHeader()
        Me.colLAST = New System.Windows.Forms.ColumnHeader()
        Me.cmdRights = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(10, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "User Name"
        '
        'cmbUSERNAME
        '
        Me.cmbUSERNAME.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUSERNAME.FormattingEnabled = True
        Me.cmbUSERNAME.Location = New System.Drawing.Point(101, 12)
        Me.cmbUSERNAME.Name = "cmbUSERNAME"
        Me.cmbUSERNAME.Size = New System.Drawing.Size(295, 21)
        Me.cmbUSERNAME.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Project"
        '
        'cmbPROJECT
        '
        Me.cmbPROJECT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPROJECT.FormattingEnabled = True
        Me.cmbPROJECT.Location = New System.Drawing.Point(101, 39)
        Me.cmbPROJECT.Name = "cmbPROJECT"
        Me.cmbPROJECT.Size = New System.Drawing.Size(295, 21)
        Me.cmbPROJECT.TabIndex = 1
        '
        'lvRights
        '
        Me.lvRights.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colMNUNAME, Me.colSHOW, Me.colADD, Me.colEDIT, Me.colFIND, Me.colDELETE, Me.colFIRST, Me.colBACK, Me.colNEXT, Me.colLAST})
        Me.lvRights.FullRowSelect = True
        Me.lvRights.GridLines = True
        Me.lvRights.HideSelection = False
        Me.lvRights.Location = New System.Drawing.Point(13, 70)
        Me.lvRights.MultiSelect = False
        Me.lvRights.Name = "lvRights"
        Me.lvRights.Size = New System.Drawing.Size(585, 250)
        Me.lvRights.TabIndex = 2
        Me.lvRights.UseCompatibleStateImageBehavior = False
        Me.lvRights.View = System.Windows.Forms.View.Details
        '
        'colMNUNAME
        '
        Me.colMNUNAME.Text = "Menu Name"
        Me.colMNUNAME.Width = 175
        '
        'colSHOW
        '
        Me.colSHOW.Text = "Show"
        Me.colSHOW.Width = 45
        '
        'colADD
        '
        Me.colADD.Text = "Add"
        Me.colADD.Width = 45
        '
        'colEDIT
        '
        Me.colEDIT.Text = "Edit"
        Me.colEDIT.Width = 45
        '
        'colFIND
        '
        Me.colFIND.Text = "Find"
        Me.colFIND.Width = 45
        '
        'colDELETE
        '
        Me.colDELETE.Text = "Delete"
        Me.colDELETE.Width = 45
        '
        'colFIRST
        '
        Me.colFIRST.Text = "First"
        Me.colFIRST.Width = 45
        '
        'colBACK
        '
        Me.colBACK.Text = "Back"
        Me.colBACK.Width = 45
        '
        'colNEXT
        '
        Me.colNEXT.Text = "Next"
        Me.colNEXT.Width = 45
        '
        'colLAST
        '
        Me.colLAST.Text = "Last"
        Me.colLAST.Width = 45
        '
        'cmdRights
        '
        Me.cmdRights.Location = New System.Drawing.Point(13, 330)
        Me.cmdRights.Name = "cmdRights"
        Me.cmdRights.Size = New System.Drawing.Size(86, 25)
        Me.cmdRights.TabIndex = 3
        Me.cmdRights.Text = "&Rights..."
        Me.cmdRights.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(420, 330)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(86, 25)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "&Save"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.Location = New System.Drawing.Point(512, 330)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(86, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmRights
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PaleGreen
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(611, 367)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdRights)
        Me.Controls.Add(Me.lvRights)
        Me.Controls.Add(Me.cmbPROJECT)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbUSERNAME)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmRights"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "User's Rights......"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbUSERNAME As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPROJECT As System.Windows.Forms.ComboBox
    Friend WithEvents lvRights As System.Windows.Forms.ListView
    Friend WithEvents colMNUNAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSHOW As System.Windows.Forms.ColumnHeader
    Friend WithEvents colADD As System.Windows.Forms.ColumnHeader
    Friend WithEvents colEDIT As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFIND As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDELETE As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFIRST As System.Windows.Forms.ColumnHeader
    Friend WithEvents colBACK As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNEXT As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLAST As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdRights As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
