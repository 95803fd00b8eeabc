''' <summary>
''' Maintains the project's records in tblLists. Each list draws its values from a database table, a
''' typed set of values or an SQL text, chosen by the first letter (D, U or S) of cmbLISTFROM.
''' Navigation, find, edit, cancel, save and delete all end in LoadData, which passes a status code,
''' ID and name to objCommon and fills the controls from the first returned row. LoadDISFields then
''' refills the field checklist. The field iStatus (0 idle, 1 adding, 2 editing) gates the
''' Validating handlers, blocks closing and decides which fields the checklist shows, while prevID
''' lets GoCancel return to the record shown before Add or Edit.
''' </summary>
Public Class frmLists
    'All variables are showing Status of Form, like Add=1,Nothing=0 etc.
    Private iStatus As Integer
    'declaration of Master objects which send data to store procedure
    Private objLists As elbeZa.BusinessLayer.Lists
    Private objCommon As elbeZa.BusinessLayer.Common
    Private prevID As Long
    Private bCancel As Boolean

    ''' <summary>
    ''' While bCancel is True, the Validating handlers for name, user-defined list and SQL skip
    ''' their checks, so focus can leave a field that would otherwise be rejected.
    ''' </summary>
    Public Sub CancelStatus(ByVal bStatus As Boolean)
        bCancel = bStatus
    End Sub

    Private Sub frmLists_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'Set status for application
        SetStatus(iStatus)
        If ActiveControl IsNot Nothing Then ActiveControl.CausesValidation = True
    End Sub

    Private Sub frmLists_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If ActiveControl Is Nothing Then Exit Sub
        ' Turning validation off while the form is inactive keeps the focused field's Validating
        ' handler, and its message box, from firing when focus moves to another form; Activated
        ' turns it back on.
        ActiveControl.CausesValidation = False
    End Sub

    Private Sub frmLists_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while a record is being added or edited, so the user must save or
        ' cancel first; GoClose follows the same rule.
        If iStatus <> 0 Then
            e.Cancel = True
            Exit Sub
        End If
        SetStatus(-1)
    End Sub

    Private Sub frmLists_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objLists = New elbeZa.BusinessLayer.Lists
        objCommon = New elbeZa.BusinessLayer.Common
        'Set the connection once using .ConnectionString and for every method call it will come automatically
        objLists.ConnectionString = gConnectionString
        ' These settings are made once here, before the first LoadData call goes through
        ' objCommon.GetData.
        objCommon.TableName = "tblLists"
        objCommon.IDFld = "LISTID"
        objCommon.SortFld = "LIST_NAME"
        ' The table combo lists only this project's tables whose description does not begin with
        ' TBL in any letter case, sorted by description.
        objCommon.LoadCombo(gConnectionString, "SELECT TBLID,TBLDESC FROM tblTables WHERE UPPER(LEFT(TBLDESC,3))<>'TBL' AND prjID=" & gProjectID & " ORDER BY TBLDESC", cmbTBLDESC, "TBLID", "TBLDESC")
        ' With all defaults this is status 0, ID 0 and an empty name.
        LoadData()

    End Sub
  

    Private Sub frmLists_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

    End Sub

    Private Sub frmLists_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub frmLists_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll

    End Sub
    Public Sub GoBack()
        ' Val turns an empty ID box into 0, and the trimmed name goes along as the sort value.
        LoadData(1, Val(txtLISTID.Text), Trim(txtLISTNAME.Text))
    End Sub

    Public Sub GoFirst()
        LoadData(3)
    End Sub

    Public Sub GoLast()
        LoadData(4)
    End Sub

    Public Sub GoNext()
        LoadData(2, Val(txtLISTID.Text), Trim(txtLISTNAME.Text))
    End Sub

    Public Sub GoAdd()
        ' The name box is enabled only when adding; GoEdit disables it, so a list keeps its name
        ' after creation.
        iStatus = 1
        txtLISTNAME.Enabled = True
        ' Kept so GoCancel can reload the list shown before adding.
        prevID = Val(txtLISTID.Text)
        EmptyControls(Me)
        ' Setting index 0 raises SelectedIndexChanged, which shows the panel for the first source
        ' option.
        cmbLISTFROM.SelectedIndex = 0
        ' Clears the checklist unless the source is D, in which case it loads fields for the table
        ' shown in cmbTBLDESC.
        LoadDISFields(0)
        txtLISTNAME.Focus()

    End Sub

    Public Sub GoEdit()
        iStatus = 2
        prevID = Val(txtLISTID.Text)
        ' LoadData runs with iStatus already 2, so LoadDISFields lists every field of the table
        ' rather than only the checked ones.
        LoadData(, prevID)
        txtLISTNAME.Enabled = False
        cmbLISTFROM.Focus()
    End Sub

    Public Function GoSave() As Boolean

        Dim iCounter As Integer
        Dim dSave As DataTable
        Dim strLISTFields As String
        Dim XMLUDL As String = ""
        GoSave = False
        strLISTFields = ""

        ' Builds a quoted list of checked field names. With A and C checked it becomes ",'A','C'",
        ' and Mid$ from position 2 drops the leading comma to give "'A','C'". With nothing checked
        ' the result is empty.
        For iCounter = 0 To lvDISFIELDS.Items.Count - 1
            If lvDISFIELDS.Items(iCounter).Checked Then
                strLISTFields = strLISTFields & ",'" & lvDISFIELDS.Items(iCounter).Text & "'"
            End If
        Next
        strLISTFields = Mid$(strLISTFields, 2)

        ' XMLUDL stays empty unless the source is U and the user-defined list has text.
        PrepareXMLStringUDL(XMLUDL, txtUDLIST.Text)

        objLists.prjID = gProjectID
        objLists.LISTNAME = StringWithSingleQuote(Trim(txtLISTNAME.Text))
        objLists.LISTID = Val(txtLISTID.Text)
        objLists.LISTFROM = cmbLISTFROM.Text
        ' The source letter picks which fields go to objLists. Because the same objLists instance
        ' is reused, any property not assigned for the current letter keeps its value from the
        ' previous save.
        If LeftString(cmbLISTFROM.Text, 1) = "D" Then objLists.TBLDESC = cmbTBLDESC.Text
        If LeftString(cmbLISTFROM.Text, 1) = "D" Then objLists.RETFIELD = txtRETFIELD.Text
        If LeftString(cmbLISTFROM.Text, 1) = "U" Then objLists.TBLDESC = ""
        If LeftString(cmbLISTFROM.Text, 1) = "U" Then objLists.RETFIELD = ""
        objLists.DISFIELDS = strLISTFields
        If LeftString(cmbLISTFROM.Text, 1) = "D" Then objLists.UDLIST = ""
        If LeftString(cmbLISTFROM.Text, 1) = "U" Then objLists.UDLIST = txtUDLIST.Text
        If LeftString(cmbLISTFROM.Text, 1) = "S" Then objLists.TBLDESC = txtSTBLDESC.Text
        If LeftString(cmbLISTFROM.Text, 1) = "S" Then objLists.RETFIELD = txtSRETFIELD.Text
        If LeftString(cmbLISTFROM.Text, 1) = "S" Then objLists.UDLIST = txtSQL.Text

        objLists.XMLUDList = XMLUDL

        ' When validation fails nothing is saved, iStatus stays in Add or Edit mode, and GoSave
        ' returns False.
        If objLists.SaveValidated(txtLISTNAME, txtUDLIST, LeftString(cmbLISTFROM.Text, 1), _
        txtUDLIST.Text.Trim, txtSRETFIELD.Text.Trim, txtSRETFIELD, txtSTBLDESC.Text.Trim, txtSTBLDESC) = False Then

        Else

            ' The first row's ID column of the returned table carries the saved record's ID.
            ' iStatus is reset before the reload so the checklist shows only checked fields.
            dSave = objLists.SaveLists()
            iStatus = 0
            LoadData(, CInt(Val(dSave.Rows(0).Item("ID").ToString)))
            GoSave = True
        End If


    End Function
    Public Sub GoCancel()
        iStatus = 0
        ' Returns to the record that was current when Add or Edit began.
        LoadData(, prevID)
    End Sub

    Public Sub GoFind()

        Dim bFind As Boolean = False
        Dim sListID As String
        Dim sParam(0) As SqlClient.SqlParameter

        sListID = ""
        sParam(0) = New SqlClient.SqlParameter("@m_SQL", "SELECT LISTID,LIST_NAME AS [Lists Name] FROM tblLists ORDER BY LIST_NAME")
        ' ShowForm fills bFind and sListID with the user's choice; the query lists every row of
        ' tblLists by name.
        frmHelp.ShowForm(gConnectionString, "spRunQuery", bFind, sListID, 0, sParam, 0, -1, -1, -1, -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "")
        ' If nothing is picked, the list shown stays.
        If bFind Then LoadData(, Val(sListID))

    End Sub

    Public Sub GoDelete()
        Dim sMsg As String
        sMsg = "Are you sure, you want to delete it"
        ' DefaultButton2 makes No the default, so pressing Enter does not delete.
        If MsgBox(sMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        objLists.LISTID = Val(txtLISTID.Text)
        objLists.DeleteLists()
        ' Moves to a neighbouring record using the deleted record's ID and name; if that finds no
        ' row, it falls back to the default load.
        If LoadData(1, Val(txtLISTID.Text), Trim(txtLISTNAME.Text)) Then
        Else
            LoadData()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Public Sub GoClose()
        If iStatus <> 0 Then
            Exit Sub
        End If
        Me.Close()

    End Sub

    Private Sub txtLISTNAME_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLISTNAME.Validating
        If iStatus = 0 Or bCancel Then Exit Sub

        ' Duplicate names are rejected only when adding; both this check and the empty-name check
        ' can fire in the same Validating call.
        If objCommon.CheckDuplicacy(gConnectionString, "tblLists", "LIST_NAME", sender.TEXT) And iStatus = 1 Then
            MsgBox("Duplicate Name", vbInformation)
            e.Cancel = True
            txtLISTNAME.Focus()
        End If
        If sender.TEXT = "" And iStatus <> 0 = True Then
            MsgBox("Insert Name", MsgBoxStyle.Information)
            e.Cancel = True
            txtLISTNAME.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The iStatus parameter shadows the form field and carries the navigation code sent to
    ''' objCommon, not the form mode. The function returns True only when a row comes back;
    ''' otherwise the controls keep their previous contents.
    ''' </summary>
    Private Function LoadData(Optional ByVal iStatus As Integer = 0, Optional ByVal iID As Long = 0, Optional ByVal sLISTNAME As String = "") As Boolean
        Dim dData As DataTable = Nothing
        LoadData = False
        objCommon.Status = iStatus
        objCommon.ID = iID
        objCommon.SortFldValue = sLISTNAME
        objCommon.prjID = gProjectID
        objCommon.SQLQuery = ""
        dData = objCommon.GetData(gConnectionString)
        If dData Is Nothing Then Exit Function
        If dData.Rows.Count = 0 Then Exit Function

        LoadData = True
        txtLISTID.Text = Val(dData.Rows(0).Item("LISTID").ToString)
        txtLISTNAME.Text = dData.Rows(0).Item("LIST_NAME").ToString
        cmbLISTFROM.Text = dData.Rows(0).Item("LIST_FROM").ToString
        ' Only the controls for the loaded source letter are filled; the panels for other sources
        ' keep whatever they held before.
        If LeftString(cmbLISTFROM.Text, 1) = "D" Then cmbTBLDESC.Text = dData.Rows(0).Item("TBLDESC").ToString
        If LeftString(cmbLISTFROM.Text, 1) = "D" Then txtRETFIELD.Text = dData.Rows(0).Item("RET_FIELD").ToString
        If LeftString(cmbLISTFROM.Text, 1) = "U" Then txtUDLIST.Text = dData.Rows(0).Item("UD_LIST").ToString
        If LeftString(cmbLISTFROM.Text, 1) = "S" Then txtSTBLDESC.Text = dData.Rows(0).Item("TBLDESC").ToString
        If LeftString(cmbLISTFROM.Text, 1) = "S" Then txtSRETFIELD.Text = dData.Rows(0).Item("RET_FIELD").ToString
        If LeftString(cmbLISTFROM.Text, 1) = "S" Then txtSQL.Text = dData.Rows(0).Item("UD_LIST").ToString

        ' Must run after cmbLISTFROM and cmbTBLDESC are filled, because LoadDISFields reads both.
        LoadDISFields(Val(txtLISTID.Text))

    End Function

    Private Sub cmbLISTFROM_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLISTFROM.SelectedIndexChanged

        ' Exactly one panel is visible for D, U or S; any other text hides all three.
        pnlDB.Visible = LeftString(sender.text, 1) = "D"
        pnlUD.Visible = LeftString(sender.text, 1) = "U"
        pnlSQL.Visible = LeftString(sender.text, 1) = "S"

    End Sub

    Private Sub txtUDLIST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUDLIST.KeyPress
        ' Typed commas are replaced so the key no longer produces a comma; values are entered one
        ' per line instead.
        If e.KeyChar = "," Then e.KeyChar = ""
    End Sub

    Private Sub txtUDLIST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUDLIST.Validating
        If iStatus = 0 Or bCancel Then Exit Sub
        ' A U-source list must contain at least one non-blank character.
        If LeftString(cmbLISTFROM.Text, 1) = "U" And sender.TEXT.ToString.Trim = "" Then
            MsgBox("Create User Defined List", vbInformation)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Turns each line into one UDL_VALUE row. For example, "Red" and "Blue" on two lines give a
    ''' 2-by-1 array holding Red and Blue, passed to PrepareXML with the row name UDL. A trailing
    ''' line break adds an empty value.
    ''' </summary>
    Private Sub PrepareXMLStringUDL(ByRef sXML As String, ByVal sUDList As String)
        Dim iCounter As Integer, iCountVal As Integer
        Dim sFields(0) As String, sValues(,) As String
        Dim sStr() As String

        If LeftString(cmbLISTFROM.Text, 1) <> "U" Or sUDList.Trim = "" Then Exit Sub
        sFields(0) = "UDL_VALUE"
        sStr = Split(sUDList, vbCrLf)
        iCountVal = sStr.Count - 1
        If iCountVal < 0 Then Exit Sub
        ReDim Preserve sValues(iCountVal, 0)

        For iCounter = 0 To iCountVal
            sValues(iCounter, 0) = sStr(iCounter)
        Next
        sXML = PrepareXML(sFields, sValues, "UDL")

    End Sub

    Private Sub LoadDISFields(ByVal iID As Long)
        Dim dData As DataTable = Nothing
        Dim iCounter As Long = 0
        Dim lstVeiwItem As ListViewItem

        ' Only a D source fetches fields; for other sources dData stays Nothing, so the list is
        ' simply cleared.
        If LeftString(cmbLISTFROM.Text, 1) = "D" Then dData = objLists.DISFieldsData(cmbTBLDESC.Text, iID)
        lvDISFIELDS.Items.Clear()
        If dData Is Nothing Then Exit Sub
        If dData.Rows.Count = 0 Then Exit Sub

        For iCounter = 0 To dData.Rows.Count - 1
            ' Because this runs after LoadData fills txtRETFIELD, the box ends up showing the
            ' first returned field name.
            If iCounter = 0 Then txtRETFIELD.Text = dData.Rows(iCounter).Item("FLD_NAME").ToString
            lstVeiwItem = New ListViewItem
            lstVeiwItem.Text = dData.Rows(iCounter).Item("FLD_NAME").ToString
            lstVeiwItem.Checked = dData.Rows(iCounter).Item("LIST_YN").ToString.ToUpper = "TRUE"
            ' When idle, only fields whose LIST_YN reads TRUE are listed; in Add or Edit mode
            ' every field appears so the user can tick or untick it.
            If iStatus <> 0 Or lstVeiwItem.Checked = True Then lvDISFIELDS.Items.Add(lstVeiwItem)
        Next

    End Sub

    Private Sub cmbTBLDESC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTBLDESC.SelectedIndexChanged
        ' Changing the table reloads its fields, ticked according to the current list's ID.
        LoadDISFields(Val(txtLISTID.Text))
    End Sub

   
    Private Sub txtLISTNAME_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLISTNAME.TextChanged

    End Sub

    Private Sub txtSQL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSQL.TextChanged

    End Sub

    Private Sub txtSQL_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSQL.Validating

        If iStatus = 0 Or bCancel Then Exit Sub
        ' After trimming, the text must begin with "SELECT " or "EXEC " in any case. "select *
        ' from x" passes, while "SELECT*" fails because the space is required.
        If LeftString(txtSQL.Text.Trim, 7).ToUpper = "SELECT " Or LeftString(txtSQL.Text.Trim, 5).ToUpper = "EXEC " Then Exit Sub
        MsgBox("Incorrect Syntax, use SELECT query with TABLE or VIEW / EXEC sql stored procedure", MsgBoxStyle.Information)
        e.Cancel = True
        txtSQL.Focus()

    End Sub
End Class
