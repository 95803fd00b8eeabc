''' <summary>
''' A message-box form: four folder options (inbox, sent, trash, today) choose which messages
''' LoadData fetches through elbeZa's Common into a seven-column list, and the message text appears
''' in the pane below. Clicking a row shows its notes and marks it read, Delete either flags or
''' removes the row, and Reply and Forward open frmNewMsg with fields taken from the selected row.
''' objCommon is created only in LoadData, and the read, delete, reply and forward handlers rely on
''' it and on the column positions set by ListHeaders. ResizeCTL lays out both split panels and
''' widens the visible columns.
''' </summary>
Public Class frmIntMsg
    ''' <summary>
    ''' Replaced on every LoadData call; lvMSG_Click and cmdDelete_Click send their SQL through
    ''' whichever instance LoadData last created.
    ''' </summary>
    Dim objCommon As elbeZa.BusinessLayer.Common
    Private m_OK As Boolean
    Private bCancel As Boolean
    Public Sub CancelStatus(ByVal bStatus As Boolean)
        bCancel = bStatus
    End Sub

    Private Sub frmIntMsg_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The main form's operations panel stays hidden while this form is active; Deactivate
        ' shows it again unless ProgramInfo.IsExpireVersion is set.
        frmMain.pnlOperations.Visible = False
        ' Mono gives a split panel's Width and Height as 0 until the form is visible, so the Resize
        ' before Show leaves the list and the text 0 wide; they are sized again here.
        ResizeCTL()
    End Sub

    Private Sub frmIntMsg_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Scrolling or wheeling repaints the background at once by calling the Paint handler with
        ' a Graphics made here, which is disposed here because the handler does not own it.
        Dim ePaint As New PaintEventArgs(Me.CreateGraphics, Me.ClientRectangle)
        frmIntMsg_Paint(Me, ePaint)
        ePaint.Graphics.Dispose()
    End Sub

    Private Sub frmIntMsg_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        objGrad.PaintForm(Me, e)
    End Sub

    Private Sub frmIntMsg_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
        Dim ePaint As New PaintEventArgs(Me.CreateGraphics, Me.ClientRectangle)
        frmIntMsg_Paint(Me, ePaint)
        ePaint.Graphics.Dispose()

    End Sub
    Public Sub ShowForm(ByVal sConnectionString As String, ByVal sSPName As String,
         ByRef bOK As Boolean, Optional ByRef sReturnValue As String = "",
         Optional ByVal iIndex As Integer = -1,
         Optional ByVal pParam() As System.Data.SqlClient.SqlParameter = Nothing,
         Optional ByVal iHideColumn As Integer = -1,
         Optional ByVal iHideColumn2 As Integer = -1,
         Optional ByVal iHideColumn3 As Integer = -1,
         Optional ByVal iHideColumn4 As Integer = -1,
         Optional ByVal iHideColumn5 As Integer = -1,
         Optional ByRef sAdditionalReturn1 As String = "",
         Optional ByVal iAIndex1 As Integer = -1,
         Optional ByRef sAdditionalReturn2 As String = "",
         Optional ByVal iAIndex2 As Integer = -1,
         Optional ByRef sAdditionalReturn3 As String = "",
         Optional ByVal iAIndex3 As Integer = -1,
         Optional ByRef sAdditionalReturn4 As String = "",
         Optional ByVal iAIndex4 As Integer = -1,
         Optional ByRef sAdditionalReturn5 As String = "",
         Optional ByVal iAIndex5 As Integer = -1,
         Optional ByRef sAdditionalReturn6 As String = "",
         Optional ByVal iAIndex6 As Integer = -1,
         Optional ByRef sAdditionalReturn7 As String = "",
         Optional ByVal iAIndex7 As Integer = -1,
         Optional ByRef sAdditionalReturn8 As String = "",
         Optional ByVal iAIndex8 As Integer = -1,
         Optional ByRef sAdditionalReturn9 As String = "",
         Optional ByVal iAIndex9 As Integer = -1,
         Optional ByRef sAdditionalReturn10 As String = "",
         Optional ByVal iAIndex10 As Integer = -1)
        ' Sets the wait cursor, copies bOK into m_OK and closes the form.
        Cursor.Current = Cursors.WaitCursor

        m_OK = bOK
        Me.Close()

    End Sub
    ''' <summary>
    ''' Clear drops both items and columns. The subitem index of each column is what the rest of the
    ''' form reads: 0 ID, 1 date, 2 subject, 3 priority, 4 name, 5 notes, 6 read status. ID, notes
    ''' and status are zero-width, so they are hidden.
    ''' </summary>
    Private Sub ListHeaders()
        With lvMSG
            .Clear()
            .Columns.Add("ID", "", 0, HorizontalAlignment.Right, "")
            .Columns.Add("MSG_DATE", "Receive Date", 100, HorizontalAlignment.Left, "")
            .Columns.Add("MSG_SUBJECT", "Subject", 100, HorizontalAlignment.Left, "")
            .Columns.Add("MSG_PRIORTY", "Priorty", 100, HorizontalAlignment.Left, "")
            .Columns.Add("SENDER_NAME", "From", 100, HorizontalAlignment.Left, "")
            .Columns.Add("MSG_NOTES", "", 0, HorizontalAlignment.Left, "")
            .Columns.Add("STATUS", "", 0, HorizontalAlignment.Left, "")
        End With
    End Sub
    Private Sub LoadData()
        Dim objData As New DataTable
        Dim iIndex As Integer

        objCommon = New elbeZa.BusinessLayer.Common

        txtMSG.Text = ""
        ' Inbox is 0 and the later checks override it: sent 1, trash 2, today 3. The headers are
        ' reset first, so leaving the sent folder restores "Receive Date" and "From".
        iIndex = 0
        lvMSG.Columns(1).Text = "Receive Date"
        lvMSG.Columns(4).Text = "From"

        If optSent.Checked = True Then
            iIndex = 1
            lvMSG.Columns(1).Text = "Send Date"
            lvMSG.Columns(4).Text = "To"
        End If

        If optTrash.Checked = True Then
            iIndex = 2
        End If

        If optTodayMsg.Checked = True Then
            iIndex = 3
        End If

        ' IDX and UID must both be set before GetMsgData, which reads them from the object.
        objCommon.IDX = iIndex
        objCommon.UID = CurrentUser.UID
        objData = objCommon.GetMsgData(gConnectionString)
        ' A row's own font (bold while unread) is released once the row is gone: Clear still lays
        ' out the focused row with it. The other rows use the list's font.
        Dim lstFonts As New List(Of Font)
        For Each lItem As ListViewItem In lvMSG.Items
            If lItem.Font IsNot lvMSG.Font Then lstFonts.Add(lItem.Font)
        Next
        lvMSG.Items.Clear()
        For Each fntRow As Font In lstFonts
            fntRow.Dispose()
        Next
        ' The old rows were already cleared above, so a null or empty result leaves an empty list
        ' rather than the previous folder.
        If objData Is Nothing Then
            Exit Sub
        End If
        If objData.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim i As Integer
        For i = 0 To objData.Rows.Count - 1
            Dim lItem As ListViewItem
            With lvMSG
                lItem = New ListViewItem
                lvMSG.Items.Add(lItem)
                ' Val turns the ID text into a number, so "42" shows as 42 and non-numeric text
                ' shows as 0.
                lItem.Text = Val(objData.Rows(i)("ID").ToString)
                lItem.SubItems.Add(Format(objData.Rows(i)("MSG_DATE"), "dd/MMM/yyyy"))
                lItem.SubItems.Add(objData.Rows(i)("MSG_SUBJECT").ToString)
                lItem.SubItems.Add(objData.Rows(i)("MSG_PRIORTY").ToString)
                ' Column 4 holds the receiver in the sent folder and the sender elsewhere,
                ' matching the header swap above.
                If optSent.Checked = True Then
                    lItem.SubItems.Add(objData.Rows(i)("RECEIVER_NAME").ToString)
                Else
                    lItem.SubItems.Add(objData.Rows(i)("SENDER_NAME").ToString)
                End If

                lItem.SubItems.Add(objData.Rows(i)("MSG_NOTES").ToString)
                If objData.Rows(i)("MSG_READ").ToString.ToUpper <> "TRUE" Then
                    ' The bold font is made only for an unread message, which keeps it.
                    lItem.Font = New Font(lItem.Font.FontFamily, lItem.Font.Size, FontStyle.Bold)
                End If
                ' MSG_READ is compared as text without regard to case, so a Boolean True gives
                ' "R". Any other value, including an empty one, gives "N".
                lItem.SubItems.Add(IIf(objData.Rows(i)("MSG_READ").ToString.ToUpper = "TRUE", "R", "N"))

            End With
        Next
    End Sub

    Private Sub frmIntMsg_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        frmMain.pnlOperations.Visible = Not ProgramInfo.IsExpireVersion

    End Sub

    Private Sub cmdNewMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewMsg.Click
        ' A new message starts with an empty recipient, subject and body.
        frmNewMsg.ShowForm("", "", "")

    End Sub

    Private Sub frmIntMsg_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The split container fills the form apart from fixed margins, and the three buttons share
        ' one row 9 pixels below it.
        sptMSG.Width = Me.Width - sptMSG.Left - 18
        sptMSG.Height = Me.Height - sptMSG.Top - cmdDelete.Height - 45
        cmdDelete.Top = sptMSG.Top + sptMSG.Height + 9
        cmdReply.Top = cmdDelete.Top
        cmdForward.Top = cmdDelete.Top
        ResizeCTL()
    End Sub

    Private Sub ResizeCTL()
        Dim i As Double
        ' The designer has 3 columns; the code indexes the 7 that ListHeaders sets.
        If lvMSG.Columns.Count < 7 Then ListHeaders()

        lvMSG.Left = 0
        txtMSG.Left = 0
        lvMSG.Top = 0
        txtMSG.Top = 0
        lvMSG.Width = sptMSG.Panel1.Width
        txtMSG.Width = sptMSG.Panel2.Width
        lvMSG.Height = sptMSG.Panel1.Height
        txtMSG.Height = sptMSG.Panel2.Height

        ' Ninety pixels are kept back, and the rest is split into seven units shared 1:2:1:3 by
        ' date, subject, priority and name. For a list 790 wide, i is 100, so the widths are 100,
        ' 200, 100 and 300, while the hidden columns stay at 0.
        i = (lvMSG.Width - 90) / 7
        lvMSG.Columns(1).Width = i
        lvMSG.Columns(2).Width = 2 * i
        lvMSG.Columns(3).Width = i
        lvMSG.Columns(4).Width = 3 * i

    End Sub

    Private Sub sptMSG_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles sptMSG.SplitterMoved
        ' ListHeaders clears the list, so it runs only while the seven columns are not set yet.
        If lvMSG.Columns.Count < 7 Then ListHeaders()
        ResizeCTL()
    End Sub

    Private Sub sptMSG_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles sptMSG.SplitterMoving
        ' Resizing while the splitter is still being dragged keeps both panels filled during the
        ' drag.
        ResizeCTL()
    End Sub

    Private Sub optInbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optInbox.CheckedChanged
        ' Each folder option reloads the list with its own folder index.
        LoadData()
    End Sub

    Private Sub optSent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSent.CheckedChanged
        LoadData()

    End Sub

    Private Sub optTrash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTrash.CheckedChanged
        LoadData()

    End Sub

    Private Sub optTodayMsg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTodayMsg.CheckedChanged
        LoadData()

    End Sub

    Private Sub lvMSG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMSG.Click
        ' Selecting a row shows its notes. An "N" row is marked read in TBLMSG by its ID and loses
        ' its bold font, but its status text is not changed.
        Dim lItem As ListViewItem = lvMSG.SelectedItems(0)
        txtMSG.Text = lItem.SubItems(5).Text.ToString.Trim
        If lItem.SubItems(6).Text.ToString = "N" Then
            objCommon.SQLQuery = "UPDATE TBLMSG SET MSG_READ=1 WHERE ID=" & Val(lItem.Text)
            objCommon.GetData(gConnectionString)
            lItem.Font = New Font(lItem.Font.FontFamily, lItem.Font.Size, FontStyle.Regular)

        End If

    End Sub

    Private Sub txtMSG_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMSG.TextChanged
        ' The action buttons are enabled only while the message pane has text. LoadData clears the
        ' pane, which disables them after every reload, and a message with empty notes never
        ' enables them.
        cmdDelete.Enabled = txtMSG.Text.ToString.Length > 0
        cmdReply.Enabled = cmdDelete.Enabled
        cmdForward.Enabled = cmdDelete.Enabled

    End Sub

    Private Sub lvMSG_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvMSG.SelectedIndexChanged

    End Sub

    Private Sub frmIntMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Checking the inbox may itself raise CheckedChanged and load. The direct call still loads
        ' when the option was already checked, so objCommon exists before any click handler runs.
        optInbox.Checked = True
        LoadData()
        cmdDelete.Enabled = False
        cmdReply.Enabled = False
        cmdForward.Enabled = False

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' Inside the trash the row is deleted from TBLMSG; anywhere else only MSG_DELETE is set.
        ' The list is then reloaded.
        Dim lItem As ListViewItem = lvMSG.SelectedItems(0)
        If optTrash.Checked = True Then
            objCommon.SQLQuery = "DELETE FROM TBLMSG WHERE ID=" & Val(lItem.Text)
        Else
            objCommon.SQLQuery = "UPDATE TBLMSG SET MSG_DELETE=1 WHERE ID=" & Val(lItem.Text)
        End If
        objCommon.GetData(gConnectionString)
        LoadData()

    End Sub

    Private Sub cmdReply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReply.Click
        Dim lItem As ListViewItem = lvMSG.SelectedItems(0)
        ' A reply is addressed to column 4, which is the sender, or the receiver in the sent
        ' folder, and its subject gets the prefix "Re : ".
        frmNewMsg.ShowForm(lItem.SubItems(4).Text.Trim, "Re : " & lItem.SubItems(2).Text.Trim, "")

    End Sub

    Private Sub cmdForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdForward.Click
        Dim lItem As ListViewItem = lvMSG.SelectedItems(0)
        ' A forward has no recipient, keeps the subject unchanged and copies the shown message
        ' text as its body.
        frmNewMsg.ShowForm("", lItem.SubItems(2).Text.Trim, txtMSG.Text.Trim)

    End Sub
End Class
