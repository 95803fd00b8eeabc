<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLists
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
        Me.txtLISTNAME = New System.Windows.Forms.TextBox
        Me.txtLISTID = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbLISTFROM = New System.Windows.Forms.ComboBox
        Me.pnlDB = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbTBLDESC = New System.Windows.Forms.ComboBox
        Me.lvDISFIELDS = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtRETFIELD = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlUD = New System.Windows.Forms.Panel
        Me.txtUDLIST = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnlSQL = New System.Windows.Forms.Panel
        Me.txtSRETFIELD = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtSQL = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtSTBLDESC = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.pnlDB.SuspendLayout()
        Me.pnlUD.SuspendLayout()
        Me.pnlSQL.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(73, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "List Name"
        '
        'txtLISTNAME
        '
        Me.txtLISTNAME.Location = New System.Drawing.Point(163, 86)
        Me.txtLISTNAME.Name = "txtLISTNAME"
        Me.txtLISTNAME.Size = New System.Drawing.Size(364, 20)
        Me.txtLISTNAME.TabIndex = 1
        '
        'txtLISTID
        '
        Me.txtLISTID.Location = New System.Drawing.Point(163, 499)
        Me.txtLISTID.Name = "txtLISTID"
        Me.txtLISTID.Size = New System.Drawing.Size(40, 20)
        Me.txtLISTID.TabIndex = 2
        Me.txtLISTID.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(73, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "List From"
        '
        'cmbLISTFROM
        '
        Me.cmbLISTFROM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLISTFROM.FormattingEnabled = True
        Me.cmbLISTFROM.Items.AddRange(New Object() {"Database", "User Defined", "SQL Query"})
        Me.cmbLISTFROM.Location = New System.Drawing.Point(163, 112)
        Me.cmbLISTFROM.Name = "cmbLISTFROM"
        Me.cmbLISTFROM.Size = New System.Drawing.Size(364, 21)
        Me.cmbLISTFROM.TabIndex = 2
        '
        'pnlDB
        '
        Me.pnlDB.BackColor = System.Drawing.Color.Transparent
        Me.pnlDB.Controls.Add(Me.Label2)
        Me.pnlDB.Controls.Add(Me.cmbTBLDESC)
        Me.pnlDB.Controls.Add(Me.lvDISFIELDS)
        Me.pnlDB.Controls.Add(Me.Label5)
        Me.pnlDB.Controls.Add(Me.txtRETFIELD)
        Me.pnlDB.Controls.Add(Me.Label3)
        Me.pnlDB.Location = New System.Drawing.Point(40, 139)
        Me.pnlDB.Name = "pnlDB"
        Me.pnlDB.Size = New System.Drawing.Size(555, 354)
        Me.pnlDB.TabIndex = 13
        Me.pnlDB.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(33, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Table Name"
        '
        'cmbTBLDESC
        '
        Me.cmbTBLDESC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTBLDESC.FormattingEnabled = True
        Me.cmbTBLDESC.Location = New System.Drawing.Point(123, 4)
        Me.cmbTBLDESC.Name = "cmbTBLDESC"
        Me.cmbTBLDESC.Size = New System.Drawing.Size(364, 21)
        Me.cmbTBLDESC.TabIndex = 3
        '
        'lvDISFIELDS
        '
        Me.lvDISFIELDS.CheckBoxes = True
        Me.lvDISFIELDS.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvDISFIELDS.FullRowSelect = True
        Me.lvDISFIELDS.Location = New System.Drawing.Point(123, 33)
        Me.lvDISFIELDS.Name = "lvDISFIELDS"
        Me.lvDISFIELDS.Size = New System.Drawing.Size(364, 239)
        Me.lvDISFIELDS.TabIndex = 4
        Me.lvDISFIELDS.UseCompatibleStateImageBehavior = False
        Me.lvDISFIELDS.View = System.Windows.Forms.View.List
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Field Name"
        Me.ColumnHeader1.Width = 300
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(33, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Display Fields"
        '
        'txtRETFIELD
        '
        Me.txtRETFIELD.Location = New System.Drawing.Point(123, 280)
        Me.txtRETFIELD.Name = "txtRETFIELD"
        Me.txtRETFIELD.ReadOnly = True
        Me.txtRETFIELD.Size = New System.Drawing.Size(364, 20)
        Me.txtRETFIELD.TabIndex = 5
        Me.txtRETFIELD.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(33, 283)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Return Field"
        '
        'pnlUD
        '
        Me.pnlUD.BackColor = System.Drawing.Color.Transparent
        Me.pnlUD.Controls.Add(Me.txtUDLIST)
        Me.pnlUD.Controls.Add(Me.Label7)
        Me.pnlUD.Location = New System.Drawing.Point(40, 139)
        Me.pnlUD.Name = "pnlUD"
        Me.pnlUD.Size = New System.Drawing.Size(555, 354)
        Me.pnlUD.TabIndex = 14
        Me.pnlUD.Visible = False
        '
        'txtUDLIST
        '
        Me.txtUDLIST.Location = New System.Drawing.Point(123, 33)
        Me.txtUDLIST.Multiline = True
        Me.txtUDLIST.Name = "txtUDLIST"
        Me.txtUDLIST.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtUDLIST.Size = New System.Drawing.Size(364, 239)
        Me.txtUDLIST.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(33, 33)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "User Defined List"
        '
        'pnlSQL
        '
        Me.pnlSQL.BackColor = System.Drawing.Color.Transparent
        Me.pnlSQL.Controls.Add(Me.Label9)
        Me.pnlSQL.Controls.Add(Me.txtSTBLDESC)
        Me.pnlSQL.Controls.Add(Me.txtSRETFIELD)
        Me.pnlSQL.Controls.Add(Me.Label8)
        Me.pnlSQL.Controls.Add(Me.txtSQL)
        Me.pnlSQL.Controls.Add(Me.Label6)
        Me.pnlSQL.Location = New System.Drawing.Point(40, 139)
        Me.pnlSQL.Name = "pnlSQL"
        Me.pnlSQL.Size = New System.Drawing.Size(610, 354)
        Me.pnlSQL.TabIndex = 15
        Me.pnlSQL.Visible = False
        '
        'txtSRETFIELD
        '
        Me.txtSRETFIELD.Location = New System.Drawing.Point(123, 278)
        Me.txtSRETFIELD.Name = "txtSRETFIELD"
        Me.txtSRETFIELD.Size = New System.Drawing.Size(364, 20)
        Me.txtSRETFIELD.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(33, 283)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Return Field"
        '
        'txtSQL
        '
        Me.txtSQL.Location = New System.Drawing.Point(123, 33)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSQL.Size = New System.Drawing.Size(364, 239)
        Me.txtSQL.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(33, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "SQL Query"
        '
        'txtSTBLDESC
        '
        Me.txtSTBLDESC.Location = New System.Drawing.Point(123, 304)
        Me.txtSTBLDESC.Name = "txtSTBLDESC"
        Me.txtSTBLDESC.Size = New System.Drawing.Size(364, 20)
        Me.txtSTBLDESC.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(33, 307)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Ret. Field Table"
        '
        'frmLists
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PaleGreen
        Me.ClientSize = New System.Drawing.Size(794, 531)
        Me.Controls.Add(Me.pnlSQL)
        Me.Controls.Add(Me.pnlUD)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbLISTFROM)
        Me.Controls.Add(Me.txtLISTID)
        Me.Controls.Add(Me.txtLISTNAME)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlDB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmLists"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Lists"
        Me.pnlDB.ResumeLayout(False)
        Me.pnlDB.PerformLayout()
        Me.pnlUD.ResumeLayout(False)
        Me.pnlUD.PerformLayout()
        Me.pnlSQL.ResumeLayout(False)
        Me.pnlSQL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLISTNAME As System.Windows.Forms.TextBox
    Friend WithEvents txtLISTID As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbLISTFROM As System.Windows.Forms.ComboBox
    Friend WithEvents pnlDB As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRETFIELD As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lvDISFIELDS As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbTBLDESC As System.Windows.Forms.ComboBox
    Friend WithEvents pnlUD As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtUDLIST As System.Windows.Forms.TextBox
    Friend WithEvents pnlSQL As System.Windows.Forms.Panel
    Friend WithEvents txtSQL As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSRETFIELD As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSTBLDESC As System.Windows.Forms.TextBox
End Class
