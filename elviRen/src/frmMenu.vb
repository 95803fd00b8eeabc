''' <summary>
''' Maintains menu records for the current project in a form that switches between browse, add and
''' edit modes and is driven by the public Go* toolbar methods. The integer iStatus holds the mode:
''' 0 for browse, 1 after GoAdd, 2 after GoEdit, and back to 0 after save or cancel. While the mode
''' is not 0, GoClose does nothing and FormClosing refuses to close. Every record shown is read
''' through objCommon.GetData in LoadData, which fills the text boxes and combos from the first row
''' returned. Saving rebuilds the parent-menu list and the dynamic menu so that a new or renamed
''' menu shows up at once.
''' </summary>
Public Class frmMenu
    Private iStatus As Integer
    Private objMenu As elbeZa.BusinessLayer.Menu
    Private objCommon As elbeZa.BusinessLayer.Common
    ''' <summary>
    ''' ID of the record shown before GoAdd or GoEdit, so that GoCancel can return to it.
    ''' </summary>
    Private prevID As Long
    Private mnuDynamic As New MainMenu
    Private bCancel As Boolean

    ''' <summary>
    ''' Public so outside code can set bCancel, which makes txtMnuName_Validating skip every check.
    ''' </summary>
    Public Sub CancelStatus(ByVal bStatus As Boolean)
        bCancel = bStatus
    End Sub

#Region "Form Related Events"
    Private Sub frmMenu_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Re-applies the current mode through SetStatus each time the form regains focus.
        SetStatus(iStatus)
        ' Re-enables validation on the focused control, which Deactivate switched off.
        If Me.ActiveControl IsNot Nothing Then Me.ActiveControl.CausesValidation = True
    End Sub

    Private Sub frmMenu_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If Me.ActiveControl Is Nothing Then Exit Sub
        Me.ActiveControl.CausesValidation = False
    End Sub

    Private Sub frmMenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A form in add or edit mode can't be closed until the change is saved or cancelled.
        If iStatus <> 0 Then
            e.Cancel = True
            Exit Sub
        End If
        SetStatus(-1)
    End Sub

    ''' <summary>
    ''' The order matters: objCommon's table, ID and sort fields must be set before LoadData calls
    ''' GetData, and LoadCombo runs before LoadData so the combos already hold their lists when
    ''' LoadData sets their Text.
    ''' </summary>
    Private Sub frmMenu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Create an object for Menu Business Layer
        objMenu = New elbeZa.BusinessLayer.Menu
        objCommon = New elbeZa.BusinessLayer.Common

        objMenu.ConnectionString = gConnectionString
        objCommon.TableName = "vwMenus"
        objCommon.IDFld = "mnuID"
        objCommon.SortFld = "mnuName"

        cmbRPTDE.SelectedIndex = 0
        chkSubMnu.Checked = False

        objCommon.LoadMenu(gConnectionString, mnuDynamic, gProjectID, Me, True, CurrentUser.UID)
        LoadCombo()
        LoadData()
    End Sub

    Private Sub frmMenu_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

    End Sub

    Private Sub frmMenu_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub frmMenu_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll

    End Sub
#End Region

#Region "Toolbar related subroutines"
    ''' <summary>
    ''' The status code given to LoadData picks the navigation: 1 here, 2 for next, 3 for first, 4
    ''' for last; back and next also pass the current ID and name.
    ''' </summary>
    Public Sub GoBack()
        LoadData(1, Val(txtMnuID.Text), Trim(txtMnuName.Text))
    End Sub

    Public Sub GoFirst()
        LoadData(3)
    End Sub

    Public Sub GoLast()
        LoadData(4)
    End Sub

    Public Sub GoNext()
        LoadData(2, Val(txtMnuID.Text), Trim(txtMnuName.Text))
    End Sub

    Public Sub GoAdd()
        iStatus = 1
        ' Kept so GoCancel can reload the record shown before adding.
        prevID = Val(txtMnuID.Text)
        ' Clearing the controls leaves txtMnuID empty, so Val gives 0 when GoSave sets mnuID.
        EmptyControls(Me)
        txtMnuName.Enabled = True
        cmbRPTDE.SelectedIndex = 0
        chkSubMnu.Checked = False
        txtMnuName.Focus()
    End Sub

    Public Sub GoEdit()
        iStatus = 2
        ' The record is reloaded by ID before editing so the fields hold what is stored, not what
        ' was last typed.
        prevID = Val(txtMnuID.Text)
        LoadData(0, prevID)
        ' The name can only be entered in add mode; in edit mode the Validating checks on it are
        ' not reached through this box.
        txtMnuName.Enabled = False
        txtMnuDesc.Focus()
    End Sub

    Public Function GoSave() As Boolean
        'set class level properties
        objMenu.mnuName = StringWithSingleQuote(Trim(txtMnuName.Text))
        objMenu.mnuID = Val(txtMnuID.Text)
        objMenu.mnuDesc = StringWithSingleQuote(Trim(txtMnuDesc.Text))
        objMenu.RptDE = Trim(cmbRPTDE.Text)

        objMenu.tblID = cmbTblDesc.SelectedValue
        objMenu.prjID = gProjectID
        objMenu.SubYN = IIf(chkSubMnu.Checked, 1, 0)
        objMenu.RptName = StringWithSingleQuote(cmbRPTNAME.Text)
        objMenu.ParentID = cmbParentMnu.SelectedValue

        ' When validation fails the function ends and returns the default False, and the mode
        ' stays unchanged.
        If objMenu.SaveValidated(txtMnuName, cmbParentMnu) = False Then Exit Function
        Cursor.Current = Cursors.WaitCursor
        ' SaveMenu returns a table whose first row's ID column names the saved record, which is
        ' then reloaded and shown.
        With objMenu.SaveMenu()
            iStatus = 0
            ' Reloaded so a newly added menu can be picked as a parent straight away.
            objCommon.LoadCombo(gConnectionString, "SELECT MNUID,MNUNAME FROM tblMenus WHERE prjID=" & gProjectID & " ORDER BY MNUNAME", cmbParentMnu, "MNUID", "MNUNAME")

            LoadData(0, Val(.Rows(0)("ID").ToString))
            'Load Dynamic Menu
            objCommon.LoadMenuFromMenu(gConnectionString, mnuDynamic, gProjectID, Me, True)

            GoSave = True
            Cursor.Current = Cursors.Default
        End With
    End Function

    ''' <summary>
    ''' Leaves add or edit mode and shows the record saved in prevID again; after GoAdd from an
    ''' empty form prevID is 0.
    ''' </summary>
    Public Sub GoCancel()
        iStatus = 0
        LoadData(0, prevID)
    End Sub

    Public Sub GoFind()
        Dim bRecSelected As Boolean
        Dim sValue As String = ""

        ' The query lists every menu with its ID first, and sValue returns the picked row's ID.
        frmHelp.ShowForm(gConnectionString, "spRunQuery", bRecSelected, sValue, 0, _
                         New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@m_SQL", "SELECT mnuID,mnuName AS [Menu Name],mnuDesc AS [Description] FROM tblMenus ORDER BY mnuName")}, _
                         0, -1, -1, -1, -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "")
        ' If nothing is picked, the record shown stays.
        If bRecSelected Then LoadData(0, Val(sValue))
    End Sub

    Public Sub GoDelete()
        Dim sMessage As String = "Are you sure, you want to delete it"
        ' The default button is No, so pressing Enter does not delete.
        If MsgBox(sMessage, vbInformation + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        objMenu.mnuID = Val(txtMnuID.Text)
        objMenu.DeleteMenu()
        ' The deleted ID and name are passed with status 1, as in GoBack; if that finds no row,
        ' LoadData with no arguments is used instead.
        If LoadData(1, Val(txtMnuID.Text), Trim(txtMnuName.Text)) = False Then LoadData()
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub GoClose()
        If iStatus <> 0 Then Exit Sub
        Me.Close()
    End Sub
#End Region

#Region "Data"
    ''' <summary>
    ''' The iStatus parameter hides the form's mode field, so this function never changes the mode.
    ''' It returns True only when a row was found; on Nothing or an empty table it returns False and
    ''' leaves every control as it was.
    ''' </summary>
    Private Function LoadData(Optional ByVal iStatus As Integer = 0, _
                            Optional ByVal iID As Integer = 0, _
                            Optional ByVal sMnuName As String = "") As Boolean
        Dim dt As DataTable = Nothing

        objCommon.Status = iStatus
        objCommon.ID = iID
        objCommon.SortFldValue = sMnuName
        objCommon.prjID = gProjectID
        objCommon.SQLQuery = ""

        dt = objCommon.GetData(gConnectionString)
        If dt Is Nothing Then Exit Function
        If dt.Rows.Count = 0 Then Exit Function
        LoadData = True
        txtMnuID.Text = Val(dt.Rows(0)("mnuID").ToString)
        txtMnuName.Text = dt.Rows(0)("mnuName").ToString
        txtMnuDesc.Text = dt.Rows(0)("mnuDesc").ToString
        ' Only the first letter of RPT_DE counts, in any case: "r..." shows Reporting and anything
        ' else shows Data Entry, but the table name is filled only for "D" and the report name
        ' only for "R".
        cmbRPTDE.Text = IIf(LeftString(dt.Rows(0)("RPT_DE").ToString.ToUpper, 1) = "R", "Reporting", "Data Entry")
        If LeftString(dt.Rows(0)("RPT_DE").ToString.ToUpper, 1) = "D" Then cmbTblDesc.Text = dt.Rows(0)("TBLDESC").ToString
        If LeftString(dt.Rows(0)("RPT_DE").ToString.ToUpper, 1) = "R" Then cmbRPTNAME.Text = dt.Rows(0)("RPTNAME").ToString
        ' SUB_YN is compared as text, so a stored "True" or "true" checks the box and anything
        ' else clears it.
        chkSubMnu.Checked = (dt.Rows(0)("SUB_YN").ToString.ToUpper = "TRUE")
        cmbParentMnu.Text = dt.Rows(0)("PMNU_NAME").ToString
    End Function
#End Region

#Region "Local subroutines"
    Private Sub txtMnuName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMnuName.Validating
        ' Checks run only in add or edit mode. The three checks are independent, so one entry can
        ' show more than one message.
        If iStatus = 0 Or bCancel = True Then Exit Sub
        If objCommon.CheckDuplicacy(gConnectionString, "tblMENUS", "mnuName", sender.TEXT) = True Then
            MsgBox("Duplicate Name", MsgBoxStyle.Information)
            e.Cancel = True
            txtMnuName.Focus()
        End If

        If sender.TEXT = "" And iStatus <> 0 = True Then
            MsgBox("Insert Name", MsgBoxStyle.Information)
            e.Cancel = True
            txtMnuName.Focus()
        End If
        ' The comparison ignores case, so "elviren" and "ElviRen" are both rejected.
        If sender.text.toupper = "ELVIREN" Then
            MsgBox("Insert another Name", MsgBoxStyle.Information)
            e.Cancel = True
            txtMnuName.Focus()
        End If
    End Sub

    Private Sub cmbRPTDE_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRPTDE.SelectedIndexChanged
        ' The first letter decides which list is shown: "Data Entry" shows the table list and
        ' "Reporting" shows the report list under the shared label.
        Select Case LeftString(cmbRPTDE.Text.ToUpper, 1)
            Case "D"
                lblRPTTBL.Text = "Table Name"
                cmbTblDesc.Visible = True
                cmbRPTNAME.Visible = False
            Case "R"
                lblRPTTBL.Text = "Report Name"
                cmbTblDesc.Visible = False
                cmbRPTNAME.Visible = True
        End Select
    End Sub

    Private Sub chkSubMnu_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSubMnu.CheckedChanged
        ' The parent-menu list and its label show only for sub-menus.
        cmbParentMnu.Visible = chkSubMnu.Checked
        Label3.Visible = chkSubMnu.Checked
    End Sub

    ''' <summary>
    ''' All three lists are limited to gProjectID and sorted by their display column, with the ID
    ''' column as the value that GoSave reads back.
    ''' </summary>
    Private Sub LoadCombo()
        objCommon.LoadCombo(gConnectionString, "SELECT TBLID,TBLDESC FROM tblTables WHERE prjID=" & gProjectID & " ORDER BY TBLDESC", cmbTblDesc, "TBLID", "TBLDESC")
        objCommon.LoadCombo(gConnectionString, "SELECT MNUID,MNUNAME FROM tblMenus WHERE prjID=" & gProjectID & " ORDER BY MNUNAME", cmbParentMnu, "MNUID", "MNUNAME")
        objCommon.LoadCombo(gConnectionString, "SELECT CRID,CR_NAME FROM tblCustomRPTs WHERE prjID=" & gProjectID & " ORDER BY CR_NAME", cmbRPTNAME, "CRID", "CR_NAME")
    End Sub

    Private Sub cmbParentMnu_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbParentMnu.LostFocus

    End Sub

    Private Sub cmbParentMnu_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbParentMnu.Move

    End Sub

    Private Sub cmbParentMnu_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbParentMnu.SelectedIndexChanged

    End Sub

    Private Sub txtMnuName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMnuName.TextChanged

    End Sub

    Private Sub cmbRPTNAME_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRPTNAME.DropDown
        ' The report list is queried again every time it opens, so it reflects the rows stored at
        ' that moment.
        objCommon.LoadCombo(gConnectionString, "SELECT CRID,CR_NAME FROM tblCustomRPTs WHERE prjID=" & gProjectID & " ORDER BY CR_NAME", cmbRPTNAME, "CRID", "CR_NAME")
    End Sub


#End Region

End Class
