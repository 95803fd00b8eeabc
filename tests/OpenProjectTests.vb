Imports System.Drawing
Imports System.Windows.Forms
Imports elbeZa.BusinessLayer
Imports elbeZa.DataLayer
Imports elviRen.modGlobal

''' <summary>
''' Project > Open on a project defined through the manage forms (see ProjectSetup): table Customer with a
''' field of each type (NAME not blank, COLOUR picking from list Colours), data entry menu Customers, report
''' Customer List on spCustomerReport and its reporting menu Customer Report under Reports. A database a test.
''' </summary>
Public Class OpenProjectTests
    Implements IDisposable
    Private Shared ReadOnly sRightColumns() As String = {"SHOW_YN", "ADD_YN", "EDIT_YN", "FIND_YN", "DELETE_YN", "FIRST_YN", "BACK_YN", "NEXT_YN", "LAST_YN"}
    Private ReadOnly m_TblID As Long
    Private ReadOnly m_DeMenuID As Long
    Private ReadOnly m_RptMenuID As Long
    ''' <summary>An exception of a shown form's event handler: WinForms would show it in a dialog no test can close.</summary>
    Private m_exThread As Exception

    Public Sub New()
        AddHandler Application.ThreadException, AddressOf OnThreadException
        OpenNewProject("open")
        Using frmL = LoadedForm(Of frmLists)()
            SaveList(frmL, "Colours", "User Defined", "Red" & vbCrLf & "Green" & vbCrLf & "Blue")
        End Using
        Using frmT = DefineCustomerTable()
            m_TblID = CLng(frmT.txtTblID.Text)
        End Using
        RunAsSqlEditor(REPORT_PROCEDURE)
        SaveCustomerReport(NewReportFile())
        Using frmM = LoadedForm(Of frmMenu)()
            m_DeMenuID = SaveMenu(frmM, "Customers", "Data Entry", "Customer")
            SaveMenu(frmM, "Reports", "Reporting", "Customer List")
            m_RptMenuID = SaveMenu(frmM, "Customer Report", "Reporting", "Customer List", "Reports")
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.ThreadException, AddressOf OnThreadException
        If m_exThread IsNot Nothing Then Throw New InvalidOperationException(m_exThread.Message, m_exThread)
    End Sub

    Private Sub OnThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        If m_exThread Is Nothing Then m_exThread = e.Exception
    End Sub

    <Fact>
    Public Sub Rights_MenusAndRecordButtonsFollowTheUsersRights_AdminHasAll()
        Dim lClerk = AddUser(gConnectionString, "clerk", "pw", False), lGuest = AddUser(gConnectionString, "guest", "pw", False)
        ' Users > Rights: the clerk may see the report menu; on Customers (not shown) add, first and next
        SaveRights(lClerk, m_RptMenuID, True, False, False, False, False, False, False, False, False)
        SaveRights(lClerk, m_DeMenuID, False, True, False, False, False, True, False, True, False)
        Assert.Equal({"Customers", "Reports>Customer Report", "Internal &Messaging", "&Close Project"}, MenuAs(CurrentUser.UID, True))
        ' a visible sub menu brings its parent
        Assert.Equal({"Reports>Customer Report", "Internal &Messaging", "&Close Project"}, MenuAs(lClerk, False))
        Assert.Equal({"Internal &Messaging", "&Close Project"}, MenuAs(lGuest, False))
        ' the record buttons frmDataEntry's Activated takes from UserRights
        Assert.Equal({False, True, False, False, False, True, False, True, False}, RightsOf(lClerk))
        Assert.Equal(Enumerable.Repeat(False, 9), RightsOf(lGuest))
        Assert.Equal(Enumerable.Repeat(True, 9), RightsOf(CurrentUser.UID))
    End Sub

    <Fact>
    Public Sub DataEntryForm_LoadControls_AnInputAFieldThenItsCaption_KeyHidden()
        Using frm = OpenDataEntry()
            Dim ctlInputs = frm.Controls.Cast(Of Control).Where(Function(c) Not TypeOf c Is Label AndAlso Not TypeOf c Is Button).OrderBy(Function(c) c.TabIndex).ToList
            Assert.Equal({"NAME", "QTY", "PRICE", "SINCE", "ACTIVE", "PHOTO", "COLOUR", "ID"}, ctlInputs.Select(Function(c) c.Tag.ToString))
            Assert.Equal({"TextBox", "TextBox", "TextBox", "DateTimePicker", "CheckBox", "PictureBox", "TextBox", "TextBox"}, ctlInputs.Select(Function(c) TypeName(c)))
            Assert.Equal({"Customer Name", "Quantity", "Price", "Customer Since", "Active", "Photo", "Colour", "ID"}, ctlInputs.Select(Function(c) frm.GetNextControl(c, True).Text))
            Assert.Equal({True, True, True, True, True, True, True, False}, ctlInputs.Select(Function(c) c.Visible))
            Assert.True(CType(ctlInputs(3), DateTimePicker).ShowCheckBox)
            ' the picture's caption keeps the chosen file (none yet); Browse follows it
            Dim lblPath = frm.GetNextControl(ctlInputs(5), True)
            Assert.Equal("", lblPath.Tag)
            Assert.Equal("&Browse...", frm.GetNextControl(lblPath, True).Text)
            ' the not-blank field is starred
            Assert.Equal("*", frm.GetNextControl(frm.GetNextControl(ctlInputs(0), True), True).Text)
            Assert.Equal("NAME", CallPrivate(frm, "FirstControl").Tag)
        End Using
    End Sub

    <Fact>
    Public Sub DataEntryForm_GoSave_InsertsWithUIDAndEDATE_ThenUpdates()
        Using frm = OpenDataEntry()
            frm.GoAdd()
            Input(frm, "NAME").Text = "Ann O'Neil"
            Input(frm, "QTY").Text = "5"
            Input(frm, "PRICE").Text = "2.5"
            CType(Input(frm, "SINCE"), DateTimePicker).Value = #1/31/2024#
            CType(Input(frm, "SINCE"), DateTimePicker).Checked = True
            CType(Input(frm, "ACTIVE"), CheckBox).Checked = True
            Input(frm, "COLOUR").Text = "Red"
            Assert.True(frm.GoSave())
            Dim drRow = Query("SELECT * FROM Customer").Rows.Cast(Of DataRow).Single
            Assert.Equal({"Ann O'Neil", "5", "2.5", "Red"}, {drRow("NAME"), drRow("QTY"), drRow("PRICE"), drRow("COLOUR")}.Select(Function(o) o.ToString))
            Assert.Equal(#1/31/2024#, CDate(drRow("SINCE")).Date)
            Assert.Equal(True, drRow("ACTIVE"))
            Assert.Equal(CurrentUser.UID, CLng(drRow("UID")))
            Assert.Equal(Today, CDate(drRow("EDATE")).Date)
            ' the form shows the new row with its key
            Assert.Equal(drRow("ID").ToString, Input(frm, "ID").Text)

            ' Edit (the mode GoEdit sets) and Save: the same row changes
            SetPrivate(frm, "iStatus", 2)
            Input(frm, "QTY").Text = "7"
            Assert.True(frm.GoSave())
            Assert.Equal("7", Query("SELECT QTY FROM Customer").Rows.Cast(Of DataRow).Single()(0).ToString)

            ' Add, then Cancel: the record shown before comes back, not the first one
            AddCustomer("Aaron", 1, False)
            frm.GoAdd()
            frm.GoCancel()
            Assert.Equal({drRow("ID").ToString, "Ann O'Neil"}, {Input(frm, "ID").Text, Input(frm, "NAME").Text})
        End Using
    End Sub

    <Fact>
    Public Sub DataEntryForm_PictureField_StoredThenShownAgain()
        Dim sImage = Path.Combine(Path.GetTempPath(), "elviRen-" & Guid.NewGuid().ToString("N") & ".png")
        Using bmp As New Bitmap(4, 4)
            bmp.Save(sImage, Imaging.ImageFormat.Png)
        End Using
        Using frm = OpenDataEntry()
            frm.GoAdd()
            Input(frm, "NAME").Text = "Ann"
            ' what Browse leaves after a picture is chosen
            frm.GetNextControl(Input(frm, "PHOTO"), True).Tag = sImage
            Assert.True(frm.GoSave())
            Assert.Equal(File.ReadAllBytes(sImage), Query("SELECT IMG_DATA FROM TBLIMAGES WHERE FLD_NAME = 'NAME' AND FLD_VALUE = 'Ann' AND UPD_FLD = 'PHOTO'").Rows(0)(0))
            Assert.NotNull(CType(Input(frm, "PHOTO"), PictureBox).BackgroundImage)

            ' Another row loaded (Last), edited and saved without a picture gets none; one chosen while editing is its own
            AddCustomer("Bob", 1, False)
            frm.GoLast()
            SetPrivate(frm, "iStatus", 2)
            Assert.True(frm.GoSave())
            Assert.Equal(0, Query("SELECT * FROM TBLIMAGES WHERE FLD_VALUE = 'Bob'").Rows.Count)
            SetPrivate(frm, "iStatus", 2)
            frm.GetNextControl(Input(frm, "PHOTO"), True).Tag = sImage
            Assert.True(frm.GoSave())
            Assert.Equal(1, Query("SELECT * FROM TBLIMAGES WHERE FLD_VALUE = 'Bob'").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PickList_ValueExistAndHelpList_AsTheFieldAsksForThem()
        ' CTLValidating for COLOUR: list name and type upper-cased, then the list frmHelp shows for an unlisted value
        Assert.Equal("YES", ValueExist("COLOURS", "green"))
        Assert.Equal("NO", ValueExist("COLOURS", "Pink"))
        Assert.Equal({"Red", "Green", "Blue"}, HelpList("COLOURS", "U"))
        ' a Database list on the table
        AddCustomer("Ann", 5, True)
        Using frmL = LoadedForm(Of frmLists)()
            frmL.GoAdd()
            frmL.txtLISTNAME.Text = "Customer Names"
            frmL.cmbTBLDESC.Text = "Customer"
            Assert.True(frmL.GoSave())
        End Using
        Assert.Equal("YES", ValueExist("CUSTOMER NAMES", "Ann"))
        Assert.Equal("NO", ValueExist("CUSTOMER NAMES", "Bob"))
        Assert.Equal({"Ann"}, HelpList("CUSTOMER NAMES", "D"))
    End Sub

    <Fact>
    Public Sub ReportOptions_AControlAParameter_ReportRunsWithTheirValues()
        AddCustomer("Ann", 5, True)
        AddCustomer("Bob", 1, True)
        AddCustomer("Cid", 9, False)
        Using frm As New frmListOption
            ' frmListOption.ShowForm: the menu's parameters, then the option controls
            Dim dtPRM As DataTable = CallPrivate(frm, "GetSqlData", "EXEC spGetMnuParameters @MenuID", New SqlParameter() {New SqlParameter("@MenuID", CStr(m_RptMenuID))})
            Dim objCommon As New Common
            objCommon.LoadOptionControls(gConnectionString, frm, CStr(m_RptMenuID))
            Dim ctlInputs = frm.pnlPanel.Controls.Cast(Of Control).Where(Function(c) Not TypeOf c Is Label).OrderBy(Function(c) c.TabIndex).ToList
            Assert.Equal({"@m_ACTIVE", "@m_MIN_QTY", "@m_NAME", "@m_SINCE"}, ctlInputs.Select(Function(c) c.Tag.ToString))
            Assert.Equal({"CheckBox", "TextBox", "TextBox", "DateTimePicker"}, ctlInputs.Select(Function(c) TypeName(c)))
            Assert.Equal({"ACTIVE", "MIN QTY", "NAME", "SINCE"}, ctlInputs.Select(Function(c) frm.pnlPanel.GetNextControl(c, True).Text))
            ' OK: active ones with at least 2, any name (blank is not sent), since today or earlier
            CType(ctlInputs(0), CheckBox).Checked = True
            ctlInputs(1).Text = "2"
            Dim dtReport = RunReport(frm, dtPRM)
            Assert.Equal({"Ann"}, dtReport.Rows.Cast(Of DataRow).Select(Function(r) r("NAME").ToString))
        End Using
    End Sub

    ''' <summary>
    ''' frmDataEntry as the Customers menu opens it (frmMain.MenuClick, ShowForm), shown on its own instead of inside
    ''' frmMain: Show runs its Load (the table's fields), then ShowForm's LoadControls and its key and first controls.
    ''' </summary>
    Private Function OpenDataEntry() As frmDataEntry
        Dim frm As New frmDataEntry
        SetPrivate(frm, "m_TBLID", m_TblID)
        SetPrivate(frm, "m_MNUID", CInt(m_DeMenuID))
        frm.Show()
        Dim objCommon As Common = GetPrivate(frm, "objCommon")
        objCommon.tblID = m_TblID
        objCommon.LoadControls(gConnectionString, frm, RegistrationDetails.LastDate)
        SetPrivate(frm, "IdCTL", CallPrivate(frm, "IdControl"))
        SetPrivate(frm, "FirstCTL", CallPrivate(frm, "FirstControl"))
        Return frm
    End Function

    Private Function Input(ByVal frm As Form, ByVal sTag As String) As Control
        Return frm.Controls.Cast(Of Control).First(Function(c) Not TypeOf c Is Label AndAlso Not TypeOf c Is Button AndAlso CStr(c.Tag) = sTag)
    End Function

    ''' <summary>A row as frmDataEntry.GoSave writes it.</summary>
    Private Sub AddCustomer(ByVal sName As String, ByVal lQty As Long, ByVal bActive As Boolean)
        Dim objDataEntry As New DataEntry With {.ConnectionString = gConnectionString,
            .SaveSQLString = "INSERT INTO CUSTOMER (NAME,QTY,PRICE,SINCE,ACTIVE,COLOUR,UID) VALUES ('" & sName & "'," & lQty & ",1.5,'2024-01-31'," & If(bActive, 1, 0) & ",'Red',1)"}
        objDataEntry.SaveDataEntry()
    End Sub

    ''' <summary>Users > Rights saving one menu's row (frmRights.SaveRights): SHOW, ADD, EDIT, FIND, DELETE, FIRST, BACK, NEXT, LAST.</summary>
    Private Sub SaveRights(ByVal lUID As Long, ByVal lMnuID As Long, ByVal ParamArray bRights() As Boolean)
        Dim lstParam As New List(Of SqlParameter) From {New SqlParameter("@m_UID", lUID), New SqlParameter("@m_PRJID", gProjectID), New SqlParameter("@m_MNUID", lMnuID)}
        For i = 0 To 8
            lstParam.Add(New SqlParameter("@m_" & sRightColumns(i), bRights(i)))
        Next
        Call New Common().GetHelpData(gConnectionString, "spUpdateRights", lstParam.ToArray)
    End Sub

    ''' <summary>The generated menu as frmMain's Open builds it for user lUID; a menu with sub menus as "menu>sub,...".</summary>
    Private Function MenuAs(ByVal lUID As Long, ByVal bAdmin As Boolean) As String()
        Using frm As New frmMain
            Dim objCommon As New Common With {.IsAdmin = bAdmin}
            Dim mnuDynamic As New MainMenu
            objCommon.LoadMenu(gConnectionString, mnuDynamic, gProjectID, frm, False, lUID)
            Assert.Same(mnuDynamic, frm.Menu)
            Return mnuDynamic.MenuItems.Cast(Of MenuItem).Select(Function(m) If(m.MenuItems.Count = 0, m.Text,
                m.Text & ">" & String.Join(",", m.MenuItems.Cast(Of MenuItem).Select(Function(s) s.Text)))).ToArray
        End Using
    End Function

    ''' <summary>The rights frmDataEntry's Activated reads for user lUID on the Customers menu.</summary>
    Private Function RightsOf(ByVal lUID As Long) As Boolean()
        Dim objDataEntry As New DataEntry With {.ConnectionString = gConnectionString, .UID = lUID, .ProjectID = gProjectID, .MNUID = CInt(m_DeMenuID)}
        Dim dtDTL = objDataEntry.UserRights
        Return sRightColumns.Select(Function(c) dtDTL.Rows(0)(c).ToString.ToUpper = "TRUE").ToArray
    End Function

    ''' <summary>spGetValueExist as frmDataEntry.CTLValidating sends it for a Text field.</summary>
    Private Function ValueExist(ByVal sList As String, ByVal sValue As String) As String
        Return Query("EXEC spGetValueExist @m_LIST_NAME='" & sList & "',@m_DATA_VALUE='" & sValue.Trim.Replace("'", "''") & "',@m_DATA_TYPE='TEXT'").Rows(0)("VAL_EXIST").ToString.ToUpper
    End Function

    ''' <summary>spGetHelpSQL's text, upper-cased and run through spRunQuery as frmHelp runs it: the first column.</summary>
    Private Function HelpList(ByVal sList As String, ByVal sFrom As String) As String()
        Dim dtH = Query("EXEC spGetHelpSQL @m_LIST_NAME='" & sList & "'")
        Assert.Equal(sFrom, dtH.Rows(0)("LIST_FROM").ToString.ToUpper)
        Dim prmCMD = {New SqlParameter("@m_SQL", dtH.Rows(0)("HLP_SQL").ToString.ToUpper)}
        Return New Common().GetHelpData(gConnectionString, "spRunQuery", prmCMD).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray
    End Function

    ''' <summary>frmShowReports.ShowForm's run of the report procedure: a parameter an option control, named by its Tag.</summary>
    Private Function RunReport(ByVal frm As frmListOption, ByVal dtPRM As DataTable) As DataTable
        Dim Param() As SqlParameter = Nothing
        Dim iPrm As Integer
        Dim objValue As Object
        For Each ctl As Object In frm.pnlPanel.Controls
            If Not (TypeOf ctl Is TextBox Or TypeOf ctl Is ComboBox Or TypeOf ctl Is DateTimePicker Or TypeOf ctl Is CheckBox) Then Continue For
            objValue = Nothing
            Select Case dtPRM.Select("PRM_NAME = '" & ctl.Tag & "'")(0)("PRM_TYPE").ToString.ToUpper
                Case "DECIMAL", "NUMBER"
                    If Val(ctl.TEXT) <> 0 Then objValue = Val(ctl.TEXT)
                Case "TEXT"
                    If ctl.TEXT.TRIM() <> "" Then objValue = ctl.TEXT
                Case "DATETIME"
                    If IsDate(ctl.VALUE) Then objValue = Format(ctl.VALUE, "yyyy-MM-dd")
                Case "YES/NO"
                    objValue = IIf(ctl.CHECKED, 1, 0)
            End Select
            If objValue Is Nothing Then Continue For
            ReDim Preserve Param(iPrm)
            Param(iPrm) = New SqlParameter(ctl.Tag.ToString, objValue)
            iPrm = iPrm + 1
        Next
        Return New DAL().GenerateDataTable(gConnectionString, dtPRM.Rows(0)("SP_NAME").ToString.Trim, CommandType.StoredProcedure, Param)
    End Function
End Class
