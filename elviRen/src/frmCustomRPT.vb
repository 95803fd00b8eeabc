Imports elbeZa.DataLayer
Imports elbeZa.BusinessLayer
Imports System.Windows.Forms.MouseButtons

Public Class frmCustomRPT

#Region " Variable Declarations "

    ''' <summary>
    ''' 0 is View, 1 is Add and 2 is Edit. Closing is refused while the value is not 0.
    ''' </summary>
    Private iStatus As Int32                'Save Current Status
    Private objCustomRPT As CustomRPT       'Business Layer CustomRPT object
    Private objCommon As Common             'Business Layer Common object
    ''' <summary>
    ''' Set by GoAdd and GoEdit. GoCancel reloads this ID.
    ''' </summary>
    Private prevID As Int64                 'Save prevID for Cancel Purpose
    Private bFldEdit As Boolean             'Check whether Edit in Progress or Add one
    Private objCRSource As Object
    ''' <summary>
    ''' When True, the name validations are skipped so a cancel can leave a field that would fail
    ''' them.
    ''' </summary>
    Private bCancel As Boolean

#End Region

#Region " Form Level Functions "

    Public Sub CancelStatus(ByVal bStatus As Boolean)
        'I have used same code as in Field to remain consistency
        bCancel = bStatus
    End Sub

    Private Sub frmCustomRPT_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        'SetStatus is in modGlobal to show Current Status of Child Form to elbeZa
        SetStatus(iStatus)
        'Necessary Statement for Form Validation
        If Me.ActiveControl IsNot Nothing Then Me.ActiveControl.CausesValidation = True
    End Sub

    ''' <summary>
    ''' Validation is switched off while the form is inactive, so moving to another window does not
    ''' fire Validating on the active control.
    ''' </summary>
    Private Sub frmCustomRPT_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        'Cheking of ActiveControl is done Because if 'Stored Procedure Name' is
        'not selected then User will have to exit via "Control+BackSlash"

        'No Action Required If no Control if Active Like when you done Alt+Tab and
        'Come back to elbeZa

        If Me.ActiveControl Is Nothing Then Exit Sub

        'Necessary Statement for Form Validation
        Me.ActiveControl.CausesValidation = False
    End Sub

    Private Sub frmCustomRPT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'If Current Status is Other than 'View' then don't let the form Close
        If iStatus <> 0 Then
            ' A record in Add or Edit must be saved or cancelled before the form can close.
            e.Cancel = True
            Exit Sub
        End If

        'When Form is closed at that time SetStatus with Value '-1' empty the Status Bar Message
        SetStatus(-1)
    End Sub

    Private Sub frmCustomRPT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Button `Add Field` and disabled
        Me.cmdOK.Text = "&Add Field"
        Me.cmdOK.Enabled = False

        'Initialize the BL and Enterprise Classes
        objCustomRPT = New CustomRPT
        objCommon = New Common

        'Assign the connection String to Business Layer Class
        objCustomRPT.ConnectionString = gConnectionString

        'Define the Fields to be used by Common to identify IDFld and Sort Order
        'in our case the Table is tblCustomRPTs, the field to Build Combo is `CR_NAME`
        With objCommon
            .TableName = "tblCustomRPTs"
            .IDFld = "CRID"
            .SortFld = "CR_NAME"

            ' Offers lists belonging to the current project, plus any list whose LIST_FROM starts
            ' with 'U'.
            .LoadCombo(gConnectionString, "SELECT LISTID,LIST_NAME FROM tblLists WHERE prjID=" & gProjectID & " OR LEFT(LIST_FROM,1)='U' ORDER BY LIST_NAME", cmbLISTNAME, "LISTID", "LIST_NAME")

            'Load the Stored Procedures into the Stored Procedures
            'Collection from Where User can Select Proc
            .LoadCombo(gConnectionString, _
                       "SELECT O.NAME[SP_NAME] " & _
                       "FROM SYS.OBJECTS O " & _
                       "WHERE [TYPE]='P' " & _
                       "AND [NAME] NOT IN " & _
                       "('spAcceptLogin','spDeleteCustomRPTs','spDeleteDataEntrys','spDeleteLists'," & _
                       "'spDeleteMenus','spDeleteProjects','spDeleteTables','spELBEZABackup'," & _
                       "'spGetCRParameters','spGetData','spGetDisFields','spGetHelpSQL'," & _
                       "'spGetIsTransaction','spGetMnuParameters','spGetMsg','spGetRegDetail'," & _
                       "'spGetTblFields','spGetValueExist','spInsertMsg','spIUCustomRPTs','spIULists'," & _
                       "'spIUMenus','spIUProjects','spIUTables','spIUUsers','spRunQuery','spSaveImage'," & _
                       "'spUpdateRights','spUSysConfig','spClearDemo') " & _
                       "ORDER BY O.NAME", cmbSPNAME, "SP_NAME", "SP_NAME")


            'Call ListHeaders to Make the & Show the Necessary Columns on Report
            ListHeaders()

            Call LoadData()

            'Load Default ParameterDataType as `TEXT`
            Me.cmbPRMTYPE.Text = "Text"
        End With
    End Sub

    Private Sub frmCustomRPT_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel

    End Sub

    Private Sub frmCustomRPT_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

    End Sub

    Private Sub frmCustomRPT_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles MyBase.Scroll

    End Sub

#End Region

#Region " Form CRUD Methods "

    ''' <summary>
    ''' Codes passed to LoadData: 1 back, 2 next, 3 first, 4 last. Back and next also pass the
    ''' current ID and name because records are ordered by CR_NAME.
    ''' </summary>
    Public Sub GoBack()
        LoadData(1, Val(txtCRID.Text), Trim(txtCRNAME.Text))
    End Sub

    Public Sub GoFirst()
        LoadData(3)
    End Sub

    Public Sub GoLast()
        LoadData(4)
    End Sub

    Public Sub GoNext()
        LoadData(2, Val(txtCRID.Text), Trim(txtCRNAME.Text))
    End Sub

    Public Sub GoAdd()

        'Set Current Status to Add
        iStatus = 1
        prevID = Val(txtCRID.Text)

        'Call EmptyControls, a general function that resets all the controls to Empty
        EmptyControls(Me)

        'Show All the Controls
        Me.txtCRNAME.Enabled = True
        Me.txtPRMNAME.Enabled = True
        Me.cmbPRMTYPE.Enabled = True

        Me.cmdOK.Text = "&Add Field"
        Me.cmdOK.Enabled = False
        Me.cmdRPTExport.Enabled = False

        objCommon.LoadCombo(gConnectionString, _
                       "SELECT O.NAME[SP_NAME] " & _
                       "FROM SYS.OBJECTS O " & _
                       "WHERE [TYPE]='P' " & _
                       "AND [NAME] NOT IN " & _
                       "('spAcceptLogin','spDeleteCustomRPTs','spDeleteDataEntrys','spDeleteLists'," & _
                       "'spDeleteMenus','spDeleteProjects','spDeleteTables','spELBEZABackup'," & _
                       "'spGetCRParameters','spGetData','spGetDisFields','spGetHelpSQL'," & _
                       "'spGetIsTransaction','spGetMnuParameters','spGetMsg','spGetRegDetail'," & _
                       "'spGetTblFields','spGetValueExist','spInsertMsg','spIUCustomRPTs','spIULists'," & _
                       "'spIUMenus','spIUProjects','spIUTables','spIUUsers','spRunQuery','spSaveImage'," & _
                       "'spUpdateRights','spUSysConfig','spClearDemo') " & _
                       "ORDER BY O.NAME", cmbSPNAME, "SP_NAME", "SP_NAME")

        If Me.cmbSPNAME.Items.Count > 0 Then
            ' iStatus is already 1 here, so selecting the first procedure fires
            ' cmbSPNAME_SelectedIndexChanged and fills lvPRM from that procedure's parameters.
            cmbSPNAME.SelectedIndex = 0
        End If


        'Set the Focus on the Rp File
        Me.txtCRNAME.Focus()

    End Sub

    Public Sub GoEdit()

        ' The status is set before the combo is refilled so the SelectedIndexChanged handler
        ' leaves the parameter list alone in Edit mode.
        iStatus = 2
        objCommon.LoadCombo(gConnectionString, _
                       "SELECT O.NAME[SP_NAME] " & _
                       "FROM SYS.OBJECTS O " & _
                       "WHERE [TYPE]='P' " & _
                       "AND [NAME] NOT IN " & _
                       "('spAcceptLogin','spDeleteCustomRPTs','spDeleteDataEntrys','spDeleteLists'," & _
                       "'spDeleteMenus','spDeleteProjects','spDeleteTables','spELBEZABackup'," & _
                       "'spGetCRParameters','spGetData','spGetDisFields','spGetHelpSQL'," & _
                       "'spGetIsTransaction','spGetMnuParameters','spGetMsg','spGetRegDetail'," & _
                       "'spGetTblFields','spGetValueExist','spInsertMsg','spIUCustomRPTs','spIULists'," & _
                       "'spIUMenus','spIUProjects','spIUTables','spIUUsers','spRunQuery','spSaveImage'," & _
                       "'spUpdateRights','spUSysConfig','spClearDemo') " & _
                       "ORDER BY O.NAME", cmbSPNAME, "SP_NAME", "SP_NAME")
        prevID = Val(txtCRID.Text)
        ' Runs after the combo is refilled so the saved SP_NAME is reselected and the parameter
        ' list is reloaded from the database.
        LoadData(, prevID, "")
        ' The report name is locked in Edit mode, so the duplicate-name check, which runs only in
        ' Add mode, is not needed.
        Me.txtCRNAME.Enabled = False
        Me.cmdRPTExport.Enabled = False
        Me.cmbSPNAME.Focus()

    End Sub

    Public Function GoSave() As Boolean

        Dim sXML As String
        Dim dt As DataTable

        sXML = ""
        GoSave = False

        ' Nothing is saved, and False is returned, when the report has no parameters.
        If lvPRM.Items.Count >= 1 Then

            PrepareXMLString(sXML)

            With objCustomRPT
                .CRName = StringWithSingleQuote(Trim(txtCRNAME.Text))
                .CRID = Val(txtCRID.Text)
                .SPName = cmbSPNAME.Text
                .XMLString = sXML
                .prjID = gProjectID
                .RPTName = txtRPTName.Text.Trim().ToString()

                ' Validation runs before the report file is read, so a rejected save never touches
                ' the file.
                If Not .SaveValidated(txtCRNAME, txtRPTName) Then Exit Function

                ' CRSource is built from the file path in txtRPTName at save time, so that file
                ' must be readable even when only the parameters changed.
                .CRSource = Data2Binary(txtRPTName.Text.Trim().ToString())
                dt = .SaveCustomRPT()

            End With

            ' A non-zero row count converts to True. The first row's ID is the saved record's
            ' CRID, and the form reloads it.
            If dt.Rows.Count Then

                iStatus = 0
                Me.lvPRM.Enabled = True
                LoadData(, Val(dt.Rows(0)("ID").ToString()))
                Me.cmdRPTExport.Enabled = True
                GoSave = True

            End If

        End If

    End Function

    Public Sub GoCancel()
        'Set Current Status to View
        iStatus = 0
        Me.lvPRM.Enabled = True

        'Load Back the Same Data
        LoadData(, prevID)
        Me.cmdRPTExport.Enabled = True

    End Sub

    Public Sub GoFind()

        Dim bRecSelected As Boolean
        Dim sCRID As String = ""
        Dim arrParam() As SqlClient.SqlParameter

        'Get Data Parameters
        ReDim arrParam(0)
        arrParam(0) = New SqlClient.SqlParameter("@m_SQL", "SELECT CRID,CR_NAME AS [Custom Report Name] FROM tblCustomRPTs ORDER BY CR_NAME")

        frmHelp.ShowForm( _
            gConnectionString, _
            "spRunQuery", _
            bRecSelected, _
            sCRID, _
            0, arrParam, 0, -1, -1, -1, -1, _
            "", -1, "", -1, "", -1, "", -1, "", -1, _
            "", -1, "", -1, "", -1, "", -1, "", -1, "")
        ' If nothing is picked, the report shown stays.
        If bRecSelected Then LoadData(, Val(sCRID))

    End Sub

    Public Sub GoDelete()

        Dim answer As Integer
        Dim sMsg As String

        sMsg = "Are you sure, you want to delete it"

        ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
        answer = MsgBox(sMsg, MsgBoxStyle.YesNo + vbInformation + vbDefaultButton2)

        If answer = vbNo Then Exit Sub

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        With objCustomRPT
            .CRID = Val(txtCRID.Text)
            .DeleteCustomRPT()
        End With

        ' txtCRID still holds the deleted ID, so this moves back from where the deleted record
        ' sat. If nothing comes before it, the default load runs instead.
        If LoadData(1, Val(txtCRID.Text), Trim(txtCRNAME.Text)) = False Then LoadData()

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Public Sub GoClose()
        'No Closure... is in Intermediate Status
        If iStatus <> 0 Then Exit Sub
        Me.Close()
    End Sub

#End Region

#Region " Control Level Functions "

    Private Sub txtCRNAME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCRNAME.KeyDown
    End Sub

    Private Sub txtCRNAME_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCRNAME.KeyPress
    End Sub

    Private Sub txtCRNAME_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCRNAME.Validating

        'Check for Duplicacy and Blank Validation start
        'Get the Common Object to Check duplicacy

        If iStatus <> 1 Or bCancel Then Exit Sub

        ' This check does not exit, so the CustomRPTDuplicacy check below can show a second
        ' message for the same name.
        If objCommon.CheckDuplicacy(gConnectionString, "tblCustomRPTs", "CR_NAME", sender.TEXT) Then
            MsgBox("Duplicate Name", MsgBoxStyle.Information)
            e.Cancel = True
            Me.txtCRNAME.Focus()
        End If

        'Call a Customised Function CustomRPTDuplicacy, written in Business Layer Object CustomRPT,
        'that takes the ConnectionString and the Name and returns the Status accordingly
        If objCustomRPT.CustomRPTDuplicacy(gConnectionString, sender.TEXT) Then
            MsgBox("Duplicate CustomRPT Name", MsgBoxStyle.Information)
            e.Cancel = True
            Me.txtCRNAME.Text = ""
            Me.txtCRNAME.Focus()
            Exit Sub
        Else
            'Chech for Blank Validation
            If sender.TEXT = "" And iStatus <> 0 Then
                MsgBox("Insert Name", MsgBoxStyle.Information)
                Me.txtCRNAME.Focus()
                Exit Sub
            End If
        End If
        'Check for Blank and Duplicacy Validation end

    End Sub

    ''' <summary>
    ''' The parameter iStatus hides the form's iStatus field, so inside this function it is the
    ''' navigation code passed to Common.Status, not the view/add/edit state. The result stays False
    ''' when no report row is found, and the form fields are then left as they were.
    ''' </summary>
    Private Function LoadData(Optional ByVal iStatus As Int32 = 0, Optional ByVal iID As Int32 = 0, Optional ByVal sCRName As String = "") As Boolean

        Dim tblCustomRPTs As DataTable
        Dim dt As DataTable

        Dim objListItem As ListViewItem
        Dim index As Integer

        'Set CommonBL properties before calling GetData
        objCommon.Status = iStatus
        objCommon.ID = iID
        objCommon.SortFldValue = sCRName
        objCommon.prjID = gProjectID
        objCommon.SQLQuery = ""

        tblCustomRPTs = objCommon.GetData(gConnectionString)

        If tblCustomRPTs Is Nothing Then Exit Function

        If tblCustomRPTs.Rows.Count = 0 Then Exit Function

        LoadData = True

        'Assign Values of the First Row of the Data Table
        'to the Fields on the Form
        'ID is hidden but used in Processing

        txtCRID.Text = Val(tblCustomRPTs.Rows(0)("CRID").ToString())
        txtCRNAME.Text = tblCustomRPTs.Rows(0)("CR_NAME").ToString()
        cmbSPNAME.Text = tblCustomRPTs.Rows(0)("SP_NAME").ToString()
        txtRPTName.Text = tblCustomRPTs.Rows(0)("RPT_NAME").ToString()
        ' The stored report file of the loaded record is kept here. Export writes these stored
        ' bytes, not the file currently named in txtRPTName.
        objCRSource = tblCustomRPTs.Rows(0)("CR_SOURCE")

        'Get List of Parameters of the selected Report
        'Information of Parameters to be fetched via SP
        '
        'Create a SQL Query that will be passed to SP for execution
        'Passing it via Common object
        objCommon.SQLQuery = "EXEC spGetCRParameters @m_CRID = " & Val(txtCRID.Text)

        dt = objCommon.GetData(gConnectionString)

        ' The list is cleared before the empty checks, so a report with no parameters shows an
        ' empty list.
        lvPRM.Items.Clear()

        If dt Is Nothing Then Exit Function
        If dt.Rows.Count = 0 Then Exit Function


        ' The column order must match ListHeaders and the SubItems indexes 1 to 5 used by
        ' ItemClick, cmdOK_Click and PrepareXMLString.
        For index = 0 To dt.Rows.Count - 1
            With lvPRM
                objListItem = New ListViewItem
                lvPRM.Items.Add(objListItem)
                objListItem.Text = Val(dt.Rows(index)("ID").ToString)
                objListItem.SubItems.Add(dt.Rows(index)("PRM_NAME").ToString())
                objListItem.SubItems.Add(dt.Rows(index)("PRM_TYPE").ToString())
                objListItem.SubItems.Add(dt.Rows(index)("PRM_DESC").ToString())
                objListItem.SubItems.Add(IIf(dt.Rows(index)("PICK_YN").ToString().ToUpper() = "TRUE", "Yes", "No"))
                objListItem.SubItems.Add(dt.Rows(index)("LIST_NAME").ToString())

            End With

        Next

    End Function

    Private Sub txtCRNAME_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCRNAME.TextChanged

    End Sub

    Private Sub txtCRNAME_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCRNAME.KeyUp
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Dim objListItem As New ListViewItem

        If iStatus = 0 Then Exit Sub

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Branch is either 'Add' or 'Edit'
        'So it is an Obvious Check to decide what to do
        'Branching is by the Caption of the cmdOK button
        If Me.cmdOK.Text = "&Add Field" Then

            'FldAdd
            'Set bFldEdit to False when Add Field is being Performed
            bFldEdit = False

            objListItem = New ListViewItem
            lvPRM.Items.Add(objListItem)
            ' An ID of "0" marks a parameter that has no database row yet. PrepareXMLString passes
            ' it through as 0.
            objListItem.Text = "0"
            objListItem.SubItems.Add(txtPRMNAME.Text.Trim().ToString())
            objListItem.SubItems.Add(cmbPRMTYPE.Text.Trim().ToString())
            objListItem.SubItems.Add(txtPrmDesc.Text.Trim().ToString())
            objListItem.SubItems.Add(IIf(chkPickYN.Checked, "Yes", "No"))
            objListItem.SubItems.Add(IIf(chkPickYN.Checked, Me.cmbLISTNAME.Text, ""))

            Me.cmdOK.Text = "&Add Field"
            Me.cmdCancel.Enabled = False
            Me.lvPRM.Enabled = True
            'End of `Add`

        ElseIf Me.cmdOK.Text = "&Update" Then

            'FldEdit
            bFldEdit = False

            ' Needs a selected row. The list is disabled while an update is pending, so the
            ' selection made before DoubleClick is still the one being edited.
            objListItem = Me.lvPRM.SelectedItems(0)
            objListItem.SubItems(1).Text = txtPRMNAME.Text.Trim().ToString()
            objListItem.SubItems(2).Text = cmbPRMTYPE.Text.Trim().ToString()
            objListItem.SubItems(3).Text = txtPrmDesc.Text.Trim().ToString()
            objListItem.SubItems(4).Text = IIf(chkPickYN.Checked, "Yes", "No").ToString()
            objListItem.SubItems(5).Text = IIf(chkPickYN.Checked, cmbLISTNAME.Text, "").ToString()

            Me.cmdOK.Text = "&Add Field"
            Me.cmdOK.Enabled = False
            Me.cmdCancel.Enabled = False
            Me.lvPRM.Enabled = True
            Me.cmbPRMTYPE.Enabled = True
            Me.txtPRMNAME.Enabled = True
            'End of `Edit`
            Me.lvPRM.Focus()

        End If

        'Reset Parameter Name and Type at the End
        Me.txtPRMNAME.Text = ""
        Me.cmbPRMTYPE.Text = "Text"

    End Sub

    Private Sub ListHeaders()

        With Me.lvPRM

            ' Clear removes the Designer's three column headers and any items. The six columns
            ' added below define the layout used everywhere else.
            .Clear()
            ' A width of 0 hides the ID column, but it still carries the database ID of each
            ' parameter.
            .Columns.Add("ID", "", 0, HorizontalAlignment.Right, "")
            .Columns.Add("PRM_NAME", "Parameter Name", 180, HorizontalAlignment.Left, "")
            .Columns.Add("PRM_TYPE", "Data Type", 120, HorizontalAlignment.Left, "")
            .Columns.Add("PRM_DESC", "Description", 100, HorizontalAlignment.Left, "")
            .Columns.Add("PICK_YN", "Pick", 50, HorizontalAlignment.Left, "")
            .Columns.Add("LIST_NAME", "List Name", 50, HorizontalAlignment.Left, "")

        End With

    End Sub

    Private Sub txtPRMNAME_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPRMNAME.KeyPress

        e.KeyChar = IIf(CheckNumber(txtPRMNAME, Asc(e.KeyChar), TEXTDATATYPE.TDT_NUMERIC_ALPHA) = False, "", e.KeyChar)

    End Sub

    Private Sub lvPRM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPRM.Click

        ItemClick()

    End Sub

    Private Sub lvPRM_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPRM.DoubleClick

        'Skipping of Actions if Status is Other than Edit, or if no Row is selected to Update
        If iStatus = 0 Or Me.lvPRM.SelectedItems.Count = 0 Then Exit Sub

        'Set bFldEdit to True when Edit Field is being Performed
        bFldEdit = True

        'Enabling Buttons to Edit Mode
        Me.cmdOK.Text = "&Update"
        Me.cmdCancel.Text = "&Cancel"
        Me.cmbPRMTYPE.Enabled = True
        Me.lvPRM.Enabled = False

        'Call Enable Button after setting bFldEdit variable    
        Call ADDEnable()

        'Disable the Name txtBox to rename the Row
        Me.txtPRMNAME.Enabled = False

        Me.txtPrmDesc.Focus()

    End Sub

    ''' <summary>
    ''' Removes the row only from the list. The database changes when GoSave sends the remaining
    ''' rows.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        'Perform Action on this Button only if Status is not zero and a Row is selected
        If iStatus = 0 Or Me.lvPRM.SelectedItems.Count = 0 Then Exit Sub

        'Removing the Selected Row from the List
        Me.lvPRM.SelectedItems(0).Remove()

        Me.cmdCancel.Enabled = False
        Me.txtPRMNAME.Text = ""
        Me.cmbPRMTYPE.Text = "Text"
        Me.txtPrmDesc.Text = ""
        Me.chkPickYN.Checked = False

    End Sub

    Private Sub lvPRM_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvPRM.KeyUp

        ItemClick()

    End Sub

    Private Sub ItemClick()
        'Get the selected Item from lvPRM to Load Controls with Data
        Dim objListItem As ListViewItem

        'If No Item in ListView then Don't call Function `ItemClick()`
        If Me.lvPRM.SelectedItems.Count = 0 Then Exit Sub

        Me.cmdCancel.Enabled = True
        objListItem = Me.lvPRM.SelectedItems(0)

        txtPRMNAME.Text = objListItem.SubItems(1).Text.ToString()
        cmbPRMTYPE.Text = objListItem.SubItems(2).Text.ToString()
        txtPrmDesc.Text = objListItem.SubItems(3).Text.ToString()
        chkPickYN.Checked = UCase(objListItem.SubItems(4).Text.ToString()) = "YES"
        ' Any error while setting the list name clears the selection instead of stopping the row
        ' load.
        On Error Resume Next
        cmbLISTNAME.Text = objListItem.SubItems(5).Text.ToString()
        If Err.Number <> 0 Then cmbLISTNAME.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Builds one XML row per list item, in list order, with tags matching the ListHeaders columns.
    ''' For example, a row showing "Yes" under Pick becomes PICK_YN "1". When the list is empty,
    ''' sXML keeps the value the caller passed in.
    ''' </summary>
    Private Sub PrepareXMLString(ByRef sXML As String)

        Const COL_ID As Int32 = 0
        Const COL_PRM_NAME As Int32 = 1
        Const COL_PRM_TYPE As Int32 = 2
        Const COL_PRM_DESC As Int32 = 3
        Const COL_PICK_YN As Int32 = 4
        Const COL_LIST_NAME As Int32 = 5

        Dim iIndex As Int32
        Dim objListItem As ListViewItem
        Dim iMax As Int32

        Dim arrTags(5) As String

        arrTags(COL_ID) = "ID"
        arrTags(COL_PRM_NAME) = "PRM_NAME"
        arrTags(COL_PRM_TYPE) = "PRM_TYPE"
        arrTags(COL_PRM_DESC) = "PRM_DESC"
        arrTags(COL_PICK_YN) = "PICK_YN"
        arrTags(COL_LIST_NAME) = "LIST_NAME"

        iMax = lvPRM.Items.Count - 1

        If iMax < 0 Then Exit Sub

        Dim arrData(,) As String

        ' Six columns, indexes 0 to 5, one array row per list item. For example, 3 parameters give
        ' arrData(2, 5).
        ReDim Preserve arrData(iMax, 5)

        For iIndex = 0 To iMax

            objListItem = lvPRM.Items(iIndex)

            arrData(iIndex, COL_ID) = Val(objListItem.Text.Trim().ToString())
            arrData(iIndex, COL_PRM_NAME) = StringWithSingleQuote(objListItem.SubItems(1).Text.Trim().ToString())
            arrData(iIndex, COL_PRM_TYPE) = StringWithSingleQuote(objListItem.SubItems(2).Text.Trim().ToString())
            arrData(iIndex, COL_PRM_DESC) = StringWithSingleQuote(objListItem.SubItems(3).Text.Trim().ToString())
            arrData(iIndex, COL_PICK_YN) = IIf(objListItem.SubItems(4).Text.Trim().ToUpper() = "YES", "1", "0")
            arrData(iIndex, COL_LIST_NAME) = StringWithSingleQuote(objListItem.SubItems(5).Text.Trim())

        Next

        sXML = PrepareXML(arrTags, arrData, "CustomRPTs")

    End Sub

    Private Function CheckFieldDuplicacy(ByVal sFld As String) As Boolean

        Dim index As Int32

        CheckFieldDuplicacy = False

        'Duplicacy Check for Name
        For index = 0 To lvPRM.Items.Count - 1

            ' While editing, the selected row is skipped so a row is not counted as its own
            ' duplicate.
            If bFldEdit Then
                If lvPRM.Items(index).Text = sFld And lvPRM.SelectedItems(0).Index <> index Then
                    'Duplicate Found
                    CheckFieldDuplicacy = True
                    Exit For
                End If
            Else
                If lvPRM.Items(index).SubItems(1).Text = sFld Then
                    'Duplicate Found
                    CheckFieldDuplicacy = True
                    Exit For
                End If
            End If

        Next

    End Function

    Private Sub txtPRMNAME_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPRMNAME.TextChanged

        ADDEnable()

    End Sub

    Private Sub txtPRMNAME_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPRMNAME.Validating

        'Check for Duplicacy and Blank Validation start

        If iStatus = 0 Or bCancel Then Exit Sub
        ' Parameter names are not checked until a report name has been entered.
        If Me.txtCRNAME.Text.Trim() = "" Then Exit Sub

        If CheckFieldDuplicacy(sender.TEXT) Then
            MsgBox("Duplicate Parameter", MsgBoxStyle.Information)
            e.Cancel = True
            Me.txtPRMNAME.Text = ""
            Me.txtPRMNAME.Focus()
            Exit Sub
        Else
            'Chech for Blank Validation
            If sender.TEXT = "" And iStatus <> 0 Then
                MsgBox("Insert Parameter Name", MsgBoxStyle.Information)
                Me.txtPRMNAME.Focus()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        'Reset the Form from Edit Mode to Add or Control Empty
        'Set bFldEdit to False when Rest to Add/Empty Field is being Performed
        bFldEdit = False
        Me.txtPRMNAME.Text = ""
        Me.cmbPRMTYPE.Text = "Text"
        Me.cmdOK.Text = "&Add Field"
        Me.cmdOK.Enabled = False
        Me.txtPRMNAME.Enabled = True
        Me.txtCRNAME.Focus()
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        'Call the DoubleClick Action
        lvPRM_DoubleClick(sender, e)
    End Sub

    Private Sub ADDEnable()
        ' The list focus test matters because ItemClick sets txtPRMNAME, which raises TextChanged.
        ' While the list has focus, a plain row selection does not switch into a pending add or
        ' update.
        Me.cmdOK.Enabled = (Me.txtPRMNAME.Text.Trim() <> "") And (cmbPRMTYPE.Text.Trim() <> "") And (iStatus <> 0) And (Not lvPRM.ContainsFocus)
        Me.cmdCancel.Enabled = Me.cmdOK.Enabled
        ' The list and its buttons are the opposite of cmdOK, so a pending parameter must be
        ' confirmed or cancelled before another row can be picked.
        Me.lvPRM.Enabled = Not Me.cmdOK.Enabled
        Me.cmdDelete.Enabled = Not Me.cmdOK.Enabled
        Me.cmdEdit.Enabled = Not Me.cmdOK.Enabled
    End Sub

    Private Sub cmbSPNAME_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSPNAME.SelectedIndexChanged

        Dim iIndex As Int32
        Dim objListItem As ListViewItem
        Dim dt As DataTable

        ' Only Add mode rebuilds the parameter list, so GoEdit, GoCancel and LoadData can refill
        ' or set this combo without wiping the parameters of a saved report.
        If iStatus <> 1 Then Exit Sub

        'Create a SQL Query that will be passed to SP for execution
        'Passing it via Common object
        objCommon.SQLQuery = _
            "SELECT O.NAME[SP_NAME],P.NAME[PRM_NAME]," & _
            "(CASE WHEN UPPER(T.NAME) LIKE '%INT' THEN 'Number' WHEN UPPER(T.NAME) = 'BIT' THEN 'Yes/No' ELSE 'Text' END)" & _
            "[DATA_TYPE],REPLACE(REPLACE(P.NAME,'@m_',''),'_',' ')[PRM_DESC] " & _
            "FROM SYS.PARAMETERS P " & _
            "INNER JOIN SYS.OBJECTS O " & _
            "ON O.[OBJECT_ID]=P.[OBJECT_ID] " & _
            "INNER JOIN SYS.TYPES T " & _
            "ON T.SYSTEM_TYPE_ID=P.SYSTEM_TYPE_ID " & _
            "WHERE O.NAME='" & Replace(CStr(sender.TEXT), "'", "''") & "' " & _
            "ORDER BY P.NAME"

        dt = objCommon.GetData(gConnectionString)

        lvPRM.Items.Clear()
        If dt Is Nothing Then Exit Sub
        If dt.Rows.Count = 0 Then Exit Sub


        For iIndex = 0 To dt.Rows.Count - 1
            objListItem = New ListViewItem
            lvPRM.Items.Add(objListItem)
            objListItem.Text = "0"
            objListItem.SubItems.Add(dt.Rows(iIndex)("PRM_NAME").ToString())
            objListItem.SubItems.Add(dt.Rows(iIndex)("DATA_TYPE").ToString())
            objListItem.SubItems.Add(dt.Rows(iIndex)("PRM_DESC").ToString())
            objListItem.SubItems.Add("")
            objListItem.SubItems.Add("")
        Next

    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click

        With dlgOpen

            txtRPTName.Tag = ""

            .Title = "Select Crystal Report file"
            .Filter = "Crystal Report (*.RPT)|*.rpt"
            .InitialDirectory = gAppPath & "\CREPORTS"

            ' The "SAVE" tag is set only when a file was chosen on this visit. The text box is
            ' still assigned on Cancel, taking the dialog's previous FileName.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then txtRPTName.Tag = "SAVE"
            txtRPTName.Text = .FileName

        End With

    End Sub

    Private Sub cmdRPTExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRPTExport.Click

        With dlgSave
            .Title = "Export as Crystal Report file"
            .Filter = "Crystal Report (*.RPT)|*.rpt"
            ' The save dialog opens in the folder of txtRPTName with the same file name, but the
            ' bytes written come from objCRSource.
            Dim path = FileIO.FileSystem.GetFileInfo(txtRPTName.Text).DirectoryName
            Dim Name = FileIO.FileSystem.GetFileInfo(txtRPTName.Text).Name
            .InitialDirectory = path
            .FileName = Name
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Binary2Data(.FileName, objCRSource)
        End With

    End Sub

    Private Sub chkPickYN_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPickYN.CheckedChanged
        ' The list combo is shown only while Pick from List is checked. cmdOK stores a list name
        ' only for checked rows.
        Me.cmbLISTNAME.Visible = chkPickYN.Checked
    End Sub

    Private Sub cmbLISTNAME_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLISTNAME.DropDown

        ' Reloading on every drop-down lets lists added elsewhere appear without reopening the
        ' form.
        objCommon.LoadCombo(gConnectionString, "SELECT LISTID,LIST_NAME FROM tblLists WHERE prjID=" & gProjectID & " OR LEFT(LIST_FROM,1)='U' ORDER BY LIST_NAME", cmbLISTNAME, "LISTID", "LIST_NAME")

    End Sub

    Private Sub cmbLISTNAME_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLISTNAME.SelectedIndexChanged

    End Sub

#End Region

#Region "DataType Change Related Function"

    Private Sub cmbPRMTYPE_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPRMTYPE.SelectedIndexChanged
        Me.TypeChanged(sender.TEXT.ToString().ToUpper())
    End Sub

    Private Sub TypeChanged(ByVal sDataType As String)

        Select Case sDataType.ToUpper()

            Case "DATETIME"
                Call ChkEnabled(True, True, True, True, False, False, False, False, False, True, True)
            Case "DECIMAL"
                Call ChkEnabled(True, True, True, True, True, False, False, False, False, True, True)
            Case "NUMBER"
                Call ChkEnabled(True, True, True, True, True, True, False, False, False, True, True)
            Case "TEXT"
                Call ChkEnabled(True, True, True, True, False, False, True, False, False, True, False)
            Case "YES/NO"
                Call ChkEnabled(True, False, True, False, False, False, False, False, False, True, False)

        End Select

    End Sub

    Private Sub ChkEnabled(Optional ByVal bDisable As Boolean = True, Optional ByVal bUnique As Boolean = True, Optional ByVal bHide As Boolean = True, Optional ByVal bNBlank As Boolean = True, Optional ByVal bCalculated As Boolean = True, Optional ByVal bAutoGenerated As Boolean = True, Optional ByVal bPick As Boolean = True, Optional ByVal bDefaultValue As Boolean = True, Optional ByVal bValidation As Boolean = True, Optional ByVal bDefaultValueText As Boolean = True, Optional ByVal bValidationText As Boolean = True)

        'Enable Disable Pick
        Me.chkPickYN.Enabled = bPick

    End Sub

#End Region

End Class
