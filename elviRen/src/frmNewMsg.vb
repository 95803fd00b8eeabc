Imports System.Data.SqlClient
Imports elbeZa.DataLayer
''' <summary>
''' Lets the current user compose a message to another user and save it as a row in tblMsg. ShowForm
''' has to run first: it creates objCommon, fills the recipient list, pre-fills the fields and
''' priority, and opens the form as an MDI child of frmMain. Send validates the receiver, subject
''' and notes, inserts the message through objCommon and closes the form. Activating the form hides
''' frmMain's operations panel, and deactivating it shows the panel again unless the version has
''' expired.
''' </summary>
Public Class frmNewMsg

    ''' <summary>
    ''' Created in ShowForm, and both LoadCombo and SendMessage use it, so neither works before
    ''' ShowForm has run.
    ''' </summary>
    Dim objCommon As elbeZa.BusinessLayer.Common
    Dim m_OK As Boolean
    ''' <summary>
    ''' frmMain calls this on its active MDI child when the mouse moves over its button panel; under
    ''' Mono that happens while this form opens. Nothing here depends on it.
    ''' </summary>
    Public Sub CancelStatus(ByVal bStatus As Boolean)
    End Sub
    Private Sub frmNewMsg_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        frmMain.pnlOperations.Visible = False

    End Sub

    ''' <summary>
    ''' Scrolling and wheel movement redraw the gradient by hand with a temporary Graphics, which is
    ''' disposed once PaintForm returns.
    ''' </summary>
    Private Sub frmNewMsg_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim ePaint As New PaintEventArgs(Me.CreateGraphics(), Me.ClientRectangle)
        frmNewMsg_Paint(Me, ePaint)
        ePaint.Graphics.Dispose()
    End Sub

    Private Sub frmNewMsg_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        objGrad.PaintForm(Me, e)

    End Sub

    Private Sub frmNewMsg_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
        Dim ePaint As New PaintEventArgs(Me.CreateGraphics(), Me.ClientRectangle)
        frmNewMsg_Paint(Me, ePaint)
        ePaint.Graphics.Dispose()
    End Sub

    Public Sub ShowForm(Optional ByVal sMsgReceiver As String = "", Optional ByVal sMsgSubject As String = "", Optional ByVal sMsgNotes As String = "")

        objCommon = New elbeZa.BusinessLayer.Common

        LoadCombo()

        txtMSGSENDER.Text = CurrentUser.FullName

        ' A blank or whitespace-only receiver leaves nothing selected; otherwise setting Text
        ' selects the entry whose display name matches, so callers pass a full name rather than a
        ' UID.
        If sMsgReceiver.Trim = "" Then
            cmbMSGRECEIVER.SelectedIndex = -1
        Else
            cmbMSGRECEIVER.Text = sMsgReceiver
        End If
        txtMSGSUBJECT.Text = sMsgSubject
        txtMSGNOTES.Text = sMsgNotes
        cmbMSGPRIORTY.Text = "Normal"
        ShowMdiChild(Me, frmMain, False, False, False, False)

    End Sub
    Private Sub LoadData(ByVal sConnectionString As String, ByVal sSPName As String, Optional ByVal pParam() As SqlClient.SqlParameter = Nothing)

    End Sub
    Private Sub frmNewMsg_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        frmMain.pnlOperations.Visible = Not ProgramInfo.IsExpireVersion
    End Sub

    Private Sub frmNewMsg_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The notes box stretches to 18 px short of the right edge, and its height leaves room for
        ' the buttons plus 45 px. For example, with Height 400, notes Top 100 and button Height
        ' 23, the notes height is 232 and the buttons sit at Top 341.
        txtMSGNOTES.Width = Me.Width - txtMSGNOTES.Left - 18
        txtMSGNOTES.Height = Me.Height - txtMSGNOTES.Top - cmdSend.Height - 45
        cmdSend.Top = txtMSGNOTES.Top + txtMSGNOTES.Height + 9
        cmdCancel.Top = cmdSend.Top
    End Sub

    ''' <summary>
    ''' Reloading on each drop-down picks up users added after the form opened.
    ''' </summary>
    Private Sub cmbMSGRECEIVER_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMSGRECEIVER.DropDown
        LoadCombo()
    End Sub

    Private Sub cmbMSGRECEIVER_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMSGRECEIVER.SelectedIndexChanged
    End Sub
    Private Sub LoadCombo()
        ' Lists every user except the current one, sorted by name, with FULL_NAME shown and UID as
        ' the value; SendMessage stores that value as MSG_RECEIVER.
        objCommon.LoadCombo(gConnectionString, "SELECT UID,FULL_NAME FROM tblUsers WHERE UID<>" & CurrentUser.UID & " ORDER BY FULL_NAME", cmbMSGRECEIVER, "UID", "FULL_NAME")
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.Close()
    End Sub

    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click

        ' If validation fails, the form stays open with focus on the first empty field.
        If SaveValidate() = False Then Exit Sub
        SendMessage()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Checks receiver, subject and notes in that order and stops at the first blank one. It
    ''' returns True only when all three contain non-blank text.
    ''' </summary>
    Private Function SaveValidate() As Boolean
        SaveValidate = False
        If cmbMSGRECEIVER.Text.Trim = "" Then
            MsgBox("Select <To> User", vbInformation)
            cmbMSGRECEIVER.Focus()
        ElseIf txtMSGSUBJECT.Text.Trim = "" Then
            MsgBox("Enter any <Subject>", vbInformation)
            txtMSGSUBJECT.Focus()
        ElseIf txtMSGNOTES.Text.Trim = "" Then
            MsgBox("Enter the <Message>", vbInformation)
            txtMSGNOTES.Focus()
        Else
            SaveValidate = True
        End If
    End Function

    Private Sub SendMessage()

        If SaveValidate() = False Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        ' Subject and notes go through StringWithSingleQuote before being quoted. MSG_DATE takes
        ' the picker's date as yyyy-MM-dd, while MSG_EDATE is set by the server with GETDATE().
        objCommon.SQLQuery = "INSERT INTO tblMsg(MSG_SENDER,MSG_RECEIVER,MSG_SUBJECT,MSG_NOTES,MSG_PRIORTY,MSG_DATE,MSG_EDATE)" & vbTab & _
        "VALUES(" & CurrentUser.UID & "," & cmbMSGRECEIVER.SelectedValue & ",'" & StringWithSingleQuote(txtMSGSUBJECT.Text.ToString.Trim) & _
        "','" & StringWithSingleQuote(txtMSGNOTES.Text.ToString.Trim) & _
        "','" & cmbMSGPRIORTY.Text.Trim & "','" & Format(dtpMsgDate.Value, "yyyy-MM-dd") & "',GETDATE())"
        objCommon.GetData(gConnectionString)

        ' The wait cursor is reset only after GetData returns, and then the confirmation is shown.
        Cursor.Current = Cursors.Default
        MsgBox("Message is sent", vbInformation)

    End Sub

    Private Sub frmNewMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub
End Class
