Imports elbeZa.BusinessLayer
Imports System.Data.SqlClient
Imports System.Drawing.Bitmap
Imports System.Drawing.Color
Imports System.Drawing.Image

''' <summary>
''' Runs a record-entry screen for one table: field metadata read from tblFields decides how each
''' input is typed, filtered, defaulted, validated and written, and each input maps to a column by
''' its Tag. The Load handler reads that metadata using m_TBLID. ShowForm then relies on the
''' controls that Common.LoadControls places: it picks the ID control, the key field (FirstCTL), the
''' next input and their labels, and shows a record. The toolbar calls GoFirst/GoBack/GoNext/GoLast,
''' GoAdd, GoEdit, GoSave, GoCancel, GoFind and GoDelete. iStatus is the shared mode (0 browsing, 1
''' adding, 2 editing), and it decides whether validation, focus colouring, closing and each save
''' path apply. Picture fields rely on a fixed tab order of picture box, path-holding control, then
''' browse control.
''' </summary>
Public Class frmDataEntry
    'Variable Declaration
    Private iStatus As Integer
    ''' <summary>
    ''' Given to objDataEntry as MNUID when the Activated handler reads the toolbar rights for this
    ''' screen.
    ''' </summary>
    Private m_MNUID As Integer
    ''' <summary>
    ''' Business object that runs the writes for this form: save, image save, delete, the
    ''' transaction check before a delete and the rights lookup.
    ''' </summary>
    Private objDataEntry As DataEntry
    ''' <summary>
    ''' Holds the table name, ID column and sort column. LoadData moves between records through its
    ''' Status, ID and SortFldValue, and the other methods use it to run ad hoc queries.
    ''' </summary>
    Private objCommon As Common
    ''' <summary>
    ''' Record ID that was on screen when Add or Edit started; GoCancel reloads it.
    ''' </summary>
    Private prevID As Long
    Private m_TBLID As Long
    ''' <summary>
    ''' Upper-cased TBLDESC of the table, used as the table name in GoFind and in the duplicate
    ''' checks of CTLValidating.
    ''' </summary>
    Private m_TBLNAME As String
    Private m_FLDID As String
    Private m_FLDNAME As String
    Private m_NXTNAME As String
    ''' <summary>
    ''' Name of the control that last took a key press; CTLGotFocus compares it with the active
    ''' control to decide whether bValidate still applies.
    ''' </summary>
    Private m_CTLNAME As String
    ''' <summary>
    ''' Control tagged "ID"; its text is the current record key for navigation, update and delete.
    ''' </summary>
    Private IdCTL As Object
    ''' <summary>
    ''' First visible non-label control in Me.Controls order. It is the record's key field for
    ''' images, delete checks and the duplicate check when adding, and it is locked while editing.
    ''' </summary>
    Private FirstCTL As Object
    ''' <summary>
    ''' First non-label control after FirstCTL in tab order; it takes focus when editing starts.
    ''' </summary>
    Private NextCTL As Control
    Private FirstLBL As Control
    Private NextLBL As Control
    ''' <summary>
    ''' One metadata row per field, matched to a control by comparing FLD_NAME with the control's
    ''' Tag in upper case. Most lookups in this form index the row found, so each input they reach
    ''' needs a matching row.
    ''' </summary>
    Private dtFLD As DataTable
    Private bAddVisible As Boolean
    Private bEditVisible As Boolean
    ''' <summary>
    ''' While True, CTLValidating returns at once. Alt+C and GoAdd set it; a mouse move, a key press
    ''' in a field, GoAdd and GoEdit clear it.
    ''' </summary>
    Private bCancel As Boolean
    ''' <summary>
    ''' Set at the end of CTLValidating. CTLGotFocus skips its default calculation while this is set
    ''' and focus is on the control last typed into.
    ''' </summary>
    Private bValidate As Boolean
    ''' <summary>
    ''' Lets other code switch off field validation, for example while focus moves to a toolbar
    ''' button.
    ''' </summary>
    Public Sub CancelStatus(ByVal bStatus As Boolean)
        bCancel = bStatus
    End Sub
    ''' <summary>
    ''' lTblID must be passed for the metadata query in the Load handler to find the table.
    ''' objCommon is only created in that handler, so the form must have loaded by the time the
    ''' table ID is set on it below.
    ''' </summary>
    Public Sub ShowForm(Optional ByVal lTblID As Long = 0, Optional ByVal sReportName As String = "", Optional ByVal lMNUID As Integer = 0)
        'Data Entry Calling
        objDataEntry = New DataEntry

        'Code Start
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Variable Assign
        m_TBLID = lTblID
        m_MNUID = lMNUID

        'Call All Commands and functions
        ShowMdiChild(Me, frmMain, False)
        'Control Load and Structure
        objCommon.tblID = lTblID
        ' Every lookup below depends on the controls placed here and on their tab order.
        objCommon.LoadControls(gConnectionString, Me, RegistrationDetails.LastDate)
        'ID Control, First Control, Next And Next Label Control
        IdCTL = IdControl()
        ' IdControl and FirstControl scan Me.Controls, but the labels and the next input are found
        ' by tab order through GetNextControl.
        FirstCTL = FirstControl()
        NextCTL = FirstCTL
        ' Each input is followed by its label in tab order, so this steps past FirstCTL's label to
        ' the next input. If no control follows, GetNextControl gives Nothing and the loop stops
        ' there.
        Do
            NextCTL = Me.GetNextControl(NextCTL, True)
        Loop While TypeOf NextCTL Is Label
        ' Label texts become the column captions in the GoFind list and the field names in
        ' validation messages.
        FirstLBL = Me.GetNextControl(FirstCTL, True)
        NextLBL = Me.GetNextControl(NextCTL, True)
        'For Find ID Field
        m_FLDID = IdCTL.TAG
        m_FLDNAME = FirstCTL.TAG
        m_NXTNAME = NextCTL.Tag
        'Displaying Data
        LoadData(0)

        'Code Load
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Runs on every activation because the eight navigation and edit buttons belong to the shared
    ''' frmMain toolbar and must reflect this screen's rights.
    ''' </summary>
    Private Sub frmDataEntry_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim dtDTL As DataTable = Nothing

        objDataEntry.UID = CurrentUser.UID
        objDataEntry.ProjectID = gProjectID
        objDataEntry.MNUID = m_MNUID
        dtDTL = objDataEntry.UserRights

        ' Admins and gINIDEMode see all eight buttons. Otherwise the buttons start hidden and stay
        ' hidden if the rights query returns no row.
        frmMain.cmdAdd.Visible = CurrentUser.IsAdmin Or gINIDEMode
        frmMain.cmdEdit.Visible = CurrentUser.IsAdmin Or gINIDEMode
        frmMain.cmdFind.Visible = CurrentUser.IsAdmin Or gINIDEMode
        frmMain.cmdDelete.Visible = CurrentUser.IsAdmin Or gINIDEMode
        frmMain.cmdFirst.Visible = CurrentUser.IsAdmin Or gINIDEMode
        frmMain.cmdBack.Visible = CurrentUser.IsAdmin Or gINIDEMode
        frmMain.cmdNext.Visible = CurrentUser.IsAdmin Or gINIDEMode
        frmMain.cmdLast.Visible = CurrentUser.IsAdmin Or gINIDEMode
        ' The first rights row decides each button; a column value of "true" in any letter case
        ' shows it.
        If dtDTL.Rows.Count > 0 And Not CurrentUser.IsAdmin And Not gINIDEMode Then
            frmMain.cmdAdd.Visible = dtDTL.Rows(0)("ADD_YN").ToString.ToUpper = "TRUE"
            frmMain.cmdEdit.Visible = dtDTL.Rows(0)("EDIT_YN").ToString.ToUpper = "TRUE"
            frmMain.cmdFind.Visible = dtDTL.Rows(0)("FIND_YN").ToString.ToUpper = "TRUE"
            frmMain.cmdDelete.Visible = dtDTL.Rows(0)("DELETE_YN").ToString.ToUpper = "TRUE"
            frmMain.cmdFirst.Visible = dtDTL.Rows(0)("FIRST_YN").ToString.ToUpper = "TRUE"
            frmMain.cmdBack.Visible = dtDTL.Rows(0)("BACK_YN").ToString.ToUpper = "TRUE"
            frmMain.cmdNext.Visible = dtDTL.Rows(0)("NEXT_YN").ToString.ToUpper = "TRUE"
            frmMain.cmdLast.Visible = dtDTL.Rows(0)("LAST_YN").ToString.ToUpper = "TRUE"
        End If
        ' Saved after the rights are applied, so GoSave and GoCancel can bring the Add and Edit
        ' buttons back to this state.
        bAddVisible = frmMain.cmdAdd.Visible
        bEditVisible = frmMain.cmdEdit.Visible

        SetStatus(iStatus)

        ' Pairs with the Deactivate handler, which switches CausesValidation off on the focused
        ' control when the form loses activation; it is switched back on here.
        If Me.ActiveControl Is Nothing Then Return
        Me.ActiveControl.CausesValidation = True
    End Sub
    Private Sub frmDataEntry_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If Me.ActiveControl Is Nothing Then Return
        Me.ActiveControl.CausesValidation = False
    End Sub
    ''' <summary>
    ''' While adding or editing (iStatus not 0) the close is refused, so unsaved entry cannot be
    ''' lost this way; GoClose applies the same rule.
    ''' </summary>
    Private Sub frmDataEntry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If iStatus <> 0 Then
            e.Cancel = True
            Return
        End If
        SetStatus(-1)
    End Sub
    ''' <summary>
    ''' Enter moves on like Tab. Alt+C sets bCancel so that the next Validating is skipped and the
    ''' user can leave a field without its checks.
    ''' </summary>
    Private Sub frmDataEntry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        ElseIf e.Alt And e.KeyCode = Keys.C Then
            bCancel = True
        End If
    End Sub
    ''' <summary>
    ''' Reads the field metadata and the table description for m_TBLID. dtTBL.Rows(0) assumes the
    ''' table has at least one field row.
    ''' </summary>
    Private Sub frmDataEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtTBL As DataTable

        objDataEntry = New DataEntry
        objCommon = New Common
        objDataEntry.ConnectionString = gConnectionString

        objCommon.SQLQuery = "SELECT * FROM tblFields WHERE TBLID=" & m_TBLID & " ORDER BY ID"
        dtFLD = objCommon.GetData(gConnectionString)
        ' The TOP 1 row ordered by field ID gives the first defined field, which becomes the sort
        ' column used for navigation.
        objCommon.SQLQuery = "SELECT TOP 1 TBLDESC,FLD_NAME FROM tblTables T INNER JOIN tblFields F ON T.tblID=F.tblID WHERE T.tblID=" & m_TBLID & " ORDER BY F.ID"
        dtTBL = objCommon.GetData(gConnectionString)
        m_TBLNAME = dtTBL.Rows(0)("TBLDESC").ToString.ToUpper
        objCommon.TableName = m_TBLNAME
        objCommon.IDFld = "ID"
        objCommon.SortFld = dtTBL.Rows(0)("FLD_NAME").ToString

        ' Navigation status 0 with ID 0 shows an initial record.
        LoadData(0)
    End Sub
    ''' <summary>
    ''' Alt+C lasts only until the mouse next moves over the form.
    ''' </summary>
    Private Sub frmDataEntry_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        bCancel = False
    End Sub
    Private Sub frmDataEntry_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
    End Sub
    Private Sub frmDataEntry_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    End Sub
    Private Sub frmDataEntry_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
    End Sub
    ''' <summary>
    ''' Passes the current ID and trimmed key text so objCommon can find the record before this one.
    ''' The codes this form passes are 0 by ID, 1 back, 2 next, 3 first, 4 last and -1 after an
    ''' insert.
    ''' </summary>
    Public Sub GoBack()
        LoadData(1, Val(IdCTL.Text), Trim(FirstCTL.Text))
    End Sub
    Public Sub GoFirst()
        LoadData(3)
    End Sub
    Public Sub GoLast()
        LoadData(4)
    End Sub
    Public Sub GoNext()
        LoadData(2, Val(IdCTL.Text), Trim(FirstCTL.Text))
    End Sub
    ''' <summary>
    ''' Switches to add mode, empties the inputs and the pictures, and puts focus on the key field.
    ''' iStatus is set before the Nothing check, so it becomes 1 even when the form has no input.
    ''' </summary>
    Public Sub GoAdd()
        Dim objControl As Object
        iStatus = 1
        bCancel = False
        If FirstCTL Is Nothing Then Return
        ' Kept so GoCancel can reload the record shown before adding.
        prevID = Val(IdCTL.Text)
        ' FirstCTL may still be disabled from GoEdit and must be enabled before it can take focus.
        FirstCTL.ENABLED = True
        FirstCTL.Focus()
        bCancel = True      ' Mono validates FirstCTL while it still holds the focus
        ' Moving focus away while bCancel is True lets the Validating that this triggers return at
        ' once; bCancel is then cleared so that fields validate normally during entry.
        frmMain.cmdAdd.Focus()
        bCancel = False

        EmptyControls(Me)
        FirstCTL.Focus()

        ' Each picture is released and the path stored on the control after its picture box is
        ' cleared, so GoSave does not upload an image from the previous record.
        For Each objControl In Me.Controls
            If TypeOf objControl Is PictureBox Then
                If objControl.BackgroundImage IsNot Nothing Then objControl.BackgroundImage.Dispose()
                objControl.BackgroundImage = Nothing
                Me.GetNextControl(objControl, True).Tag = ""
            End If
        Next

    End Sub
    ''' <summary>
    ''' Reloads the current record by ID so editing starts from stored values. The key field is then
    ''' locked, which also exempts it from the unique check because that check runs only on enabled
    ''' controls.
    ''' </summary>
    Public Sub GoEdit()
        iStatus = 2
        bCancel = False
        If FirstCTL Is Nothing Then Return
        prevID = Val(IdCTL.Text)
        LoadData(0, prevID)

        FirstCTL.ENABLED = False
        NextCTL.Focus()
    End Sub
    ''' <summary>
    ''' Returns True only after the row and any newly chosen images are written and the record is
    ''' reloaded. It returns False without writing if ValidateData or SaveValidated rejects the
    ''' entry.
    ''' </summary>
    Public Function GoSave() As Boolean
        GoSave = False
        If Not ValidateData() Then Exit Function
        If Not objDataEntry.SaveValidated(FirstCTL) Then Return GoSave

        Dim objC As Object
        Dim dtW As DataTable
        Dim idx As Integer
        Dim iOldStatus As Integer
        Dim sFLD As String = ""
        Dim sQry As String = ""
        ' The INSERT column list and the value list are built by two loops over the same
        ' Me.Controls order with the same skips, so the nth column meets the nth value.
        If iStatus = 1 Then
            sQry = "INSERT INTO " & objCommon.TableName & " ("
            For Each objC In Me.Controls
                If TypeOf objC Is Label Or TypeOf objC Is PictureBox Or TypeOf objC Is Button Then Continue For
                If objC.TAG <> "ID" Then
                    sFLD = sFLD & "," & objC.TAG
                End If
            Next
            sFLD = sFLD & ",UID"
            ' Mid from 2 drops the leading comma: ",CODE,NAME,UID" becomes "CODE,NAME,UID".
            sFLD = Mid(sFLD, 2)
            sQry = sQry & sFLD & ") VALUES ("

            sFLD = ""
            For Each objC In Me.Controls
                If TypeOf objC Is Label Or TypeOf objC Is PictureBox Or TypeOf objC Is Button Then Continue For
                If objC.TAG = "ID" Then Continue For

                For idx = 0 To dtFLD.Rows.Count - 1
                    If dtFLD.Rows(idx)("FLD_NAME").ToString.ToUpper = objC.TAG.ToString.ToUpper Then
                        Exit For
                    End If
                Next

                ' The metadata row found for the control's Tag decides the SQL form of the value:
                ' a number via Val, 1 or 0 for a check box, a quoted yyyy-MM-dd date or NULL, or
                ' quoted text.
                Select Case dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper
                    Case "NUMBER", "DECIMAL"
                        sFLD = sFLD & "," & Val(objC.TEXT)

                    Case "YES/NO"
                        sFLD = sFLD & "," & IIf(objC.CHECKED, 1, 0)

                    Case "DATETIME"
                        ' An unchecked date picker stands for an empty date and is written as
                        ' NULL.
                        If objC.CHECKED Then
                            sFLD = sFLD & ",'" & Format(objC.VALUE, "yyyy-MM-dd") & "'"
                        Else
                            sFLD = sFLD & ",NULL"
                        End If

                    Case Else
                        sFLD = sFLD & ",'" & StringWithSingleQuoteEX(objC.TEXT) & "'"
                End Select
            Next
            ' UID is appended last to match the ",UID" column added above.
            sFLD = sFLD & "," & Val(CurrentUser.UID)
            sFLD = Mid(sFLD, 2)
            sQry = sQry & sFLD & ")"
        Else
            ' The UPDATE sets every tagged input except ID, plus UID, and only on the row whose ID
            ' is in IdCTL.
            sQry = "UPDATE " & objCommon.TableName & " SET "
            sFLD = ""

            For Each objC In Me.Controls
                If TypeOf objC Is Label Or TypeOf objC Is PictureBox Or TypeOf objC Is Button Then Continue For
                If objC.TAG = "ID" Then Continue For

                For idx = 0 To dtFLD.Rows.Count - 1
                    If dtFLD.Rows(idx)("FLD_NAME").ToString.ToUpper = objC.TAG.ToString.ToUpper Then
                        Exit For
                    End If
                Next

                Select Case dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper
                    Case "NUMBER", "DECIMAL"
                        sFLD = sFLD & "," & objC.TAG & "=" & Val(objC.TEXT)

                    Case "YES/NO"
                        sFLD = sFLD & "," & objC.TAG & "=" & IIf(objC.CHECKED, 1, 0)

                    Case "DATETIME"
                        If objC.CHECKED Then
                            sFLD = sFLD & "," & objC.TAG & "=" & "'" & Format(objC.VALUE, "yyyy-MM-dd") & "'"
                        Else
                            sFLD = sFLD & "," & objC.TAG & "=NULL"
                        End If

                    Case Else
                        sFLD = sFLD & "," & objC.TAG & "='" & StringWithSingleQuoteEX(objC.TEXT) & "'"
                End Select
            Next
            sFLD = sFLD & ",UID=" & Val(CurrentUser.UID)
            ' Val turns a blank ID into 0, which selects no row.
            sFLD = Mid(sFLD, 2) & " WHERE ID = " & Val(IdCTL.TEXT)
            sQry = sQry & sFLD & ""
        End If

        objDataEntry.SaveSQLString = sQry
        dtW = objDataEntry.SaveDataEntry

        Dim sW As String
        ' Images are saved after the row, keyed by table, key field name and value, and the
        ' picture box Tag. Only picture boxes whose path holder carries a newly chosen file path
        ' are sent, so a stored image is left as it is when no new file was picked.
        For Each objC In Me.Controls
            If TypeOf objC Is PictureBox Then
                sW = Trim(Me.GetNextControl(objC, True).Tag)
                dtW = Nothing
                If sW <> "" Then
                    objDataEntry.TBLName = objCommon.TableName
                    objDataEntry.FLDName = FirstCTL.TAG
                    objDataEntry.FLDValue = FirstCTL.TEXT
                    objDataEntry.UpdFld = objC.TAG
                    objDataEntry.IMGData = IIf(Not sW = "", Data2Binary(sW), "NULL")

                    dtW = objDataEntry.SaveImage
                End If
            End If
        Next

        ' The mode is cleared before reloading, so handlers that check iStatus treat the reload as
        ' browsing.
        iOldStatus = iStatus
        iStatus = 0
        If iOldStatus = 1 Then
            ' After an insert the new ID is not in IdCTL, so status -1 is passed instead of an ID.
            LoadData(-1)
        Else
            LoadData(0, Val(IdCTL.Text.ToString))
        End If
        frmMain.cmdAdd.Visible = bAddVisible
        frmMain.cmdEdit.Visible = bEditVisible
        GoSave = True
    End Function
    ''' <summary>
    ''' Drops the entry and reloads prevID, the record shown when Add or Edit began.
    ''' </summary>
    Public Sub GoCancel()
        iStatus = 0
        frmMain.cmdAdd.Visible = bAddVisible
        frmMain.cmdEdit.Visible = bEditVisible
        LoadData(0, prevID)
    End Sub
    ''' <summary>
    ''' Lists ID, key field and next field, captioned by their labels and sorted by the key field,
    ''' in frmHelp through spRunQuery. The picked value is then read as a record ID.
    ''' </summary>
    Public Sub GoFind()
        Dim bRecSelected As Boolean = False
        Dim lReturnFld As String = ""
        Dim prmCMD(0) As SqlParameter
        prmCMD(0) = New SqlParameter("@m_SQL", "SELECT " & m_FLDID & "," & m_FLDNAME & " AS [" & FirstLBL.Text & "]," & m_NXTNAME & " AS [" & NextLBL.Text & "] FROM " & m_TBLNAME & " ORDER BY " & m_FLDNAME & "")
        frmHelp.ShowForm(gConnectionString, "spRunQuery", bRecSelected, lReturnFld, 0, prmCMD, 0, -1, -1, -1, -1, _
                         "", -1, "", -1, "", -1, "", -1, "", -1, _
                         "", -1, "", -1, "", -1, "", -1, "", -1, _
                         "")

        ' If nothing is picked, the record shown stays.
        If bRecSelected Then LoadData(0, Val(lReturnFld))
    End Sub
    ''' <summary>
    ''' A delete goes ahead only when the transaction check does not flag the record and the user
    ''' confirms; the record before it is then shown.
    ''' </summary>
    Public Sub GoDelete()
        Dim dtW As DataTable = Nothing
        objDataEntry.TBLName = objCommon.TableName
        objDataEntry.prjID = gProjectID
        objDataEntry.FLDName = FirstCTL.TAG.ToString
        ' The key value is taken only from a TextBox or DateTimePicker key field, with dates as
        ' yyyy-MM-dd.
        If TypeOf FirstCTL Is TextBox Then
            objDataEntry.FLDValue = FirstCTL.TEXT.ToString
        End If
        If TypeOf FirstCTL Is DateTimePicker Then
            objDataEntry.FLDValue = Format(FirstCTL.VALUE, "yyyy-MM-dd")
        End If
        dtW = objDataEntry.CheckTransaction
        If Not dtW Is Nothing Then
            If dtW.Rows.Count > 0 Then
                ' The flag may come back as "True" or "1"; either blocks the delete.
                If dtW.Rows(0)("isTransaction").ToString.ToUpper = "TRUE" Or dtW.Rows(0)("isTransaction").ToString.ToUpper = "1" Then
                    MsgBox("This record is not deleted, it has transaction", MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If
        End If

        Dim sMsg As String = "Are you sure, you want to delete it"
        ' The No button is the default, so pressing Enter does not delete.
        If MsgBox(sMsg, vbInformation + vbYesNo + vbDefaultButton2) = vbNo Then Return
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' prjID, set to the project above for the transaction check, now carries the record ID for
        ' DeleteDataEntry.
        objDataEntry.prjID = Val(IdCTL.Text)
        objDataEntry.TBLName = objCommon.TableName
        objDataEntry.IDFld = objCommon.IDFld
        objDataEntry.DeleteDataEntry()

        ' The deleted record's old ID and key text still locate the record before it. If there is
        ' none, LoadData returns False and status 0 loads a record instead.
        If Not LoadData(1, Val(IdCTL.Text), Trim(FirstCTL.Text)) Then
            LoadData(0)
        End If

        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Public Sub GoClose()
        If iStatus <> 0 Then Return
        Me.Close()
    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Filters each typed character by the field's data type through CheckNumber; a result of 0
    ''' blanks the character. Other data types are not filtered.
    ''' </summary>
    Public Sub CTLKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim idx As Integer

        bCancel = False
        For idx = 0 To dtFLD.Rows.Count - 1
            If dtFLD.Rows(idx)("FLD_NAME").ToString.ToUpper = sender.TAG.ToString.ToUpper Then
                Exit For
            End If
        Next
        Select Case dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper
            Case "DECIMAL"
                e.KeyChar = IIf(CheckNumber(sender, Asc(e.KeyChar), TEXTDATATYPE.TDT_DOUBLE) = 0, "", e.KeyChar)
            Case "NUMBER"
                e.KeyChar = IIf(CheckNumber(sender, Asc(e.KeyChar), TEXTDATATYPE.TDT_INTEGER) = 0, "", e.KeyChar)
            Case "TEXT"
                e.KeyChar = IIf(CheckNumber(sender, Asc(e.KeyChar), TEXTDATATYPE.TDT_TEXT) = 0, "", e.KeyChar)
        End Select
        ' Remembered so CTLGotFocus can tell whether focus has come back to the control just typed
        ' into.
        m_CTLNAME = Me.ActiveControl.Name.ToString
    End Sub
    ''' <summary>
    ''' Runs only while adding or editing and only when bCancel is not set. Checks run in order: key
    ''' field on add, pick list, not blank, unique, then the minimum/maximum query. Each failure
    ''' sets e.Cancel, but only an empty key field ends the method early. bValidate is set at the
    ''' end.
    ''' </summary>
    Public Sub CTLValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim bHelpValue As Boolean = False
        Dim bRecSelected As Boolean = False
        Dim sMSG As String = ""
        Dim dtW As DataTable
        Dim dtF As DataTable
        Dim dtH As DataTable
        Dim dtV As DataTable
        Dim idx As Long
        Dim idxC As Long
        Dim objC As Object
        Dim objL As Object
        Dim sSQL As String
        Dim sFlag As String
        Dim sTEXT As String
        Dim sTYPE As String
        Dim sERR As String
        Dim prmCMD(0) As SqlParameter
        Dim lReturnFld As String = ""
        If bCancel Or iStatus = 0 Then Return

        ' The control after an input in tab order is its label, whose text names the field in
        ' messages.
        objL = Me.GetNextControl(sender, True)      ' For Find Label
        ' A copy of the metadata is used for the $TAG$ placeholder substitution.
        dtF = dtFLD.Copy
        For idx = 0 To dtFLD.Rows.Count - 1
            If dtFLD.Rows(idx)("FLD_NAME").ToString.ToUpper = sender.TAG.ToString.ToUpper Then
                Exit For
            End If
        Next

        '******************************
        '***** For uniq Identity *******
        '*******************************
        If sender.TAG = FirstCTL.TAG And iStatus = 1 And Me.ContainsFocus Then
            If sender.TEXT = "" And iStatus <> 0 Then
                MsgBox("Insert value for " & FirstLBL.Text, MsgBoxStyle.Information)
                e.Cancel = True
                FirstCTL.Focus()
                Exit Sub
            End If

            ' Text is compared in upper case; a matching row means the key value is already taken.
            sSQL = "SELECT * FROM " & m_TBLNAME & " WHERE "
            sTYPE = dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper
            Select Case sTYPE
                Case "NUMBER", "DECIMAL"
                    sSQL = sSQL & sender.TAG.ToString.ToUpper & "=" & Val(sender.TEXT.ToString)
                Case "DATETIME"
                    sSQL = sSQL & sender.TAG.ToString.ToUpper & "='" & Format(sender.VALUE, "yyyy-MM-dd") & "'"
                Case Else
                    sSQL = sSQL & sender.TAG.ToString.ToUpper & "='" & StringWithSingleQuote(sender.TEXT.ToString.ToUpper) & "'"
            End Select
            objCommon.SQLQuery = sSQL
            dtW = objCommon.GetData(gConnectionString)
            If dtW.Rows.Count > 0 Then
                MsgBox("Duplicate value, please enter another value for " & FirstLBL.Text, MsgBoxStyle.Information)
                e.Cancel = True
                sender.FOCUS
            End If
        End If

        '*******************************
        '***** Help Button ****
        '*******************************
        If dtFLD.Rows(idx)("PICK_YN").ToString.ToUpper = "TRUE" Then
            ' bHelpValue here means the field may be blank. For example, with blanks allowed and
            ' an empty text the list check is skipped, and with blanks not allowed an empty text
            ' is still looked up.
            bHelpValue = Not (dtFLD.Rows(idx)("NBLANK_YN").ToString.ToUpper = "TRUE")

            If Not (bHelpValue And sender.TEXT.ToString = "") Then
                Dim sLIST As String = dtFLD.Rows(idx)("LIST_NAME").ToString.ToUpper

                ' spGetValueExist reports "NO" in VAL_EXIST when the typed value is not in the
                ' named list, and only then is the help list opened.
                objCommon.SQLQuery = "EXEC spGetValueExist @m_LIST_NAME='" & sLIST & "',@m_DATA_VALUE='" & _
                       sender.TEXT.ToString.Trim.Replace("'", "''") & "',@m_DATA_TYPE='" & dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper & "'"
                dtV = objCommon.GetData(gConnectionString)

                If dtV.Rows(0)("VAL_EXIST").ToString.ToUpper = "NO" Then
                    objCommon.SQLQuery = "EXEC spGetHelpSQL @m_LIST_NAME='" & sLIST & "'"
                    dtH = objCommon.GetData(gConnectionString)
                    If Not dtH Is Nothing Then
                        If dtH.Rows.Count > 0 Then
                            sSQL = dtH.Rows(0)("HLP_SQL").ToString.ToUpper
                            sFlag = dtH.Rows(0)("LIST_FROM").ToString.ToUpper

                            ' When LIST_FROM is "S", $TAG$ placeholders in the list SQL are first
                            ' filled from the current inputs; otherwise the SQL runs as stored.
                            If sFlag = "S" Then
                                sSQL = ReplaceFieldValue(sender, dtF, sSQL)

                                prmCMD(0) = New SqlParameter("@m_SQL", sSQL)
                                frmHelp.ShowForm(gConnectionString, "spRunQuery", bRecSelected, lReturnFld, 0, prmCMD, -1, -1, -1, -1, -1, _
                                                 "", -1, "", -1, "", -1, "", -1, "", -1, _
                                                 "", -1, "", -1, "", -1, "", -1, "", -1, _
                                                 sender.text)
                            Else
                                prmCMD(0) = New SqlParameter("@m_SQL", sSQL)
                                frmHelp.ShowForm(gConnectionString, "spRunQuery", bRecSelected, lReturnFld, 0, prmCMD, 0, 1, -1, -1, -1, _
                                                 "", -1, "", -1, "", -1, "", -1, "", -1, _
                                                 "", -1, "", -1, "", -1, "", -1, "", -1, _
                                                 sender.text)
                            End If
                            ' A picked value replaces the text. Cancelling while the form has
                            ' focus keeps the user in the field, so it is validated again when
                            ' left.
                            If bRecSelected Then sender.TEXT = lReturnFld

                            If Me.ContainsFocus Then
                                e.Cancel = True
                            End If
                        End If
                    End If
                End If
            End If
        End If
        '*******************************
        '***** Not Blank ****
        '*******************************
        If dtFLD.Rows(idx)("NBLANK_YN").ToString.ToUpper = "TRUE" Then
            bHelpValue = False
            sTYPE = dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper
            Select Case sTYPE
                Case "NUMBER", "DECIMAL"
                    ' For numbers, 0 and text that Val reads as 0 (such as "abc") both count as
                    ' blank.
                    bHelpValue = (Val(sender.TEXT.ToString) = 0)
                    sERR = "Value can't be Zero of "
                Case "DATETIME"
                    bHelpValue = Not IsDate(sender.VALUE)
                    sERR = "Please select Date for "
                Case Else
                    bHelpValue = (sender.TEXT.ToString.Trim = "")
                    sERR = "Value can't be Blank of "
            End Select
            sERR = sERR & objL.text

            If bHelpValue Then
                MsgBox(sERR, MsgBoxStyle.Information)
                e.Cancel = True
                sender.FOCUS
            End If
        End If

        '*******************************
        '***** For Unique Value ********
        '*******************************
        If dtFLD.Rows(idx)("UNIQUE_YN").ToString.ToUpper = "TRUE" And sender.ENABLED Then
            ' Runs only for enabled controls, so the key field locked by GoEdit is not checked.
            sSQL = "SELECT * FROM " & m_TBLNAME & " WHERE "
            sTYPE = dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper
            Select Case sTYPE
                Case "NUMBER", "DECIMAL"
                    sSQL = sSQL & sender.TAG.ToString.ToUpper & "=" & Val(sender.TEXT.ToString)
                Case "DATETIME"
                    sSQL = sSQL & sender.TAG.ToString.ToUpper & "='" & Format(sender.VALUE, "yyyy-MM-dd") & "'"
                Case Else
                    sSQL = sSQL & sender.TAG.ToString.ToUpper & "='" & StringWithSingleQuote(sender.TEXT.ToString.ToUpper) & "'"
            End Select
            objCommon.SQLQuery = sSQL
            dtW = objCommon.GetData(gConnectionString)

            If dtW.Rows.Count > 0 Then
                MsgBox("Duplicate value, please enter another value for " & objL.text, MsgBoxStyle.Information)
                e.Cancel = True
                sender.FOCUS
            End If
        End If

        '*******************************
        '***** For VALIDATION (MIN & MAX) ********
        '*******************************
        sTEXT = dtFLD.Rows(idx)("VALIDATION_TEXT").ToString.Trim
        ' The first character of VALIDATION_TEXT is the comparison code (0 LE, 1 LT, 2 GT, 3 GE)
        ' and the rest is a query whose first cell is the bound. For example, "3SELECT $QTY$" with
        ' QTY holding 5 gives code 3 and the query "SELECT 5".
        If sTEXT <> "" And InStr(",NUMBER,DECIMAL,DATETIME,", dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper) > 0 Then
            Try
                sFlag = LeftString(sTEXT, 1)
                sTEXT = Mid(sTEXT, 2)
                If InStr(sTEXT, "$") > 0 Then
                    ' Each $TAG$ is replaced with a typed SQL literal from the matching TextBox,
                    ' DateTimePicker or CheckBox. Replace is case-sensitive and the Tag is
                    ' upper-cased, so placeholders must be written in upper case.
                    For Each objC In Me.Controls
                        sTYPE = TypeName(objC)
                        If InStr(",TextBox,DateTimePicker,CheckBox,", sTYPE) = 0 Then Continue For
                        For idxC = 0 To dtF.Rows.Count - 1
                            If dtF.Rows(idxC)("FLD_NAME").ToString.ToUpper = objC.TAG.ToString.ToUpper Then Exit For
                        Next
                        If idxC = dtF.Rows.Count Then Continue For
                        sTYPE = dtF.Rows(idxC)("DATA_TYPE").ToString.ToUpper
                        Select Case sTYPE
                            Case "NUMBER", "DECIMAL"
                                sTEXT = sTEXT.Replace("$" & objC.TAG.ToString.ToUpper & "$", Val(objC.TEXT.ToString))
                            Case "DATETIME"
                                sTEXT = sTEXT.Replace("$" & objC.TAG.ToString.ToUpper & "$", "'" & Format(objC.VALUE, "yyyy-MM-dd") & "'")
                            Case "YES/NO"
                                sTEXT = sTEXT.Replace("$" & objC.TAG.ToString.ToUpper & "$", IIf(objC.CHECKED, 1, 0))
                            Case Else
                                sTEXT = sTEXT.Replace("$" & objC.TAG.ToString.ToUpper & "$", "'" & objC.TEXT.ToString.Replace("'", "''") & "'")
                        End Select
                    Next
                End If

                objCommon.SQLQuery = sTEXT
                dtV = objCommon.GetData(gConnectionString)
                ' If the bound query returns no rows, no limit applies.
                If dtV.Rows.Count <= 0 Then Exit Try
                Select Case dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper
                    Case "NUMBER", "DECIMAL"
                        Select Case sFlag
                            Case "0" 'LE
                                ' On failure the field is reset to the nearest allowed value: the
                                ' bound for LE and GE, the bound minus 1 for LT, and the bound
                                ' plus 1 for GT. For example, GT with a bound of 10 turns an entry
                                ' of 7 into 11.
                                If sender.TEXT <= Val(dtV.Rows(0).Item(0).ToString) Then Exit Try
                                MsgBox("The value must be less than and equal to <" & Val(dtV.Rows(0).Item(0).ToString) & ">", MsgBoxStyle.Information)
                                e.Cancel = True
                                sender.TEXT = Val(dtV.Rows(0).Item(0).ToString)
                                sender.FOCUS
                            Case "1" 'LT
                                If sender.TEXT < Val(dtV.Rows(0).Item(0).ToString) Then Exit Try
                                MsgBox("The value must be less than <" & Val(dtV.Rows(0).Item(0).ToString) & ">", MsgBoxStyle.Information)
                                e.Cancel = True
                                sender.TEXT = Val(dtV.Rows(0).Item(0).ToString) - 1
                                sender.FOCUS
                            Case "2" 'GT
                                If sender.TEXT > Val(dtV.Rows(0).Item(0).ToString) Then Exit Try
                                MsgBox("The value must be greater than <" & Val(dtV.Rows(0).Item(0).ToString) & ">", MsgBoxStyle.Information)
                                e.Cancel = True
                                sender.TEXT = Val(dtV.Rows(0).Item(0).ToString) + 1
                                sender.FOCUS
                            Case "3" 'GE
                                If sender.TEXT >= Val(dtV.Rows(0).Item(0).ToString) Then Exit Try
                                MsgBox("The value must be greater than and equal to <" & Val(dtV.Rows(0).Item(0).ToString) & ">", MsgBoxStyle.Information)
                                e.Cancel = True
                                sender.TEXT = Val(dtV.Rows(0).Item(0).ToString)
                                sender.FOCUS
                        End Select
                    Case "DATETIME"
                        Select Case sFlag
                            Case "0" 'LE - for starting
                                ' Date bounds apply only when the first cell reads as a date; LT
                                ' and GT move the reset value one day inside the bound.
                                If IsDate(dtV.Rows(0).Item(0).ToString) Then
                                    If sender.VALUE <= Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy") Then Exit Try
                                    MsgBox("The value must be less than and equal to <" & Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy") & ">", MsgBoxStyle.Information)
                                    e.Cancel = True
                                    sender.VALUE = Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy")
                                    sender.FOCUS
                                End If
                            Case "1" 'LT
                                If IsDate(dtV.Rows(0).Item(0).ToString) Then
                                    If sender.VALUE < Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy") Then Exit Try
                                    MsgBox("The value must be less than <" & Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy") & ">", MsgBoxStyle.Information)
                                    e.Cancel = True
                                    sender.VALUE = Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy")
                                    sender.Value = sender.Value.AddDays(-1)
                                    sender.FOCUS
                                End If
                            Case "2" 'GT
                                If IsDate(dtV.Rows(0).Item(0).ToString) Then
                                    If sender.VALUE > Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy") Then Exit Try
                                    MsgBox("The value must be greater than <" & Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy") & ">", MsgBoxStyle.Information)
                                    e.Cancel = True
                                    sender.VALUE = Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy")
                                    sender.Value = sender.Value.AddDays(1)
                                    sender.FOCUS
                                End If
                            Case "3" 'GE - for ending
                                If IsDate(dtV.Rows(0).Item(0).ToString) Then
                                    If sender.VALUE >= Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy") Then Exit Try
                                    MsgBox("The value must be greater than and equal to <" & Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy") & ">", MsgBoxStyle.Information)
                                    e.Cancel = True
                                    sender.VALUE = Format(dtV.Rows(0).Item(0), "dd/MMM/yyyy")
                                    sender.FOCUS
                                End If
                        End Select
                End Select
            Catch ex As Exception
                ' A failing query or conversion only shows this message. It does not cancel
                ' validation, so e.Cancel keeps whatever the earlier checks set.
                MsgBox(ex.Message & vbNewLine & _
                        "Check <VALIDATION> for <" & dtFLD.Rows(idx)("FLD_NAME").ToString.ToUpper & ">" & vbNewLine & _
                        "Contact to System Administrator", MsgBoxStyle.Information)
            Finally
                dtV = Nothing
            End Try
        End If
        bValidate = True
    End Sub
    ''' <summary>
    ''' The iStatus parameter is the navigation code and hides the form mode field inside this
    ''' function. It returns False without touching the controls when no row comes back, which
    ''' GoDelete relies on.
    ''' </summary>
    Private Function LoadData(Optional ByVal iStatus As Integer = 0, Optional ByVal iID As Integer = 0, Optional ByVal sPrjDesc As String = "") As Boolean
        Dim dtTBL As DataTable = Nothing
        Dim dtIMG As DataTable = Nothing
        Dim obj As Object
        Dim imgName As String

        ' Only the navigation status, the ID and the sort value are handed over, with SQLQuery
        ' emptied.
        objCommon.Status = iStatus
        objCommon.ID = iID
        objCommon.SortFldValue = sPrjDesc
        objCommon.SQLQuery = ""
        dtTBL = objCommon.GetData(gConnectionString)

        If dtTBL Is Nothing Then Return False

        If dtTBL.Rows.Count = 0 Then Return False

        LoadData = True

        ' Row 0 fills each control by its Tag: a date picker is checked only if the column reads
        ' as a date, a check box is ticked only for "true", pictures come from TBLIMAGES, and
        ' buttons are skipped.
        For Each obj In Me.Controls
            If TypeOf obj Is Label Then
                Continue For
            End If
            If TypeOf obj Is DateTimePicker Then
                If IsDate(dtTBL.Rows(0).Item(obj.TAG).ToString) Then
                    obj.VALUE = dtTBL.Rows(0).Item(obj.TAG).ToString
                    obj.CHECKED = True
                Else
                    obj.CHECKED = False
                End If
                Continue For
            End If
            If TypeOf obj Is CheckBox Then
                obj.CHECKED = (dtTBL.Rows(0).Item(obj.TAG).ToString.ToUpper = "TRUE")
                Continue For
            End If
            If TypeOf obj Is PictureBox Then
                ' FirstCTL is the first visible non-label control in Me.Controls, and this loop
                ' walks the same collection, so FirstCTL already holds this record's key when any
                ' visible picture box is reached.
                objCommon.SQLQuery = "SELECT IMG_DATA FROM TBLIMAGES WHERE TBL_NAME='" & objCommon.TableName & _
                                    "' AND FLD_NAME='" & FirstCTL.TAG & "' AND FLD_VALUE='" & FirstCTL.TEXT.ToString.Replace("'", "''") & _
                                    "' AND UPD_FLD='" & obj.TAG & "'"
                dtIMG = objCommon.GetData(gConnectionString)

                ' The shown picture is released first.
                If obj.BackgroundImage IsNot Nothing Then obj.BackgroundImage.Dispose()
                obj.BackgroundImage = Nothing
                ' The path holder is cleared so a later save does not re-upload an image.
                Me.GetNextControl(obj, True).Tag = ""
                If dtIMG.Rows.Count > 0 Then
                    ' One file a picture field, so two fields loaded in the same second do not share it.
                    imgName = Environ("TEMP") & "\IMG" & Format(Now, "_ddMMyyyyHHmmss") & "_" & obj.TAG & ".JPG"
                    ' The stored bytes are written to the temp file, which is read back as a
                    ' bitmap below.
                    Binary2Data(imgName, dtIMG.Rows(0)("IMG_DATA"))
                    obj.BackgroundImageLayout = ImageLayout.Stretch
                    imgName = imgName.Replace("\", IO.Path.DirectorySeparatorChar)   ' Mono's GDI+ takes no "\" path
                    ' A copy is shown, so the temp file is not held open and is deleted at once.
                    Using bmpFile As New Bitmap(imgName)
                        obj.BackgroundImage = New Bitmap(bmpFile)
                    End Using
                    ' The temp file is deleted once the copy is in memory.
                    Kill(imgName)
                End If
                Continue For
            End If
            If TypeOf obj Is Button Then
                Continue For
            End If
            ' Numeric column text goes through Val, so "12.50" shows as 12.5.
            If IsNumeric(dtTBL.Rows(0).Item(obj.TAG).ToString) Then
                obj.TEXT = Val(dtTBL.Rows(0).Item(obj.TAG).ToString)
            Else
                obj.TEXT = dtTBL.Rows(0).Item(obj.TAG).ToString
            End If
        Next
    End Function
    ''' <summary>
    ''' Uses Me.Controls order, not tab order, and returns Nothing when no visible non-label control
    ''' exists; GoAdd and GoEdit check for that.
    ''' </summary>
    Private Function FirstControl()
        Dim objK As Object
        For Each objK In Me.Controls
            If objK.Visible Then
                If Not TypeOf objK Is Label Then
                    Return objK
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Finds the control whose Tag is exactly "ID", or Nothing if none.
    ''' </summary>
    Private Function IdControl()
        Dim objK As Object
        For Each objK In Me.Controls
            If objK.TAG = "ID" Then
                Return objK
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Checks only controls that have a metadata row marked not blank; the rest are skipped. The
    ''' first failure shows a message, focuses the control and returns False.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim idx As Integer
        Dim vL As Object
        Dim objC As Object
        Dim iRet As Boolean = False
        Dim sERR As String
        For Each objC In Me.Controls
            If TypeOf objC Is Label Then Continue For
            For idx = 0 To dtFLD.Rows.Count - 1
                If dtFLD.Rows(idx)("FLD_NAME").ToString.ToUpper = objC.TAG.ToString.ToUpper Then
                    Exit For
                End If
            Next
            If idx <> dtFLD.Rows.Count Then
                If dtFLD.Rows(idx)("NBLANK_YN").ToString.ToUpper = "TRUE" Then
                    iRet = False
                    Dim sTYPE As String = dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper
                    Select Case sTYPE
                        Case "NUMBER", "DECIMAL"
                            iRet = (Val(objC.TEXT.ToString) = 0)
                            sERR = "Value can't be Zero of "
                        Case "DATETIME"
                            iRet = Not IsDate(objC.VALUE)
                            sERR = "Please select Date for "
                        Case Else
                            iRet = (objC.TEXT.ToString.Trim = "")
                            sERR = "Value can't be Blank of "
                    End Select
                    vL = Me.GetNextControl(objC, True)
                    sERR = sERR & vL.text
                    If iRet Then
                        MsgBox(sERR, MsgBoxStyle.Information)
                        objC.FOCUS
                        Exit Function
                    End If
                End If
            End If
        Next
        ValidateData = True
    End Function
    ''' <summary>
    ''' While adding or editing, highlights the field and keeps its old colour for CTLLostFocus. It
    ''' then fills a default from the field's CALCULATED_TEXT query.
    ''' </summary>
    Public Sub CTLGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dtW As DataTable = Nothing
        Dim dtF As DataTable
        Dim objC As Object
        Dim idx As Long
        Dim idxC As Long
        Dim sTEXT As String
        Dim sTYPE As String

        If iStatus <> 0 Then
            gLostFocusColor = sender.BackColor
            sender.BackColor = gGotFocusColor
        End If

        ' bValidate stays set only if focus is on the control last typed into, so returning to a
        ' just-validated field does not recompute its default.
        If m_CTLNAME = "" Or m_CTLNAME <> Me.ActiveControl.Name.ToString Then
            bValidate = False
        End If

        If bValidate Then Exit Sub

        dtF = dtFLD.Copy
        For idx = 0 To dtFLD.Rows.Count - 1
            If dtFLD.Rows(idx)("FLD_NAME").ToString.ToUpper = sender.TAG.ToString.ToUpper Then
                Exit For
            End If
        Next
        sTEXT = dtFLD.Rows(idx)("CALCULATED_TEXT").ToString.Trim
        sTYPE = dtFLD.Rows(idx)("VALIDATION_TEXT").ToString.Trim
        ' A default is computed on add, or on edit only for fields without VALIDATION_TEXT; sTYPE
        ' holds that text here.
        If sTEXT <> "" And (iStatus = 1 Or (iStatus = 2 And sTYPE = "")) Then
        Else
            Exit Sub
        End If

        Try
            If InStr(sTEXT, "$") > 0 Then
                For Each objC In Me.Controls
                    sTYPE = TypeName(objC)
                    If InStr(",TextBox,DateTimePicker,CheckBox,", sTYPE) = 0 Then Continue For
                    For idxC = 0 To dtF.Rows.Count - 1
                        If dtF.Rows(idxC)("FLD_NAME").ToString.ToUpper = objC.TAG.ToString.ToUpper Then Exit For
                    Next
                    If idxC = dtF.Rows.Count Then Continue For
                    sTYPE = dtF.Rows(idxC)("DATA_TYPE").ToString.ToUpper
                    Select Case sTYPE
                        Case "NUMBER", "DECIMAL"
                            sTEXT = sTEXT.Replace("$" & objC.TAG.ToString.ToUpper & "$", Val(objC.TEXT.ToString))
                        Case "DATETIME"
                            sTEXT = sTEXT.Replace("$" & objC.TAG.ToString.ToUpper & "$", "'" & Format(objC.VALUE, "yyyy-MM-dd") & "'")
                        Case "YES/NO"
                            sTEXT = sTEXT.Replace("$" & objC.TAG.ToString.ToUpper & "$", IIf(objC.CHECKED, 1, 0))
                        Case Else
                            sTEXT = sTEXT.Replace("$" & objC.TAG.ToString.ToUpper & "$", "'" & objC.TEXT.ToString.Replace("'", "''") & "'")
                    End Select
                Next
            End If

            objCommon.SQLQuery = sTEXT
            dtW = objCommon.GetData(gConnectionString)
            If dtW.Rows.Count > 0 Then
                Select Case dtFLD.Rows(idx)("DATA_TYPE").ToString.ToUpper
                    Case "NUMBER", "DECIMAL"
                        ' On add the query result always replaces the value. On edit it fills only
                        ' an empty text or a zero number, and dates and check boxes are left
                        ' alone.
                        If Val(sender.TEXT) = 0 Or iStatus = 1 Then sender.TEXT = Val(dtW.Rows(0).Item(0).ToString)
                    Case "DATETIME"
                        If iStatus = 1 Then
                            If IsDate(dtW.Rows(0).Item(0).ToString) Then sender.VALUE = Format(dtW.Rows(0).Item(0), "dd/MMM/yyyy")
                        End If
                    Case "YES/NO"
                        If iStatus = 1 Then sender.CHECKED = (dtW.Rows(0).Item(0).ToString.ToUpper = "TRUE")
                    Case Else
                        If sender.TEXT.ToString.Trim = "" Or iStatus = 1 Then sender.TEXT = dtW.Rows(0).Item(0).ToString
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & _
                    "Check <DEFAULT VALUE> for <" & dtFLD.Rows(idx)("FLD_NAME").ToString.ToUpper & ">" & vbNewLine & _
                    "Contact to System Administrator", MsgBoxStyle.Information)
        Finally
            dtW = Nothing
        End Try
        Exit Sub
    End Sub
    Public Sub CTLLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Restores the colour saved by CTLGotFocus. A single global holds it, so focus-in must
        ' come before focus-out of the same control.
        If iStatus <> 0 Then sender.BackColor = gLostFocusColor
    End Sub
    ''' <summary>
    ''' The sender is the browse control. Going back in tab order, the previous control holds the
    ''' chosen file path and the one before it is the picture box. Both the path and the picture are
    ''' cleared before the dialog, so cancelling it removes the image from the entry.
    ''' </summary>
    Public Sub CTLBrowsing(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim PBox As New PictureBox
        Dim pImage As Image = Nothing

        If iStatus = 0 Then Return

        With dlgOpen
            sender.Tag = ""
            .Title = "Select Image"
            .Filter = "All Picture Files|*.JPG;*.JPEG;*.BMP;*.GIF;*.WMF"
            Me.GetNextControl(sender, False).Tag = ""
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.GetNextControl(sender, False).Tag = .FileName
                ' A copy is shown, so the chosen file is not held open.
                Using bmpFile As New Bitmap(.FileName)
                    pImage = New Bitmap(bmpFile)
                End Using
            End If
            PBox = GetNextControl(Me.GetNextControl(sender, False), False)
            PBox.BackgroundImageLayout = ImageLayout.Stretch
            If PBox.BackgroundImage IsNot Nothing Then PBox.BackgroundImage.Dispose()
            PBox.BackgroundImage = pImage
        End With
    End Sub
    ''' <summary>
    ''' Returns the SQL text with each $TAG$ replaced by a typed literal from the current inputs, or
    ''' an empty string after showing a message if substitution fails; CTLValidating uses it for
    ''' list SQL.
    ''' </summary>
    Private Function ReplaceFieldValue(ByVal sender As Object, ByVal dtF As DataTable, ByVal dvText As String) As String
        Dim dtW As DataTable = Nothing
        Dim idx As Long
        Dim idxC As Long
        Dim objC As Object
        Dim sTYPE As String
        ReplaceFieldValue = ""
        Try
            If InStr(dvText, "$") > 0 Then
                For Each objC In Me.Controls
                    sTYPE = TypeName(objC)
                    If InStr(",TextBox,DateTimePicker,CheckBox,", sTYPE) = 0 Then Continue For
                    For idxC = 0 To dtF.Rows.Count - 1
                        If dtF.Rows(idxC)("FLD_NAME").ToString.ToUpper = objC.TAG.ToString.ToUpper Then Exit For
                    Next
                    If idxC = dtF.Rows.Count Then Continue For
                    sTYPE = dtF.Rows(idxC)("DATA_TYPE").ToString.ToUpper
                    Select Case sTYPE
                        Case "NUMBER", "DECIMAL"
                            dvText = dvText.Replace("$" & objC.TAG.ToString.ToUpper & "$", Val(objC.TEXT.ToString))
                        Case "DATETIME"
                            dvText = dvText.Replace("$" & objC.TAG.ToString.ToUpper & "$", "'" & Format(objC.VALUE, "yyyy-MM-dd") & "'")
                        Case "YES/NO"
                            dvText = dvText.Replace("$" & objC.TAG.ToString.ToUpper & "$", IIf(objC.CHECKED, 1, 0))
                        Case Else
                            dvText = dvText.Replace("$" & objC.TAG.ToString.ToUpper & "$", "'" & objC.TEXT.ToString.Replace("'", "''") & "'")
                    End Select
                Next
            End If
            ReplaceFieldValue = dvText
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & _
                    "Check <LIST SQL QUERY> for <" & dtFLD.Rows(idx)("FLD_NAME").ToString.ToUpper & ">" & vbNewLine & _
                    "Contact to System Administrator", MsgBoxStyle.Information)
        Finally
            dtW = Nothing
        End Try
        Exit Function
    End Function
End Class
