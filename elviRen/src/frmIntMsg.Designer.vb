<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIntMsg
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
        Me.cmdNewMsg = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdReply = New System.Windows.Forms.Button
        Me.cmdForward = New System.Windows.Forms.Button
        Me.sptMSG = New System.Windows.Forms.SplitContainer
        Me.lvMSG = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.txtMSG = New System.Windows.Forms.TextBox
        Me.optInbox = New System.Windows.Forms.RadioButton
        Me.optSent = New System.Windows.Forms.RadioButton
        Me.optTrash = New System.Windows.Forms.RadioButton
        Me.optTodayMsg = New System.Windows.Forms.RadioButton
        Me.sptMSG.Panel1.SuspendLayout()
        Me.sptMSG.Panel2.SuspendLayout()
        Me.sptMSG.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdNewMsg
        '
        Me.cmdNewMsg.Location = New System.Drawing.Point(12, 12)
        Me.cmdNewMsg.Name = "cmdNewMsg"
        Me.cmdNewMsg.Size = New System.Drawing.Size(91, 22)
        Me.cmdNewMsg.TabIndex = 5
        Me.cmdNewMsg.Text = "New &Message"
        Me.cmdNewMsg.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(109, 499)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(91, 22)
        Me.cmdDelete.TabIndex = 12
        Me.cmdDelete.Text = "&Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdReply
        '
        Me.cmdReply.Location = New System.Drawing.Point(206, 499)
        Me.cmdReply.Name = "cmdReply"
        Me.cmdReply.Size = New System.Drawing.Size(91, 22)
        Me.cmdReply.TabIndex = 13
        Me.cmdReply.Text = "&Reply"
        Me.cmdReply.UseVisualStyleBackColor = True
        '
        'cmdForward
        '
        Me.cmdForward.Location = New System.Drawing.Point(303, 499)
        Me.cmdForward.Name = "cmdForward"
        Me.cmdForward.Size = New System.Drawing.Size(91, 22)
        Me.cmdForward.TabIndex = 14
        Me.cmdForward.Text = "&Forward"
        Me.cmdForward.UseVisualStyleBackColor = True
        '
        'sptMSG
        '
        Me.sptMSG.BackColor = System.Drawing.Color.Transparent
        Me.sptMSG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.sptMSG.Location = New System.Drawing.Point(109, 12)
        Me.sptMSG.Name = "sptMSG"
        Me.sptMSG.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sptMSG.Panel1
        '
        Me.sptMSG.Panel1.Controls.Add(Me.lvMSG)
        '
        'sptMSG.Panel2
        '
        Me.sptMSG.Panel2.Controls.Add(Me.txtMSG)
        Me.sptMSG.Size = New System.Drawing.Size(673, 481)
        Me.sptMSG.SplitterDistance = 173
        Me.sptMSG.TabIndex = 15
        '
        'lvMSG
        '
        Me.lvMSG.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvMSG.FullRowSelect = True
        Me.lvMSG.HideSelection = False
        Me.lvMSG.Location = New System.Drawing.Point(3, 3)
        Me.lvMSG.MultiSelect = False
        Me.lvMSG.Name = "lvMSG"
        Me.lvMSG.Size = New System.Drawing.Size(673, 112)
        Me.lvMSG.TabIndex = 12
        Me.lvMSG.UseCompatibleStateImageBehavior = False
        Me.lvMSG.View = System.Windows.Forms.View.Details
        '
        'txtMSG
        '
        Me.txtMSG.Location = New System.Drawing.Point(0, 0)
        Me.txtMSG.MaxLength = 50
        Me.txtMSG.Multiline = True
        Me.txtMSG.Name = "txtMSG"
        Me.txtMSG.ReadOnly = True
        Me.txtMSG.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMSG.Size = New System.Drawing.Size(666, 160)
        Me.txtMSG.TabIndex = 12
        '
        'optInbox
        '
        Me.optInbox.Appearance = System.Windows.Forms.Appearance.Button
        Me.optInbox.Location = New System.Drawing.Point(12, 40)
        Me.optInbox.Name = "optInbox"
        Me.optInbox.Size = New System.Drawing.Size(91, 22)
        Me.optInbox.TabIndex = 16
        Me.optInbox.TabStop = True
        Me.optInbox.Text = "&Inbox"
        Me.optInbox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optInbox.UseVisualStyleBackColor = True
        '
        'optSent
        '
        Me.optSent.Appearance = System.Windows.Forms.Appearance.Button
        Me.optSent.Location = New System.Drawing.Point(11, 61)
        Me.optSent.Name = "optSent"
        Me.optSent.Size = New System.Drawing.Size(91, 22)
        Me.optSent.TabIndex = 17
        Me.optSent.TabStop = True
        Me.optSent.Text = "&Sent"
        Me.optSent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optSent.UseVisualStyleBackColor = True
        '
        'optTrash
        '
        Me.optTrash.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTrash.Location = New System.Drawing.Point(11, 82)
        Me.optTrash.Name = "optTrash"
        Me.optTrash.Size = New System.Drawing.Size(91, 22)
        Me.optTrash.TabIndex = 18
        Me.optTrash.TabStop = True
        Me.optTrash.Text = "&Trash"
        Me.optTrash.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optTrash.UseVisualStyleBackColor = True
        '
        'optTodayMsg
        '
        Me.optTodayMsg.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTodayMsg.Location = New System.Drawing.Point(11, 103)
        Me.optTodayMsg.Name = "optTodayMsg"
        Me.optTodayMsg.Size = New System.Drawing.Size(91, 22)
        Me.optTodayMsg.TabIndex = 19
        Me.optTodayMsg.TabStop = True
        Me.optTodayMsg.Text = "Today M&essage"
        Me.optTodayMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optTodayMsg.UseVisualStyleBackColor = True
        '
        'frmIntMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 533)
        Me.Controls.Add(Me.optTodayMsg)
        Me.Controls.Add(Me.optTrash)
        Me.Controls.Add(Me.optSent)
        Me.Controls.Add(Me.optInbox)
        Me.Controls.Add(Me.sptMSG)
        Me.Controls.Add(Me.cmdForward)
        Me.Controls.Add(Me.cmdReply)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdNewMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmIntMsg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Internal Message"
        Me.sptMSG.Panel1.ResumeLayout(False)
        Me.sptMSG.Panel2.ResumeLayout(False)
        Me.sptMSG.Panel2.PerformLayout()
        Me.sptMSG.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdNewMsg As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdReply As System.Windows.Forms.Button
    Friend WithEvents cmdForward As System.Windows.Forms.Button
    Friend WithEvents sptMSG As System.Windows.Forms.SplitContainer
    Friend WithEvents txtMSG As System.Windows.Forms.TextBox
    Friend WithEvents lvMSG As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents optInbox As System.Windows.Forms.RadioButton
    Friend WithEvents optSent As System.Windows.Forms.RadioButton
    Friend WithEvents optTrash As System.Windows.Forms.RadioButton
    Friend WithEvents optTodayMsg As System.Windows.Forms.RadioButton
End Class
