<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPurchase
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
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.pnlPanel = New System.Windows.Forms.Panel
        Me.txtPurchaseMSG = New System.Windows.Forms.TextBox
        Me.pnlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(703, 237)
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
        Me.pnlPanel.Controls.Add(Me.txtPurchaseMSG)
        Me.pnlPanel.Location = New System.Drawing.Point(12, 12)
        Me.pnlPanel.Name = "pnlPanel"
        Me.pnlPanel.Size = New System.Drawing.Size(685, 253)
        Me.pnlPanel.TabIndex = 3
        '
        'txtPurchaseMSG
        '
        Me.txtPurchaseMSG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPurchaseMSG.Location = New System.Drawing.Point(3, 3)
        Me.txtPurchaseMSG.Multiline = True
        Me.txtPurchaseMSG.Name = "txtPurchaseMSG"
        Me.txtPurchaseMSG.ReadOnly = True
        Me.txtPurchaseMSG.Size = New System.Drawing.Size(679, 247)
        Me.txtPurchaseMSG.TabIndex = 1
        '
        'frmPurchase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(801, 285)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlPanel)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmPurchase"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purchase elviRen"
        Me.pnlPanel.ResumeLayout(False)
        Me.pnlPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents pnlPanel As System.Windows.Forms.Panel
    Friend WithEvents txtPurchaseMSG As System.Windows.Forms.TextBox
End Class
