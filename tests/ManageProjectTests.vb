Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports elbeZa.BusinessLayer
Imports elbeZa.DataLayer
Imports elviRen.modGlobal

''' <summary>
''' Shared by the manage- and open-project tests: a system database with a project open, private members the
''' program reaches through form events, and definitions made through the manage forms as a user makes them
''' (Load, GoAdd, the controls, GoSave). These forms are not shown, so no Validating handler (message box) runs.
''' </summary>
Friend Module ProjectSetup

    ''' <summary>The report procedure, one statement a line ending with ";", as typed into frmSQL.</summary>
    Public Const REPORT_PROCEDURE As String = "CREATE PROCEDURE [dbo].[spCustomerReport]" & vbCrLf &
        vbTab & "@m_MIN_QTY bigint = 0, @m_NAME varchar(100) = '', @m_ACTIVE bit = 0, @m_SINCE datetime = NULL" & vbCrLf & "AS" & vbCrLf &
        vbTab & "SELECT NAME, QTY FROM Customer WHERE QTY >= @m_MIN_QTY AND (@m_NAME = '' OR CHARINDEX(@m_NAME, NAME) > 0)" &
        " AND ACTIVE = @m_ACTIVE AND (@m_SINCE IS NULL OR SINCE <= @m_SINCE) ORDER BY NAME;"

    ''' <summary>A new system database with project sPrefix open (gProjectID) and an administrator logged in.</summary>
    Public Function OpenNewProject(ByVal sPrefix As String) As String
        Dim sCS = NewSystemDatabase(sPrefix)
        UseDatabase(sCS)
        Dim objProject As New Project With {.ConnectionString = sCS, .prjDesc = sPrefix}
        gProjectID = CLng(objProject.SaveProject().Rows(0)("ID"))
        CurrentUser = New tUser With {.UID = AddUser(sCS, "admin", "pw", True), .UserName = "admin", .IsAdmin = True}
        Return sCS
    End Function

    ''' <summary>Calls a form's private member, e.g. an event handler.</summary>
    Public Function CallPrivate(ByVal objTarget As Object, ByVal sName As String, ByVal ParamArray objArgs() As Object) As Object
        Return objTarget.GetType.GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objTarget, objArgs)
    End Function

    ''' <summary>A form's private field.</summary>
    Public Function GetPrivate(ByVal objTarget As Object, ByVal sName As String) As Object
        Return objTarget.GetType.GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objTarget)
    End Function

    ''' <summary>Sets a form's private field.</summary>
    Public Sub SetPrivate(ByVal objTarget As Object, ByVal sName As String, ByVal objValue As Object)
        objTarget.GetType.GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(objTarget, objValue)
    End Sub

    ''' <summary>A manage form after its own Load handler (what ShowMdiChild's Show runs first).</summary>
    Public Function LoadedForm(Of T As {Form, New})() As T
        Dim frm As New T
        CallPrivate(frm, GetType(T).Name & "_Load", frm, EventArgs.Empty)
        Return frm
    End Function

    ''' <summary>Runs sSQL as frmSQL does after its check: the trimmed text on a connection of its own.</summary>
    Public Sub RunAsSqlEditor(ByVal sSQL As String)
        Using dbConn As New SqlConnection(gConnectionString), cmd As New SqlCommand(sSQL.Trim, dbConn)
            dbConn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Fills frmTable's field panel and presses Add Field.</summary>
    Public Sub AddField(ByVal frm As frmTable, ByVal sName As String, ByVal sDesc As String, ByVal sType As String,
                        Optional ByVal bNBlank As Boolean = False, Optional ByVal sList As String = "")
        frm.txtFldName.Text = sName
        frm.txtFldDesc.Text = sDesc
        frm.cmbDataType.Text = sType
        frm.chkNBlankYN.Checked = bNBlank
        frm.chkPickYN.Checked = (sList <> "")
        If sList <> "" Then frm.cmbLISTNAME.Text = sList
        CallPrivate(frm, "cmdOK_Click", frm.cmdOK, EventArgs.Empty)
    End Sub

    ''' <summary>Table Customer, a field of each type (COLOUR picks from list Colours), saved through frmTable; the form stays open.</summary>
    Public Function DefineCustomerTable() As frmTable
        Dim frm = LoadedForm(Of frmTable)()
        frm.GoAdd()
        frm.txtTblDesc.Text = "Customer"
        AddField(frm, "NAME", "Customer Name", "Text", bNBlank:=True)
        AddField(frm, "QTY", "Quantity", "Number")
        AddField(frm, "PRICE", "Price", "Decimal")
        AddField(frm, "SINCE", "Customer Since", "DateTime")
        AddField(frm, "ACTIVE", "Active", "Yes/No")
        AddField(frm, "PHOTO", "Photo", "Image")
        AddField(frm, "COLOUR", "Colour", "Text", sList:="Colours")
        Assert.True(frm.GoSave())
        Return frm
    End Function

    ''' <summary>A list saved through frmLists: sFrom "User Defined" takes sText as its lines, "SQL Query" as its query.</summary>
    Public Sub SaveList(ByVal frm As frmLists, ByVal sName As String, ByVal sFrom As String, ByVal sText As String, Optional ByVal sRetField As String = "")
        frm.GoAdd()
        frm.txtLISTNAME.Text = sName
        frm.cmbLISTFROM.Text = sFrom
        If sFrom = "User Defined" Then frm.txtUDLIST.Text = sText
        If sFrom = "SQL Query" Then
            frm.txtSQL.Text = sText
            frm.txtSTBLDESC.Text = "Customer"
            frm.txtSRETFIELD.Text = sRetField
        End If
        Assert.True(frm.GoSave())
    End Sub

    ''' <summary>A menu saved through frmMenu: kind "Data Entry" on table sOn or "Reporting" on report sOn; returns its MNUID.</summary>
    Public Function SaveMenu(ByVal frm As frmMenu, ByVal sName As String, ByVal sKind As String, ByVal sOn As String, Optional ByVal sParent As String = "") As Long
        frm.GoAdd()
        frm.txtMnuName.Text = sName
        frm.cmbRPTDE.Text = sKind
        If sKind = "Data Entry" Then frm.cmbTblDesc.Text = sOn Else frm.cmbRPTNAME.Text = sOn
        frm.chkSubMnu.Checked = (sParent <> "")
        If sParent <> "" Then frm.cmbParentMnu.Text = sParent
        Assert.True(frm.GoSave())
        Return CLng(frm.txtMnuID.Text)
    End Function

    ''' <summary>
    ''' Report "Customer List" on spCustomerReport saved as frmCustomRPT.GoSave saves it: the parameter rows its
    ''' procedure pick fills from sys.parameters (the date one made DateTime, as Update does), PrepareXML, the
    ''' chosen .rpt file's bytes (Data2Binary) and CustomRPT.SaveCustomRPT. Returns the CRID.
    ''' </summary>
    Public Function SaveCustomerReport(ByVal sRptFile As String) As Long
        Dim dtPrm = Query("SELECT O.NAME[SP_NAME],P.NAME[PRM_NAME],(CASE WHEN UPPER(T.NAME) LIKE '%INT' THEN 'Number' WHEN UPPER(T.NAME) = 'BIT' THEN 'Yes/No' ELSE 'Text' END)" &
            "[DATA_TYPE],REPLACE(REPLACE(P.NAME,'@m_',''),'_',' ')[PRM_DESC] FROM SYS.PARAMETERS P INNER JOIN SYS.OBJECTS O ON O.[OBJECT_ID]=P.[OBJECT_ID] " &
            "INNER JOIN SYS.TYPES T ON T.SYSTEM_TYPE_ID=P.SYSTEM_TYPE_ID WHERE O.NAME='spCustomerReport' ORDER BY P.NAME")
        Dim arrData(dtPrm.Rows.Count - 1, 5) As String
        For i = 0 To dtPrm.Rows.Count - 1
            arrData(i, 0) = "0"
            arrData(i, 1) = dtPrm.Rows(i)("PRM_NAME").ToString
            arrData(i, 2) = If(arrData(i, 1) = "@m_SINCE", "DateTime", dtPrm.Rows(i)("DATA_TYPE").ToString)
            arrData(i, 3) = dtPrm.Rows(i)("PRM_DESC").ToString
            arrData(i, 4) = "0"
            arrData(i, 5) = ""
        Next
        Dim objCustomRPT As New CustomRPT With {.ConnectionString = gConnectionString, .CRName = "Customer List", .SPName = "spCustomerReport", .prjID = gProjectID,
            .XMLString = PrepareXML({"ID", "PRM_NAME", "PRM_TYPE", "PRM_DESC", "PICK_YN", "LIST_NAME"}, arrData, "CustomRPTs"),
            .RPTName = sRptFile, .CRSource = Data2Binary(sRptFile)}
        Return CLng(objCustomRPT.SaveCustomRPT().Rows(0)("ID"))
    End Function

    ''' <summary>A stand-in .rpt file: a few bytes, zero and 255 among them.</summary>
    Public Function NewReportFile() As String
        Dim sFile = Path.Combine(Path.GetTempPath(), "elviRen-" & Guid.NewGuid().ToString("N") & ".rpt")
        File.WriteAllBytes(sFile, New Byte() {0, 1, 2, 127, 128, 255, 13, 10})
        Return sFile
    End Function

    ''' <summary>The rows of a SQL text run as the forms run theirs (Common.GetData through spRunQuery).</summary>
    Public Function Query(ByVal sSQL As String) As DataTable
        Dim objCommon As New Common With {.SQLQuery = sSQL}
        Return objCommon.GetData(gConnectionString)
    End Function
End Module

''' <summary>
''' Project > Manage. Tables, lists, menus, custom reports and the SQL editor through their forms' own
''' Load, GoAdd and GoSave, which call Table.SaveTable, Lists.SaveLists / DISFieldsData, Menu.SaveMenu /
''' LoadMenuFromMenu and CustomRPT.SaveCustomRPT; then the refusals that rest on the business layer.
''' </summary>
Public Class ManageProjectTests

    <Fact>
    Public Sub Table_SaveCreatesTableWithItsFields_EditAddsColumn()
        OpenNewProject("tbl")
        Using frmL = LoadedForm(Of frmLists)()
            SaveList(frmL, "Colours", "User Defined", "Red" & vbCrLf & "Green")
        End Using
        Using frm = DefineCustomerTable()
            Dim lTblID = CLng(frm.txtTblID.Text)
            Assert.Equal({"ID", "NAME", "QTY", "PRICE", "SINCE", "ACTIVE", "PHOTO", "COLOUR", "EDATE", "UID"}, ColumnsOf("Customer"))
            Dim dtFields = Query("EXEC spGetTblFields @m_tblID = " & lTblID)
            Assert.Equal({"Text", "Number", "Decimal", "DateTime", "Yes/No", "Image", "Text"}, dtFields.Rows.Cast(Of DataRow).Select(Function(r) r("DATA_TYPE").ToString))
            Assert.Equal(True, dtFields.Rows(0)("NBLANK_YN"))
            Assert.Equal("Customer Name", dtFields.Rows(0)("FLD_DESC"))
            Assert.Equal(True, dtFields.Rows(6)("PICK_YN"))
            Assert.Equal("Colours", dtFields.Rows(6)("LIST_NAME"))
            ' reloaded with the stored keys, so the next save alters these fields instead of adding them again
            Assert.DoesNotContain("0", frm.lvFLD.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

            frm.GoEdit()
            AddField(frm, "NOTE", "Note 5"" & <more>", "Text")
            Assert.True(frm.GoSave())
            Assert.Equal("NOTE", ColumnsOf("Customer")(10))
            Assert.Equal(8, Query("EXEC spGetTblFields @m_tblID = " & lTblID).Rows.Count)
            ' The fields' XML stays well formed whatever a description holds, which comes back as typed
            XDocument.Parse(CType(GetPrivate(frm, "objTable"), Table).XMLString)
            Assert.Equal("Note 5"" & <more>", Query("EXEC spGetTblFields @m_tblID = " & lTblID).Rows(7)("FLD_DESC"))
        End Using
    End Sub

    <Fact>
    Public Sub Lists_DatabaseUserDefinedAndSqlQuery_SaveAndLoadBack()
        OpenNewProject("lst")
        Using frmL = LoadedForm(Of frmLists)()
            SaveList(frmL, "Colours", "User Defined", "Red" & vbCrLf & "Green" & vbCrLf & "Blue")
            Assert.Equal("Red" & vbCrLf & "Green" & vbCrLf & "Blue", frmL.txtUDLIST.Text)
            Assert.Equal({"Red", "Green", "Blue"}, Query("SELECT UDL_VALUE FROM tblListValues ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        End Using
        DefineCustomerTable().Dispose()
        Using frmL = LoadedForm(Of frmLists)()
            ' Database: picking the table lists its fields (DISFieldsData), the first is the return field
            frmL.GoAdd()
            frmL.txtLISTNAME.Text = "Customers"
            frmL.cmbTBLDESC.Text = "Customer"
            Assert.Equal({"NAME", "QTY", "PRICE", "SINCE", "ACTIVE", "COLOUR"}, frmL.lvDISFIELDS.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Assert.Equal("NAME", frmL.txtRETFIELD.Text)
            frmL.lvDISFIELDS.Items(0).Checked = True
            frmL.lvDISFIELDS.Items(1).Checked = True
            Assert.True(frmL.GoSave())
            ' browsing shows only the ticked display fields
            Assert.Equal("Database", frmL.cmbLISTFROM.Text)
            Assert.Equal({"NAME", "QTY"}, frmL.lvDISFIELDS.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

            SaveList(frmL, "Big Buyers", "SQL Query", "SELECT NAME, QTY FROM Customer WHERE QTY > 10", "NAME")
            Assert.Equal("SQL Query", frmL.cmbLISTFROM.Text)
            Assert.Equal("SELECT NAME, QTY FROM Customer WHERE QTY > 10", frmL.txtSQL.Text)
            Assert.Equal("NAME", frmL.txtSRETFIELD.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Menus_DataEntryReportingAndSubMenu_SaveLoadBackAndPreview()
        OpenNewProject("mnu")
        DefineCustomerTable().Dispose()
        RunAsSqlEditor(REPORT_PROCEDURE)
        SaveCustomerReport(NewReportFile())
        Using frm = LoadedForm(Of frmMenu)()
            SaveMenu(frm, "Customers", "Data Entry", "Customer")
            SaveMenu(frm, "Reports", "Reporting", "Customer List")
            Dim lSub = SaveMenu(frm, "Customer Report", "Reporting", "Customer List", "Reports")
            ' loaded back from vwMenus
            Assert.Equal("Customer Report", frm.txtMnuName.Text)
            Assert.Equal("Reporting", frm.cmbRPTDE.Text)
            Assert.Equal("Customer List", frm.cmbRPTNAME.Text)
            Assert.True(frm.chkSubMnu.Checked)
            Assert.Equal("Reports", frm.cmbParentMnu.Text)
            ' the preview menu on the form: the menus, the sub menu under its parent, messaging and close
            Dim mnuItems = frm.Menu.MenuItems.Cast(Of MenuItem).ToList
            Assert.Equal({"Customers", "Reports", "Internal &Messaging", "&Close Project"}, mnuItems.Select(Function(m) m.Text))
            Assert.Equal("Customer Report", mnuItems(1).MenuItems(0).Text)
            Assert.Equal(CStr(lSub), mnuItems(1).MenuItems(0).Tag)
        End Using
    End Sub

    <Fact>
    Public Sub SqlEditor_ProcedureAndView_ListedAsCustomReportsQueryThem()
        OpenNewProject("sql")
        RunAsSqlEditor(REPORT_PROCEDURE)
        RunAsSqlEditor("CREATE VIEW [dbo].[vwProjectNames] AS SELECT prjDesc FROM tblProjects")
        Assert.Equal("sql", Query("SELECT prjDesc FROM vwProjectNames").Rows(0)(0))
        Assert.Equal("V", Query("SELECT type FROM sys.objects WHERE name = 'vwProjectNames'").Rows(0)(0).ToString.Trim)
        ' a failing statement comes back with the server's message, which frmSQL shows
        Dim ex = Assert.Throws(Of SqlException)(Sub() RunAsSqlEditor(REPORT_PROCEDURE))
        Assert.NotEmpty(ex.Message)
        ' frmSQL's Execute runs a statement once, closing runs nothing again, and a failed one is not OKed
        Dim bOK As Boolean
        Assert.Equal({"Command executed sucessfully"}, ExecuteInSqlEditor("CREATE VIEW [dbo].[vwTableNames] AS SELECT tblDesc FROM tblTables", bOK))
        Assert.True(bOK)
        Assert.NotEqual("Command executed sucessfully", ExecuteInSqlEditor(REPORT_PROCEDURE, bOK).Single)
        Assert.False(bOK)
        Using frm = LoadedForm(Of frmCustomRPT)()
            ' Add New offers the user's procedures only, and the first fills the parameter list from sys.parameters
            frm.GoAdd()
            Assert.Equal({"spCustomerReport"}, frm.cmbSPNAME.Items.Cast(Of DataRowView).Select(Function(r) r("SP_NAME").ToString))
            Assert.Equal({"0|@m_ACTIVE|Yes/No|ACTIVE", "0|@m_MIN_QTY|Number|MIN QTY", "0|@m_NAME|Text|NAME", "0|@m_SINCE|Text|SINCE"},
                         frm.lvPRM.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(4).Select(Function(s) s.Text))))
            ' Delete and Edit with no row selected change nothing; a name typed and OKed is added as a new row
            CallPrivate(frm, "cmdDelete_Click", frm.cmdDelete, EventArgs.Empty)
            frm.txtPRMNAME.Text = "@m_EXTRA"
            CallPrivate(frm, "cmdEdit_Click", frm.cmdEdit, EventArgs.Empty)
            CallPrivate(frm, "cmdOK_Click", frm.cmdOK, EventArgs.Empty)
            Assert.Equal({"@m_ACTIVE", "@m_MIN_QTY", "@m_NAME", "@m_SINCE", "@m_EXTRA"}, frm.lvPRM.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        End Using
    End Sub

    <Fact>
    Public Sub CustomReport_SavedWithParametersAndFile_LoadsBackAndExports()
        OpenNewProject("crpt")
        RunAsSqlEditor(REPORT_PROCEDURE)
        Dim sRpt = NewReportFile()
        Dim lCRID = SaveCustomerReport(sRpt)
        Dim dtPrm = Query("EXEC spGetCRParameters @m_CRID = " & lCRID)
        Assert.Equal({"@m_ACTIVE:Yes/No", "@m_MIN_QTY:Number", "@m_NAME:Text", "@m_SINCE:DateTime"}, dtPrm.Rows.Cast(Of DataRow).Select(Function(r) r("PRM_NAME") & ":" & r("PRM_TYPE")))
        Assert.Equal("MIN QTY", dtPrm.Rows(1)("PRM_DESC"))
        ' frmCustomRPT loads it back (its first report), and Export writes the stored bytes
        Using frm = LoadedForm(Of frmCustomRPT)()
            Assert.Equal(CStr(lCRID), frm.txtCRID.Text)
            Assert.Equal("Customer List", frm.txtCRNAME.Text)
            Assert.Equal(sRpt, frm.txtRPTName.Text)
            Assert.Equal({"@m_ACTIVE", "@m_MIN_QTY", "@m_NAME", "@m_SINCE"}, frm.lvPRM.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
            Dim sOut = sRpt & ".out"
            Binary2Data(sOut, GetPrivate(frm, "objCRSource"))
            Assert.Equal(File.ReadAllBytes(sRpt), File.ReadAllBytes(sOut))
        End Using
    End Sub

    <Fact>
    Public Sub Refusals_DuplicateTableReportAndNames()
        Dim sCS = OpenNewProject("dup")
        DefineCustomerTable().Dispose()
        RunAsSqlEditor(REPORT_PROCEDURE)
        SaveCustomerReport(NewReportFile())
        Dim objTable As New Table
        Assert.True(objTable.TableDuplicacy(sCS, "customer"))
        Assert.True(objTable.TableDuplicacy(sCS, "spGetData"))
        Assert.True(objTable.TableDuplicacy(sCS, "vwMenus"))
        Assert.False(objTable.TableDuplicacy(sCS, "Supplier"))
        Dim objCustomRPT As New CustomRPT
        Assert.True(objCustomRPT.CustomRPTDuplicacy(sCS, "CUSTOMER LIST"))
        Assert.False(objCustomRPT.CustomRPTDuplicacy(sCS, "Other List"))
        ' as frmCustomRPT and frmUser ask: names and values without case
        Dim objCommon As New Common
        Assert.True(objCommon.CheckDuplicacy(sCS, "TBLCUSTOMRPTS", "cr_name", "customer list"))
        Assert.True(objCommon.CheckDuplicacy(sCS, "tblUsers", "USER_NAME", "Admin"))
        Assert.False(objCommon.CheckDuplicacy(sCS, "tblUsers", "USER_NAME", "Admin2"))
    End Sub

    ''' <summary>
    ''' frmTable's field buttons and keys with no row selected change nothing, and Cancel in the
    ''' expression editor (frmTXT, as the Validation button opens it) leaves the field's text as it was.
    ''' </summary>
    <Fact>
    Public Sub TableForm_NoFieldSelected_EditorCancelled_FieldsStay()
        OpenNewProject("tblsel")
        Using frm = LoadedForm(Of frmTable)()
            frm.GoAdd()
            frm.txtTblDesc.Text = "Customer"
            AddField(frm, "NAME", "Name", "Text")
            AddField(frm, "QTY", "Quantity", "Number")
            For Each sHandler In {"cmdDelete_Click", "cmdUp_Click", "cmdDown_Click"}
                CallPrivate(frm, sHandler, frm, EventArgs.Empty)
            Next
            CallPrivate(frm, "lvFLD_KeyUp", frm.lvFLD, New KeyEventArgs(Keys.Tab))
            ' Edit Field with no row selected leaves Add Field as it was
            frm.txtFldName.Text = "PRICE"
            CallPrivate(frm, "cmdEdit_Click", frm.cmdEdit, EventArgs.Empty)
            CallPrivate(frm, "cmdOK_Click", frm.cmdOK, EventArgs.Empty)
            Assert.Equal({"NAME", "QTY", "PRICE"}, frm.lvFLD.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        End Using
        Dim sValidation = "0SELECT 1", bOK As Boolean = True
        Using frmT As New frmTXT
            WhileShown(frmT, Sub() frmT.ShowForm(sValidation, "Validation", 1, bOK, "NAME,QTY"),
                       Sub()
                           frmT.txtTXT.Text = "SELECT 2"
                           CallPrivate(frmT, "cmdCancel_Click", frmT.cmdCancel, EventArgs.Empty)
                       End Sub)
        End Using
        Assert.False(bOK)
        Assert.Equal("0SELECT 1", sValidation)
    End Sub

    ''' <summary>frmSQL shown through its ShowForm, sSQL typed and Execute pressed; returns the messages shown.</summary>
    Private Function ExecuteInSqlEditor(ByVal sSQL As String, ByRef bOK As Boolean) As List(Of String)
        Dim bShownOK As Boolean
        Using frm As New frmSQL
            ExecuteInSqlEditor = ClosingMessageBoxes(Sub() WhileShown(frm, Sub() frm.ShowForm("", "D", 1, bShownOK, ""),
                                                                      Sub()
                                                                          frm.txtTXT.Text = sSQL
                                                                          CallPrivate(frm, "cmdOK_Click", frm.cmdOK, EventArgs.Empty)
                                                                      End Sub))
        End Using
        bOK = bShownOK
    End Function

    ''' <summary>The column names of a user table, in table order.</summary>
    Private Function ColumnsOf(ByVal sTable As String) As String()
        Return New DAL().GenerateDataTable(gConnectionString, "SELECT * FROM [" & sTable & "]", CommandType.Text).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray
    End Function
End Class
