''' <summary>
''' Edits the definition of a user table: a header made of an ID and a name, plus an ordered list of
''' field definitions held in lvFLD. On save, the list becomes both SQL table DDL and an XML field
''' description. The form's mode is kept in iStatus: 0 while browsing, 1 after GoAdd, 2 after
''' GoEdit. GoSave and GoCancel set it back to 0, and closing is refused while it is nonzero.
''' Records are read through objCommon.GetData inside LoadData, and objTable handles saving,
''' deleting and the table-name duplicate check. Field rows are edited in the side controls and
''' written into the list by cmdOK_Click, so the list is the working copy and field changes reach
''' the database only through GoSave.
''' </summary>
Public Class frmTable
    ''' <summary>
    ''' Form mode: 0 browse, 1 adding a new table, 2 editing the loaded one. CreateSQL reads it to
    ''' choose between CREATE TABLE and ALTER TABLE, and most field handlers do nothing while it is
    ''' 0.
    ''' </summary>
    Private iStatus As Integer
    ''' <summary>
    ''' Does the save, delete and name-duplicate work. Its ConnectionString is set once in
    ''' frmTable_Load.
    ''' </summary>
    Dim objTable As elbeZa.BusinessLayer.Table
    ''' <summary>
    ''' Reads table headers and field rows for LoadData, and fills the list-name combo. It is set up
    ''' in frmTable_Load with the table, ID and sort fields that navigation depends on.
    ''' </summary>
    Dim objCommon As elbeZa.BusinessLayer.Common
    ''' <summary>
    ''' ID of the table shown before GoAdd or GoEdit. GoCancel reloads it, and it is 0 when the ID
    ''' box was empty.
    ''' </summary>
    Dim prevID As Long
    ''' <summary>
    ''' True while the selected list row is open for update, so CheckFieldDuplicacy skips that row
    ''' when comparing names.
    ''' </summary>
    Dim bFldEdit As Boolean
    ''' <summary>
    ''' Set from outside through CancelStatus. While True, both Validating handlers return before
    ''' checking anything.
    ''' </summary>
    Dim bCancel As Boolean

#Region "Class Specific Codes"
    'Set the Cancel Status whether any key to be cancelled or not 
    Public Sub CancelStatus(ByVal bStatus As Boolean)
        ' Only stores the flag. txttblDesc_Validating and txtFldName_Validating read it on their
        ' first line.
        bCancel = bStatus
    End Sub
#End Region

#Region "Form Specific Codes"
    ''' <summary>
    ''' SetStatus is given the current mode each time the form comes to the front. Validation on the
    ''' active control is switched back on after frmTable_Deactivate turned it off.
    ''' </summary>
    Private Sub frmTable_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        SetStatus(iStatus)
        If Me.ActiveControl IsNot Nothing Then Me.ActiveControl.CausesValidation = True
    End Sub

    ''' <summary>
    ''' With no active control there is nothing to switch off.
    ''' </summary>
    Private Sub frmTable_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If Me.ActiveControl Is Nothing Then Exit Sub
        Me.ActiveControl.CausesValidation = False
    End Sub

    Private Sub frmTable_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A nonzero mode converts to True, so the form cannot close during an add or edit. GoSave
        ' or GoCancel must reset iStatus first.
        If iStatus Then
            e.Cancel = True
            Exit Sub
        End If

        SetStatus(-1)
    End Sub

    ''' <summary>
    ''' Both business objects are created here, before LoadData needs them. The combo query takes
    ''' the current project's lists plus those whose LIST_FROM starts with 'U'.
    ''' </summary>
    Private Sub frmTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objTable = New elbeZa.BusinessLayer.Table
        objCommon = New elbeZa.BusinessLayer.Common
        objTable.ConnectionString = gConnectionString
        objCommon.TableName = "tblTables"
        objCommon.IDFld = "tblID"
        objCommon.SortFld = "tblDesc"
        objCommon.LoadCombo(gConnectionString, "SELECT LISTID,LIST_NAME FROM tblLists WHERE prjID=" & gProjectID & " OR LEFT(LIST_FROM,1)='U' ORDER BY LIST_NAME", cmbLISTNAME, "LISTID", "LIST_NAME")
        ' Columns must exist before LoadData adds rows, because ListHeaders also clears the list.
        ListHeaders()
        ' With no arguments, LoadData passes status 0, ID 0 and an empty sort value to GetData.
        LoadData()
        cmbDataType.Text = "Text"
    End Sub

    Private Sub frmTable_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

    End Sub

    Private Sub frmTable_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub frmTable_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll

    End Sub
#End Region

#Region "Go Sub List"

    ''' <summary>
    ''' LoadData status codes used across the form: 0 loads by ID, 1 goes back and 2 goes forward
    ''' from the current ID and name, 3 goes to the first record, 4 to the last.
    ''' </summary>
    Public Sub GoBack()
        LoadData(1, Val(txtTblID.Text), Trim(txtTblDesc.Text))
    End Sub

    Public Sub GoFirst()
        LoadData(3)
    End Sub

    Public Sub GoLast()
        LoadData(4)
    End Sub

    Public Sub GoNext()
        LoadData(2, Val(txtTblID.Text), Trim(txtTblDesc.Text))
    End Sub

    ''' <summary>
    ''' Enters add mode. The data-type combo and the Pick box are disabled here, and only
    ''' TypeChanged or the reset code in cmdOK_Click and cmdCancel_Click turns them back on.
    ''' </summary>
    Public Sub GoAdd()
        iStatus = 1
        ' Kept so GoCancel can reload the table shown before adding.
        prevID = Val(txtTblID.Text)
        EmptyControls(Me)
        cmbDataType.Text = "Text"
        txtTblDesc.Enabled = True
        txtFldName.Enabled = True
        txtFldDesc.Enabled = True
        cmbDataType.Enabled = True
        cmdOK.Text = "&Add Field"
        cmbDataType.Enabled = False
        chkPickYN.Enabled = False
        txtTblDesc.Focus()
    End Sub

    ''' <summary>
    ''' Reloads the current table so the list matches the database before changes start. The name
    ''' box is locked because CreateSQL uses that name in every ALTER TABLE statement.
    ''' </summary>
    Public Sub GoEdit()
        iStatus = 2
        prevID = Val(txtTblID.Text)
        LoadData(0, prevID)
        txtTblDesc.Enabled = False
        cmbDataType.Enabled = True
        txtFldDesc.Focus()
    End Sub

    ''' <summary>
    ''' Returns True only when the list has at least one row, SaveValidated passes and SaveTable has
    ''' returned. With an empty list nothing is sent and the mode stays as it was.
    ''' </summary>
    Public Function GoSave() As Boolean
        Dim sXML_Data As String
        Dim sSQL_Table As String
        Dim ds As DataTable

        sXML_Data = ""
        sSQL_Table = ""
        GoSave = False

        If lvFLD.Items.Count >= 1 Then

            'Prepare XML String to save the data in XML structure of the fields
            'And retrive this Data to Save in Repeated fashion
            PrepareXMLString(sXML_Data)

            'Create SQL For Table Create
            Call CreateSQL(sSQL_Table)

            'Get Consistent Value for Saving 
            objTable.tblDesc = StringWithSingleQuote(Trim(txtTblDesc.Text))
            ' Val of an empty ID box gives 0, which is what a table being added carries.
            objTable.tblID = Val(txtTblID.Text)
            objTable.SqlTable = sSQL_Table
            objTable.XMLString = sXML_Data
            objTable.prjID = gProjectID

            'Cotrol Validation
            If objTable.SaveValidated(txtTblDesc) = False Then Exit Function

            ' The XML and SQL are built while iStatus is still 1 or 2, since CreateSQL branches on
            ' it. The mode is reset only after SaveTable has run.
            ds = objTable.SaveTable
            iStatus = 0
            lvFLD.Enabled = True
            ' The first row of the returned table carries the saved table's ID, which is reloaded
            ' so the list shows the stored field IDs. Newly added fields no longer carry 0 after
            ' that.
            LoadData(0, Val(ds.Rows(0).Item("ID").ToString))
            GoSave = True
        End If
    End Function

    ''' <summary>
    ''' Discards all list changes by reloading the table remembered in prevID.
    ''' </summary>
    Public Sub GoCancel()
        iStatus = 0
        lvFLD.Enabled = True
        LoadData(0, prevID)
    End Sub

    Public Sub GoFind()
        Dim bRecSelected As Boolean = False
        Dim sTblID As String = ""
        Dim sParam() As SqlClient.SqlParameter

        ReDim sParam(0)
        sParam(0) = New SqlClient.SqlParameter("@m_SQL", "SELECT tblID,tblDesc AS [Table Name] FROM tblTables ORDER BY tblDesc")

        frmHelp.ShowForm(gConnectionString, "spRunQuery", bRecSelected, sTblID, 0, sParam, 0, -1, -1, -1, -1, _
                         "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "")

        ' If nothing is picked, the table shown stays.
        If bRecSelected Then LoadData(0, Val(sTblID))
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No through DefaultButton2.
    ''' </summary>
    Public Sub GoDelete()
        Dim sMsg As String

        sMsg = "Are you sure, you want to delete it"
        If MsgBox(sMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub

        'Deleting the Table
        Cursor.Current = Cursors.WaitCursor

        ' DeleteTable works from tblID alone.
        objTable.tblID = Val(txtTblID.Text)
        objTable.DeleteTable()

        'Load Table that comes before the current ID
        If LoadData(1, Val(txtTblID.Text), Trim(txtTblDesc.Text)) = False Then
            'Is there any record before the current ID ?
            LoadData()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Public Sub GoClose()
        ' Same guard as FormClosing: nothing happens during an add or edit.
        If iStatus Then Exit Sub
        Me.Close()
    End Sub
#End Region

#Region "Table Specific Codes"
    Private Sub txtTblDesc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTblDesc.KeyDown

    End Sub

    ''' <summary>
    ''' The keystroke is replaced when CheckNumber returns 0 for the numeric/alpha rule and passes
    ''' through otherwise.
    ''' </summary>
    Private Sub txtTblDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTblDesc.KeyPress
        e.KeyChar = IIf(CheckNumber(txtTblDesc, Asc(e.KeyChar), TEXTDATATYPE.TDT_NUMERIC_ALPHA) = 0, "", e.KeyChar)
    End Sub

    Private Sub txttblDesc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTblDesc.Validating
        ' Runs only in add mode. When editing, the name box is disabled and the name cannot
        ' change.
        If (iStatus <> 1) Or bCancel Then Exit Sub
        ' A duplicate name clears the box and cancels the focus change.
        If objTable.TableDuplicacy(gConnectionString, sender.TEXT) Then
            MsgBox("Duplicate Table Name", MsgBoxStyle.Information)
            e.Cancel = True
            txtTblDesc.Text = ""
            txtTblDesc.Focus()
            Exit Sub
        End If

        ' The empty-name and TBL-prefix checks only show a message and do not set e.Cancel. Since
        ' iStatus is 1 here, their iStatus tests always pass.
        If (sender.TEXT = "") And (Not (iStatus = 0)) Then
            MsgBox("Insert Name", MsgBoxStyle.Information)
            txtTblDesc.Focus()
            Exit Sub
        End If

        ' For example, "tblOrders" upper-cases to start with TBL and gets the message, while
        ' "Orders" passes.
        If LeftString(sender.TEXT.ToString.ToUpper, 3) = "TBL" And Not (iStatus = 0) Then
            MsgBox("Insert Another Name", MsgBoxStyle.Information)
            txtTblDesc.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The iStatus parameter hides the form field of the same name, so this call never changes the
    ''' form's mode. It returns True as soon as a header row is found, even if the field query then
    ''' returns nothing.
    ''' </summary>
    Private Function LoadData(Optional ByVal iStatus As Integer = 0, Optional ByVal iID As Integer = 0, Optional ByVal sTblDesc As String = "") As Boolean
        Dim ds As DataTable = Nothing

        objCommon.Status = iStatus
        objCommon.ID = iID
        objCommon.SortFldValue = sTblDesc
        objCommon.prjID = gProjectID
        ' SQLQuery is emptied so the first GetData works from the status, ID and sort settings.
        ' Later it is set to the field query, so one objCommon serves both reads.
        objCommon.SQLQuery = ""

        ds = objCommon.GetData(gConnectionString)
        If ds Is Nothing Then
            Exit Function
        Else
            ' When no header row comes back, the boxes and the field list keep showing the
            ' previous table.
            If ds.Rows.Count = 0 Then Exit Function

            'Table Information
            LoadData = True
            txtTblID.Text = Val(ds.Rows(0).Item("tblID").ToString)
            txtTblDesc.Text = ds.Rows(0).Item("tblDesc").ToString

            'Retrieve Fields
            objCommon.SQLQuery = "EXEC spGetTblFields @m_tblID = " & Val(txtTblID.Text)
            ' The field query uses the ID just written to txtTblID, not the iID argument, because
            ' navigation may have moved to another table.
            ds = objCommon.GetData(gConnectionString)

            ' The list is cleared only after a header was found, so a table with no fields shows
            ' an empty list.
            lvFLD.Items.Clear()

            If ds Is Nothing Then
                Exit Function
            Else
                If ds.Rows.Count = 0 Then Exit Function
                Dim i As Integer
                For i = 0 To ds.Rows.Count - 1
                    With lvFLD
                        Dim objItem As New ListViewItem
                        lvFLD.Items.Add(objItem)
                        ' The item text holds the field's database ID. Rows added in cmdOK_Click
                        ' carry "0", which CreateSQL and the save read as a new field.
                        objItem.Text = Val(ds.Rows(i).Item("ID").ToString)
                        objItem.SubItems.Add(ds.Rows(i).Item("FLD_NAME").ToString)                                                      'Field Name
                        objItem.SubItems.Add(ds.Rows(i).Item("FLD_DESC").ToString)                                                      'Description
                        objItem.SubItems.Add(ds.Rows(i).Item("DATA_TYPE").ToString)                                                     'Data Type
                        ' The database flags arrive as True/False text and are stored in the list
                        ' as Yes/No. PrepareXMLString turns them into 1/0 on save.
                        objItem.SubItems.Add(IIf(ds.Rows(i).Item("HIDE_YN").ToString.ToUpper = "TRUE", "Yes", "No"))                    'Hide YN
                        objItem.SubItems.Add(IIf(ds.Rows(i).Item("UNIQUE_YN").ToString.ToUpper = "TRUE", "Yes", "No"))                 'Unique YN
                        objItem.SubItems.Add(IIf(ds.Rows(i).Item("NBLANK_YN").ToString.ToUpper = "TRUE", "Yes", "No"))                 'NotBlank YN
                        objItem.SubItems.Add(IIf(ds.Rows(i).Item("PICK_YN").ToString.ToUpper = "TRUE", "Yes", "No"))                   'Pick YN
                        objItem.SubItems.Add(IIf(ds.Rows(i).Item("DISABLE_YN").ToString.ToUpper = "TRUE", "Yes", "No"))                'Disable YN
                        objItem.SubItems.Add(IIf(ds.Rows(i).Item("CALCULATED_YN").ToString.ToUpper = "TRUE", "Yes", "No"))             'Calculated YN
                        objItem.SubItems.Add(IIf(ds.Rows(i).Item("AUTO_YN").ToString.ToUpper = "TRUE", "Yes", "No"))                   'Auto Generated YN
                        objItem.SubItems.Add(ds.Rows(i).Item("LIST_NAME").ToString)                                                     'List Name
                        objItem.SubItems.Add(ds.Rows(i).Item("CALCULATED_TEXT").ToString)                                               'Calculated Text
                        objItem.SubItems.Add(ds.Rows(i).Item("VALIDATION_TEXT").ToString)                                               'Validation Text
                    End With
                Next
            End If
        End If
    End Function

    Private Sub txtTblDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTblDesc.TextChanged

    End Sub

    Private Sub txtTblDesc_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTblDesc.KeyUp

    End Sub

    ''' <summary>
    ''' The button caption picks the action: "&amp;Add Field" appends a new row and "&amp;Update"
    ''' rewrites the selected one. Both paths then clear the editor for the next field.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim lvItem As New ListViewItem
        If iStatus = 0 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        If cmdOK.Text = "&Add Field" Then
            'FIELD INFORMATION ADDER -----------------------------------------------------------------------
            bFldEdit = False
            lvItem = New ListViewItem
            lvFLD.Items.Add(lvItem)
            ' ID "0" marks a field not yet in the database.
            lvItem.Text = "0"
            lvItem.SubItems.Add(txtFldName.Text.Trim.ToString)                                              'Field Name
            lvItem.SubItems.Add(txtFldDesc.Text.Trim.ToString)                                              'Description
            lvItem.SubItems.Add(cmbDataType.Text.Trim.ToString)                                             'Data Type
            lvItem.SubItems.Add(IIf(chkHideYN.Checked = True, "Yes", "No"))                                 'Hide YN
            lvItem.SubItems.Add(IIf(chkUniqueYN.Checked = True, "Yes", "No"))                               'Unique YN
            lvItem.SubItems.Add(IIf(chkNBlankYN.Checked = True, "Yes", "No"))                               'NotBlank YN
            lvItem.SubItems.Add(IIf(chkPickYN.Checked = True, "Yes", "No"))                                 'Pick YN
            lvItem.SubItems.Add(IIf(chkDisableYN.Checked = True, "Yes", "No"))                              'Disable YN
            ' The Calculated column is taken from chkDefaultValue.
            lvItem.SubItems.Add(IIf(chkDefaultValue.Checked = True, "Yes", "No"))                           'Calculated YN
            lvItem.SubItems.Add(IIf(chkAutoYN.Checked = True, "Yes", "No"))                                 'Auto Generated YN
            ' A list name is kept only for pick fields; otherwise the column is empty.
            lvItem.SubItems.Add(IIf(chkPickYN.Checked = True, cmbLISTNAME.Text, ""))                        'List Name
            lvItem.SubItems.Add(txtDefaultValueText.Text.Trim.ToString)                                     'Calculated Text
            lvItem.SubItems.Add(txtValidationText.Text.Trim.ToString)                                       'Validation Text

            cmdOK.Text = "&Add Field"
            cmdCancel.Enabled = False
            cmbDataType.Enabled = True
            chkPickYN.Enabled = True
            lvFLD.Enabled = True
            txtFldName.Enabled = True
        ElseIf cmdOK.Text = "&Update" Then
            bFldEdit = False
            ' lvFLD_DoubleClick sets the caption to Update only when a row is selected, and the
            ' list is disabled after that, so the selection is still there.
            lvItem = lvFLD.SelectedItems.Item(0)
            lvItem.SubItems(1).Text = txtFldName.Text.Trim.ToString                                         'Field Name
            lvItem.SubItems(2).Text = txtFldDesc.Text.Trim.ToString                                         'Description
            lvItem.SubItems(3).Text = cmbDataType.Text.Trim.ToString                                        'Data Type
            lvItem.SubItems(4).Text = IIf(chkHideYN.Checked = True, "Yes", "No")                            'Hide YN
            lvItem.SubItems(5).Text = IIf(chkUniqueYN.Checked = True, "Yes", "No")                          'Unique YN
            lvItem.SubItems(6).Text = IIf(chkNBlankYN.Checked = True, "Yes", "No")                          'NotBlank YN
            lvItem.SubItems(7).Text = IIf(chkPickYN.Checked = True, "Yes", "No")                            'Pick YN
            lvItem.SubItems(8).Text = IIf(chkDisableYN.Checked = True, "Yes", "No")                         'Disable YN
            lvItem.SubItems(9).Text = IIf(chkDefaultValue.Checked = True, "Yes", "No")                      'Calculated YN
            lvItem.SubItems(10).Text = IIf(chkAutoYN.Checked = True, "Yes", "No")                           'Auto Generated YN
            lvItem.SubItems(11).Text = IIf(chkPickYN.Checked = True, cmbLISTNAME.Text, "")                  'List Name
            lvItem.SubItems(12).Text = txtDefaultValueText.Text.Trim.ToString                               'Calculated Text
            lvItem.SubItems(13).Text = txtValidationText.Text.Trim.ToString                                 'Validation Text

            cmdOK.Text = "&Add Field"
            cmdCancel.Enabled = False
            lvFLD.Enabled = True
            cmbDataType.Enabled = True
            txtFldName.Enabled = True
        End If

        ' Clearing the name and description fires ADDEnable, which turns OK off again and
        ' re-enables the list and its buttons.
        txtFldName.Text = "" : txtFldDesc.Text = "" : cmbDataType.Text = "Text"
        chkHideYN.Checked = False : chkDisableYN.Checked = False : chkUniqueYN.Checked = False
        chkNBlankYN.Checked = False : chkDefaultValue.Checked = False : chkAutoYN.Checked = False
        chkPickYN.Checked = False : txtDefaultValueText.Text = "" : txtValidationText.Text = ""
        txtFldName.Focus()
    End Sub

    ''' <summary>
    ''' Column keys match the database column names read in LoadData. The subitem positions set here
    ''' (1 to 13) are the indexes used by cmdOK_Click, ItemClick, PrepareXMLString and CreateSQL.
    ''' </summary>
    Private Sub ListHeaders()
        With lvFLD
            ' Clear removes both columns and rows.
            .Clear()
            ' A width of 0 hides a column while keeping its data. That applies here to ID, the two
            ' text columns, and the Calculated and Auto columns set below.
            .Columns.Add("ID", "", 0, HorizontalAlignment.Right, "")
            .Columns.Add("FLD_NAME", "Field Name", 100, HorizontalAlignment.Left, "")                           'Column1
            .Columns.Add("FLD_DESC", "Description", 100, HorizontalAlignment.Left, "")                          'Column2
            .Columns.Add("DATA_TYPE", "Data Type", 80, HorizontalAlignment.Left, "")                            'Column3
            .Columns.Add("HIDE_YN", "Hide", 50, HorizontalAlignment.Left, "")                                   'Column4
            .Columns.Add("UNIQUE_YN", "Unique", 50, HorizontalAlignment.Left, "")   'Column5
            .Columns.Add("NBLANK_YN", "Not Blank", 50, HorizontalAlignment.Left, "")   'Column6
            .Columns.Add("PICK_YN", "Pick", 50, HorizontalAlignment.Left, "")   'Column7
            .Columns.Add("DISABLE_YN", "Disable", 50, HorizontalAlignment.Left, "")   'Column8
            .Columns.Add("CALCULATED_YN", "Calculated", 50, HorizontalAlignment.Left, "")   'Column9
            .Columns.Add("AUTO_YN", "Auto Genereted", 50, HorizontalAlignment.Left, "")   'Column10
            .Columns.Add("LIST_NAME", "List Name", 50, HorizontalAlignment.Left, "")   'Column11
            .Columns.Add("CALCULATED_TEXT", "Calulated Text", 0, HorizontalAlignment.Left, "")   'Column12
            .Columns.Add("VALIDATION_TEXT", "Validation Text", 0, HorizontalAlignment.Left, "")   'Column13
            .Columns("CALCULATED_YN").Width = 0
            .Columns("AUTO_YN").Width = 0
        End With
    End Sub

    ''' <summary>
    ''' Same key filter as the table name.
    ''' </summary>
    Private Sub txtFldName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFldName.KeyPress
        e.KeyChar = IIf(CheckNumber(txtFldName, Asc(e.KeyChar), TEXTDATATYPE.TDT_NUMERIC_ALPHA) = 0, "", e.KeyChar)
    End Sub

    Private Sub lvFLD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFLD.Click
        ItemClick()
    End Sub

    ''' <summary>
    ''' Opens the selected row for update. The list is locked until cmdOK_Click or cmdCancel_Click
    ''' finishes the edit, and the name and data type cannot be changed on an existing row.
    ''' </summary>
    Private Sub lvFLD_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFLD.DoubleClick
        ' Update writes back the selected row, so there must be one.
        If iStatus = 0 Or lvFLD.SelectedItems.Count = 0 Then Exit Sub

        bFldEdit = True
        cmdOK.Text = "&Update" : cmdCancel.Text = "&Cancel"
        cmbDataType.Enabled = False
        lvFLD.Enabled = False
        ADDEnable()
        txtFldName.Enabled = False
        txtFldDesc.Focus()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' Only removes the row from the list. A field that is already saved is not dropped from
        ' the table by CreateSQL, which only builds ADD and ALTER COLUMN statements.
        If iStatus = 0 Or lvFLD.SelectedItems.Count = 0 Then Exit Sub
        lvFLD.SelectedItems.Item(0).Remove()
        cmdCancel.Enabled = False
        txtFldName.Text = "" : txtFldDesc.Text = "" : cmbDataType.Text = "Text"
        chkHideYN.Checked = False : chkDisableYN.Checked = False : chkUniqueYN.Checked = False
        chkNBlankYN.Checked = False : chkDefaultValue.Checked = False : chkAutoYN.Checked = False
        chkPickYN.Checked = False : txtDefaultValueText.Text = "" : txtValidationText.Text = ""
    End Sub

    Private Sub lvFLD_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvFLD.KeyUp
        ItemClick()
    End Sub

    ''' <summary>
    ''' Copies the selected row back into the editor controls. The Yes/No text becomes checkbox
    ''' states, compared without regard to case.
    ''' </summary>
    Private Sub ItemClick()
        ' A key released with no row selected loads nothing.
        If lvFLD.SelectedItems.Count = 0 Then Exit Sub
        cmdCancel.Enabled = True
        cmdUp.Enabled = True
        cmdDown.Enabled = True
        Dim lvItem As ListViewItem = lvFLD.SelectedItems.Item(0)
        txtFldName.Text = lvItem.SubItems(1).Text.ToString
        txtFldDesc.Text = lvItem.SubItems(2).Text.ToString
        cmbDataType.Text = lvItem.SubItems(3).Text.ToString
        chkHideYN.Checked = (UCase(lvItem.SubItems(4).Text.ToString) = "YES")
        chkUniqueYN.Checked = (UCase(lvItem.SubItems(5).Text.ToString) = "YES")
        chkNBlankYN.Checked = (UCase(lvItem.SubItems(6).Text.ToString) = "YES")
        chkPickYN.Checked = (UCase(lvItem.SubItems(7).Text.ToString) = "YES")
        chkDisableYN.Checked = (UCase(lvItem.SubItems(8).Text.ToString) = "YES")
        chkDefaultValue.Checked = (UCase(lvItem.SubItems(9).Text.ToString) = "YES")
        chkAutoYN.Checked = (UCase(lvItem.SubItems(10).Text.ToString) = "YES")
        ' Resume Next stays in force for the rest of this procedure. When setting the list name
        ' raises an error, the combo selection is cleared instead.
        On Error Resume Next
        cmbLISTNAME.Text = lvItem.SubItems(11).Text.ToString
        If Err.Number Then
            cmbLISTNAME.SelectedIndex = -1
        End If
        txtDefaultValueText.Text = lvItem.SubItems(12).Text.ToString
        txtValidationText.Text = lvItem.SubItems(13).Text.ToString
    End Sub

    Private Sub lvFLD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvFLD.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Moves the selected row up one place by removing it and inserting it again. For example, the
    ''' row at index 2 goes back in at index 1. Order matters because PrepareXMLString saves each
    ''' row's position as FLD_ORDER.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        If lvFLD.SelectedItems.Count = 0 Then Exit Sub
        Dim lvItem As ListViewItem = lvFLD.SelectedItems.Item(0)
        Dim iCurrent As Long = lvItem.Index
        ' The top row cannot move up, and nothing moves while browsing.
        If iCurrent = 0 Or iStatus = 0 Then Exit Sub
        lvItem.Remove()
        lvFLD.Items.Insert(iCurrent - 1, lvItem)
    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        If lvFLD.SelectedItems.Count = 0 Then Exit Sub
        Dim lvItem As ListViewItem = lvFLD.SelectedItems.Item(0)
        Dim iCurrent As Long = lvItem.Index
        ' The bottom row cannot move down, and nothing moves while browsing.
        If iCurrent = lvFLD.Items.Count - 1 Or iStatus = 0 Then Exit Sub
        lvItem.Remove()
        lvFLD.Items.Insert(iCurrent + 1, lvItem)
    End Sub

    ''' <summary>
    ''' Builds the XML describing every field row, in list order, through PrepareXML. With an empty
    ''' list it returns at once and sXML stays unchanged.
    ''' </summary>
    Private Sub PrepareXMLString(ByRef sXML As String)
        Dim i As Integer
        ' Fifteen names (0 to 14) against fourteen list columns: FLD_ORDER is inserted at 11, so
        ' list subitems 11 to 13 land in slots 12 to 14.
        Dim sColumnNames(14) As String
        Dim lvItem As ListViewItem
        Dim iUBoundLimit As Integer

        sColumnNames(0) = "ID"
        sColumnNames(1) = "FLD_NAME"
        sColumnNames(2) = "FLD_DESC"
        sColumnNames(3) = "DATA_TYPE"
        sColumnNames(4) = "HIDE_YN"
        sColumnNames(5) = "UNIQUE_YN"
        sColumnNames(6) = "NBLANK_YN"
        sColumnNames(7) = "PICK_YN"
        sColumnNames(8) = "DISABLE_YN"
        sColumnNames(9) = "CALCULATED_YN"
        sColumnNames(10) = "AUTO_YN"
        sColumnNames(11) = "FLD_ORDER"
        sColumnNames(12) = "LIST_NAME"
        sColumnNames(13) = "CALCULATED_TEXT"
        sColumnNames(14) = "VALIDATION_TEXT"

        iUBoundLimit = lvFLD.Items.Count - 1
        If iUBoundLimit < 0 Then Exit Sub
        Dim sDataValue(iUBoundLimit, 14) As String

        For i = 0 To iUBoundLimit
            lvItem = lvFLD.Items(i)
            ' Val turns the ID text into a number, giving 0 for rows not yet saved.
            sDataValue(i, 0) = Val(lvItem.Text.Trim.ToString)                                                                       'ID
            sDataValue(i, 1) = StringWithSingleQuote(lvItem.SubItems(1).Text.Trim.ToString)                                         'Field Name
            sDataValue(i, 2) = StringWithSingleQuote(lvItem.SubItems(2).Text.Trim.ToString)                                         'Description
            sDataValue(i, 3) = lvItem.SubItems(3).Text.Trim.ToString                                                                'Data Type
            ' Yes becomes "1" and anything else "0".
            sDataValue(i, 4) = IIf(lvItem.SubItems(4).Text.Trim.ToUpper = "YES", "1", "0")                                          'Hide YN
            sDataValue(i, 5) = IIf(lvItem.SubItems(5).Text.Trim.ToUpper = "YES", "1", "0")                                          'Unique YN
            sDataValue(i, 6) = IIf(lvItem.SubItems(6).Text.Trim.ToUpper = "YES", "1", "0")                                          'NotBlank YN
            sDataValue(i, 7) = IIf(lvItem.SubItems(7).Text.Trim.ToUpper = "YES", "1", "0")                                          'Pick YN
            sDataValue(i, 8) = IIf(lvItem.SubItems(8).Text.Trim.ToUpper = "YES", "1", "0")                                          'Disable YN
            sDataValue(i, 9) = IIf(lvItem.SubItems(9).Text.Trim.ToUpper = "YES", "1", "0")
            sDataValue(i, 10) = IIf(lvItem.SubItems(10).Text.Trim.ToUpper = "YES", "1", "0")
            ' Position in the list plus one, so the third row gets "3". cmdUp_Click and
            ' cmdDown_Click change the order by moving rows.
            sDataValue(i, 11) = CStr(i + 1)                                                                                         'Fld Order
            sDataValue(i, 12) = StringWithSingleQuote(lvItem.SubItems(11).Text.Trim)                                                'List Name
            sDataValue(i, 13) = lvItem.SubItems(12).Text.Trim                                                                       'Calculated Text
            sDataValue(i, 14) = lvItem.SubItems(13).Text.Trim                                                                       'Validation Text

        Next

        sXML = PrepareXML(sColumnNames, sDataValue, "Tables")

    End Sub

    ''' <summary>
    ''' Builds the DDL that SaveTable receives. In add mode it makes one CREATE TABLE with an
    ''' identity ID column, the listed fields, then EDATE and UID. In edit mode it makes one ALTER
    ''' TABLE line per row.
    ''' </summary>
    Private Sub CreateSQL(ByRef sSQLTable As String)
        Dim i As Integer
        Dim lvItem As ListViewItem
        Dim sSQLString As String
        Dim sDataType As String

        sSQLString = ""
        If iStatus = 1 Then 'FOR NEW ONE
            ' Any ] inside a name is doubled so the bracketed identifier stays closed only at its
            ' end. For example, a]b becomes [a]]b].
            sSQLString = sSQLString & "CREATE TABLE [" & txtTblDesc.Text.Trim.ToString.Replace("]", "]]") & "] (ID BIGINT IDENTITY NOT NULL,"

            For i = 0 To lvFLD.Items.Count - 1

                lvItem = lvFLD.Items(i)
                ' Form type names map to SQL types: Decimal to DECIMAL(38,20), Number to BIGINT,
                ' Text to VARCHAR(1000), Yes/No to BIT. DateTime and Image pass through as their
                ' upper-cased names.
                sDataType = lvItem.SubItems(3).Text.Trim.ToUpper    'DATA TYPE
                If sDataType = "DECIMAL" Then sDataType = "DECIMAL(38,20)"
                If sDataType = "NUMBER" Then sDataType = "BIGINT"
                If sDataType = "TEXT" Then sDataType = "VARCHAR(1000)"
                If sDataType = "YES/NO" Then sDataType = "BIT"

                sSQLString = sSQLString & vbCrLf & _
                            "[" & lvItem.SubItems(1).Text.Trim.ToString.Replace("]", "]]") & "]        " & sDataType & ","
            Next

            'CREATE EDATE AND VUSER FIELD
            sSQLString = sSQLString & vbCrLf & "[EDATE]      DATETIME DEFAULT GETDATE(),"
            sSQLString = sSQLString & vbCrLf & "[UID]        BIGINT" & vbCrLf & ")"

            sSQLTable = sSQLString
            Exit Sub
        End If

        'FOR ALREADY DEFINED ONE
        For i = 0 To lvFLD.Items.Count - 1
            lvItem = lvFLD.Items(i)
            sDataType = lvItem.SubItems(3).Text.Trim.ToUpper   'DATA TYPE
            If sDataType = "DECIMAL" Then sDataType = "DECIMAL(38,20)"
            If sDataType = "NUMBER" Then sDataType = "BIGINT"
            If sDataType = "TEXT" Then sDataType = "VARCHAR(1000)"
            If sDataType = "YES/NO" Then sDataType = "BIT"

            ' A row whose ID is 0 is new and gets ADD. A row with a database ID gets ALTER COLUMN
            ' with its current type.
            If Val(lvItem.Text) = 0 Then
                sSQLString = sSQLString & "ALTER TABLE [" & txtTblDesc.Text.Trim.ToString.Replace("]", "]]") & "] ADD [" & _
                                lvItem.SubItems(1).Text.Trim.ToString.Replace("]", "]]") & "]        " & sDataType & vbCrLf
            Else
                sSQLString = sSQLString & "ALTER TABLE [" & txtTblDesc.Text.Trim.ToString.Replace("]", "]]") & "] ALTER COLUMN [" & _
                                lvItem.SubItems(1).Text.Trim.ToString.Replace("]", "]]") & "]        " & sDataType & vbCrLf
            End If
        Next

        sSQLTable = sSQLString
    End Sub

    ''' <summary>
    ''' sFld must already be upper case, since only the list side is upper-cased here. When a row is
    ''' open for update, that selected row is skipped so a field does not clash with itself.
    ''' </summary>
    Private Function CheckFieldDuplicacy(ByVal sFld As String) As Boolean
        Dim i As Integer

        CheckFieldDuplicacy = False
        For i = 0 To lvFLD.Items.Count - 1
            If bFldEdit = True Then
                If UCase(lvFLD.Items.Item(i).SubItems(1).Text) = sFld And lvFLD.SelectedItems.Item(0).Index <> i Then
                    CheckFieldDuplicacy = True
                    Exit For
                End If
            Else
                If UCase(lvFLD.Items.Item(i).SubItems(1).Text) = sFld Then
                    CheckFieldDuplicacy = True
                    Exit For
                End If
            End If
        Next
    End Function

    Private Sub txtFldName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFldName.TextChanged
        ADDEnable()
    End Sub

    Private Sub txtFldName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFldName.Validated

    End Sub

    ''' <summary>
    ''' Skipped while browsing or when CancelStatus set the flag.
    ''' </summary>
    Private Sub txtFldName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFldName.Validating
        If (iStatus = 0) Or bCancel Then Exit Sub

        Dim sFieldName As String

        ' Upper-cased so the duplicate and reserved-name checks ignore case. For example, "uid" is
        ' caught as UID.
        sFieldName = UCase(sender.TEXT)
        If CheckFieldDuplicacy(sFieldName) Then
            MsgBox("Duplicate Field", MsgBoxStyle.Information)
            e.Cancel = True
            txtFldName.Text = ""
            txtFldName.Focus()
            Exit Sub
        End If

        ' ID, EDATE and UID are the columns CreateSQL adds itself, so no table, new or edited, can
        ' use them as field names.
        If (sFieldName = "ID") Or (sFieldName = "EDATE") Or (sFieldName = "UID") Then
            MsgBox("Insert Another Field Name", MsgBoxStyle.Information)
            e.Cancel = True
            txtFldName.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub cmbDataType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDataType.SelectedIndexChanged
        'DateTime
        'Decimal
        'Number
        'Text
        'Yes/No
        'Image
        TypeChanged(sender.TEXT.ToString.ToUpper)
    End Sub

    Private Sub TypeChanged(ByVal sDataType As String)
        Select Case sDataType.ToUpper
            Case "DATETIME"
                ChkEnabled(True, True, True, True, False, False, False, False, False, True, True)
            Case "DECIMAL"
                ChkEnabled(True, True, True, True, True, False, False, False, False, True, True)
            Case "NUMBER"
                ChkEnabled(True, True, True, True, True, True, False, False, False, True, True)
            Case "TEXT"
                ChkEnabled(True, True, True, True, False, False, True, False, False, True, False)
            Case "YES/NO"
                ChkEnabled(True, False, True, False, False, False, False, False, False, True, False)
            Case "IMAGE"
                ChkEnabled(False, False, False, False, False, False, False, False, False, False, False)
        End Select
    End Sub

    ''' <summary>
    ''' Every parameter defaults to True, so a call with no arguments enables them all. The
    ''' bCalculated value is not applied to any control here.
    ''' </summary>
    Private Sub ChkEnabled(Optional ByVal bDisable As Boolean = True, _
                            Optional ByVal bUnique As Boolean = True, _
                            Optional ByVal bHide As Boolean = True, _
                            Optional ByVal bNBlank As Boolean = True, _
                            Optional ByVal bCalculated As Boolean = True, _
                            Optional ByVal bAutoGenerated As Boolean = True, _
                            Optional ByVal bPick As Boolean = True, _
                            Optional ByVal bDefaultValue As Boolean = True, _
                            Optional ByVal bValidation As Boolean = True, _
                            Optional ByVal bDefaultValueText As Boolean = True, _
                            Optional ByVal bValidationText As Boolean = True)
        chkDisableYN.Enabled = bDisable
        chkUniqueYN.Enabled = bUnique
        chkHideYN.Enabled = bHide
        chkNBlankYN.Enabled = bNBlank
        chkAutoYN.Enabled = bAutoGenerated
        chkPickYN.Enabled = bPick

        chkDefaultValue.Enabled = bDefaultValue
        chkValidation.Enabled = bValidation
        cmdDefaultValue.Enabled = bDefaultValueText
        cmdValidation.Enabled = bValidationText
    End Sub

    Private Sub chkPickYN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPickYN.CheckedChanged
        ' The list-name combo is shown only for pick fields. cmdOK_Click also saves a list name
        ' only when Pick is checked.
        cmbLISTNAME.Visible = chkPickYN.Checked
    End Sub

    Private Sub cmbLISTNAME_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLISTNAME.DropDown
        ' The combo is reloaded on each drop-down, so lists saved after the form opened still
        ' appear.
        objCommon.LoadCombo(gConnectionString, "SELECT LISTID,LIST_NAME FROM tblLists WHERE prjID=" & gProjectID & " OR LEFT(LIST_FROM,1)='U' ORDER BY LIST_NAME", cmbLISTNAME, "LISTID", "LIST_NAME")
    End Sub

    ''' <summary>
    ''' Leaves update mode and resets the editor. The cleared text boxes fire ADDEnable, which
    ''' re-enables the list.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        'Empyt Controls in here
        bFldEdit = False
        txtFldName.Text = "" : txtFldDesc.Text = "" : cmbDataType.Text = "Text"
        chkHideYN.Checked = False : chkDisableYN.Checked = False : chkUniqueYN.Checked = False
        chkNBlankYN.Checked = False : chkDefaultValue.Checked = False : chkAutoYN.Checked = False
        chkPickYN.Checked = False : txtDefaultValueText.Text = "" : txtValidationText.Text = ""
        cmdOK.Text = "&Add Field"
        txtFldName.Enabled = True
        cmbDataType.Enabled = True
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        ' Reuses the double-click path, including its guard against browse mode and an empty
        ' selection.
        lvFLD_DoubleClick(sender, e)
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''        Enable Add Button for Something for adding attributes         ''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ADDEnable()
        ' OK needs a name, description and type, a mode other than browse, and focus outside the
        ' list. The focus test stops ItemClick from locking the list: when ItemClick fills the
        ' boxes from a clicked row, the list still holds the focus.
        cmdOK.Enabled = (txtFldName.Text.Trim <> "") And _
                        (txtFldDesc.Text.Trim <> "") And _
                        (cmbDataType.Text.Trim <> "") And ( _
                        (iStatus <> 0) And lvFLD.ContainsFocus = False)
        cmdCancel.Enabled = cmdOK.Enabled
        ' The list and its row buttons work only while OK is off, so a field being typed must be
        ' added or cancelled before another row is picked.
        lvFLD.Enabled = (cmdOK.Enabled = False)
        cmdDelete.Enabled = (cmdOK.Enabled = False)
        cmdEdit.Enabled = (cmdOK.Enabled = False)
        cmdUp.Enabled = (cmdOK.Enabled = False)
        cmdDown.Enabled = (cmdOK.Enabled = False)
    End Sub

    Private Sub txtFldDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFldDesc.TextChanged
        ADDEnable()
    End Sub

    ''' <summary>
    ''' Opens the text editor for the default-value expression. Enough of the field must be
    ''' described first.
    ''' </summary>
    Private Sub cmdDefaultValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaultValue.Click
        Dim i As Integer
        Dim sSqlTxt As String = ""
        Dim sFieldsList As String = ""
        Dim bOK As Boolean = False

        If txtFldDesc.Text.Trim = "" Then Exit Sub

        ' Collects the other field names as a comma list, leaving out the field being edited. For
        ' example, with rows A, B and C while editing B, the list becomes "A,C," and the trailing
        ' comma is then dropped.
        For i = 0 To lvFLD.Items.Count - 1
            If lvFLD.Items(i).SubItems(1).Text.Trim <> txtFldName.Text.Trim Then
                sFieldsList = sFieldsList & lvFLD.Items(i).SubItems(1).Text.Trim & ","
            End If
        Next

        sFieldsList = LeftString(sFieldsList, sFieldsList.Length - 1)

        sSqlTxt = txtDefaultValueText.Text.Trim
        frmTXT.ShowForm(sSqlTxt, "DefaultValue", iStatus, bOK, sFieldsList)
        ' The edited text is kept only when ShowForm returns bOK as True.
        If bOK Then txtDefaultValueText.Text = sSqlTxt

    End Sub

    ''' <summary>
    ''' Same flow as cmdDefaultValue_Click, for the validation text.
    ''' </summary>
    Private Sub cmdValidation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValidation.Click
        Dim i As Integer
        Dim sSqlTxt As String = ""
        Dim sFieldsList As String = ""
        Dim bOK As Boolean = False

        If txtFldDesc.Text.Trim = "" Then Exit Sub

        For i = 0 To lvFLD.Items.Count - 1
            If lvFLD.Items(i).SubItems(1).Text.Trim <> txtFldName.Text.Trim Then
                sFieldsList = sFieldsList & lvFLD.Items(i).SubItems(1).Text.Trim & ","
            End If
        Next

        sFieldsList = LeftString(sFieldsList, sFieldsList.Length - 1)

        sSqlTxt = txtValidationText.Text.Trim
        frmTXT.ShowForm(sSqlTxt, "Validation", iStatus, bOK, sFieldsList)
        ' As with the default value, the result is used only when ShowForm reports bOK as True.
        If bOK Then txtValidationText.Text = sSqlTxt
    End Sub

#End Region

End Class
