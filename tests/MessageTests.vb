Imports System.Windows.Forms
Imports elbeZa.BusinessLayer

''' <summary>
''' Internal messages, sent with frmNewMsg's INSERT text and deleted with frmIntMsg's
''' UPDATE text (both through Common.GetData), listed with GetMsgData as frmIntMsg lists its folders.
''' </summary>
Public Class MessageTests

    ''' <summary>
    ''' Inserts one tblMsg row directly; MSG_NOTES is built from the subject, MSG_DATE keeps only
    ''' the day, and MSG_EDATE takes the server's current time.
    ''' </summary>
    Private Sub SendMessage(ByVal sCS As String, ByVal lSender As Long, ByVal lReceiver As Long, ByVal sSubject As String, ByVal dtpMsgDate As Date)
        Dim objCommon As New Common
        objCommon.SQLQuery = "INSERT INTO tblMsg(MSG_SENDER,MSG_RECEIVER,MSG_SUBJECT,MSG_NOTES,MSG_PRIORTY,MSG_DATE,MSG_EDATE)" & vbTab & _
            "VALUES(" & lSender & "," & lReceiver & ",'" & sSubject & "','Notes of " & sSubject & "','High','" & Format(dtpMsgDate, "yyyy-MM-dd") & "',GETDATE())"
        objCommon.GetData(sCS)
    End Sub

    ''' <summary>
    ''' IDX selects the folder and UID its owner. Each row is flattened to
    ''' "subject/sender&gt;receiver", so a folder compares as one array in the order GetMsgData
    ''' returns it.
    ''' </summary>
    Private Function Folder(ByVal sCS As String, ByVal iIndex As Integer, ByVal lUID As Long) As String()
        Dim objCommon As New Common
        objCommon.IDX = iIndex
        objCommon.UID = lUID
        Return objCommon.GetMsgData(sCS).Rows.Cast(Of DataRow).Select(Function(dr) dr("MSG_SUBJECT").ToString & "/" & dr("SENDER_NAME").ToString & ">" & dr("RECEIVER_NAME").ToString).ToArray
    End Function

    ''' <summary>Inbox (0) and Today (3) of the receiver, Sent (1) of the sender, Trash (2) of both after a delete; newest first.</summary>
    <Fact>
    Public Sub GetMsgData_EachFolder()
        Dim sCS = NewSystemDatabase("msg")
        Dim lAnn = AddUser(sCS, "ann", "a", True)
        Dim lBen = AddUser(sCS, "ben", "b", False)
        ' Old is dated two days back, so only Now counts for the Today folder. Reply goes the
        ' other way, so it shows in ann's Inbox and not in ben's.
        SendMessage(sCS, lAnn, lBen, "Old", Today.AddDays(-2))
        SendMessage(sCS, lAnn, lBen, "Now", Today)
        SendMessage(sCS, lBen, lAnn, "Reply", Today)

        ' Newest first: Now comes before Old.
        Assert.Equal({"Now/ann Full>ben Full", "Old/ann Full>ben Full"}, Folder(sCS, 0, lBen))
        Assert.Equal({"Now/ann Full>ben Full", "Old/ann Full>ben Full"}, Folder(sCS, 1, lAnn))
        Assert.Equal({"Now/ann Full>ben Full"}, Folder(sCS, 3, lBen))
        ' Trash starts empty because nothing is marked deleted yet.
        Assert.Empty(Folder(sCS, 2, lBen))

        Dim objCommon As New Common
        ' The key is looked up by subject because SendMessage returns no ID.
        objCommon.SQLQuery = "SELECT ID FROM tblMsg WHERE MSG_SUBJECT='Old'"
        Dim lOld = CLng(objCommon.GetData(sCS).Rows(0)("ID"))
        ' Deleting only sets MSG_DELETE to 1, so the row stays and moves to Trash.
        objCommon.SQLQuery = "UPDATE TBLMSG SET MSG_DELETE=1 WHERE ID=" & lOld
        objCommon.GetData(sCS)

        ' The deleted message leaves ben's Inbox and shows in the Trash of both sender and
        ' receiver.
        Assert.Equal({"Now/ann Full>ben Full"}, Folder(sCS, 0, lBen))
        Assert.Equal({"Old/ann Full>ben Full"}, Folder(sCS, 2, lBen))
        Assert.Equal({"Old/ann Full>ben Full"}, Folder(sCS, 2, lAnn))
        ' The delete leaves Reply in place.
        Assert.Equal({"Reply/ben Full>ann Full"}, Folder(sCS, 0, lAnn))
    End Sub

    ''' <summary>frmIntMsg lists the Inbox and keeps it when its splitter is moved.</summary>
    <Fact>
    Public Sub InboxList_KeptWhenTheSplitterMoves()
        Dim sCS = NewSystemDatabase("msglist")
        UseDatabase(sCS)
        Dim lAnn = AddUser(sCS, "ann", "a", True)
        Dim lBen = AddUser(sCS, "ben", "b", False)
        SendMessage(sCS, lAnn, lBen, "Old", Today.AddDays(-2))
        SendMessage(sCS, lAnn, lBen, "Now", Today)
        ' CurrentUser decides whose Inbox frmIntMsg lists; ben receives both messages.
        elviRen.modGlobal.CurrentUser = New elviRen.modGlobal.tUser With {.UID = lBen, .UserName = "ben"}
        Using frm As New elviRen.frmIntMsg
            ' The private steps run in the form's own order: layout, then load, then the splitter
            ' event.
            CallPrivate(frm, "ResizeCTL")
            CallPrivate(frm, "LoadData")
            CallPrivate(frm, "sptMSG_SplitterMoved", frm.sptMSG, New SplitterEventArgs(0, 0, 0, 0))
            ' SubItems(2) holds the subject, and Now comes before Old.
            Assert.Equal({"Now", "Old"}, frm.lvMSG.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
        End Using
    End Sub

End Class
