<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRD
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRD))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.pnlPanel = New System.Windows.Forms.Panel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.txtPurchaseMSG = New System.Windows.Forms.TextBox
        Me.pnlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(488, 211)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(86, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'pnlPanel
        '
        Me.pnlPanel.AutoScroll = True
        Me.pnlPanel.BackColor = System.Drawing.Color.Transparent
        Me.pnlPanel.Controls.Add(Me.LinkLabel1)
        Me.pnlPanel.Controls.Add(Me.txtPurchaseMSG)
        Me.pnlPanel.Location = New System.Drawing.Point(12, 12)
        Me.pnlPanel.Name = "pnlPanel"
        Me.pnlPanel.Size = New System.Drawing.Size(475, 229)
        Me.pnlPanel.TabIndex = 3
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(3, 211)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(40, 13)
        Me.LinkLabel1.TabIndex = 0
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "More..."
        '
        'txtPurchaseMSG
        '
        Me.txtPurchaseMSG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPurchaseMSG.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPurchaseMSG.Location = New System.Drawing.Point(3, 3)
        Me.txtPurchaseMSG.Multiline = True
        Me.txtPurchaseMSG.Name = "txtPurchaseMSG"
        Me.txtPurchaseMSG.ReadOnly = True
        Me.txtPurchaseMSG.Size = New System.Drawing.Size(467, 201)
        Me.txtPurchaseMSG.TabIndex = 2
        Me.txtPurchaseMSG.TabStop = False
        Me.txtPurchaseMSG.Text = resources.GetString("txtPurchaseMSG.Text")
        '
        'frmRD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(593, 254)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlPanel)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmRD"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Online Remote Desktop..."
        Me.pnlPanel.ResumeLayout(False)
        Me.pnlPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents pnlPanel As System.Windows.Forms.Panel
    Friend WithEvents txtPurchaseMSG As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
