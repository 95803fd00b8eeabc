Imports System.Windows.Forms
Imports elbeZa.BusinessLayer

''' <summary>
''' Projects saved, navigated and deleted as frmProject does it (Project, Common.GetData),
''' and the project menu that frmMain builds with Common.LoadMenu.
''' </summary>
Public Class ProjectMenuTests

    Private Function SaveProject(ByVal sCS As String, ByVal sDesc As String, Optional ByVal lPrjID As Long = 0) As Long
        Dim objProject As New Project
        objProject.ConnectionString = sCS
        objProject.prjDesc = sDesc
        objProject.prjID = lPrjID
        Assert.True(objProject.SaveValidated(Nothing))
        Return CLng(objProject.SaveProject().Rows(0)("ID"))
    End Function

    Private Function SaveMenu(ByVal sCS As String, ByVal lPrjID As Long, ByVal sName As String, ByVal sRptDE As String, Optional ByVal lParentID As Long = 0) As Long
        Dim objMenu As New elbeZa.BusinessLayer.Menu
        objMenu.ConnectionString = sCS
        objMenu.prjID = lPrjID
        objMenu.mnuName = sName
        objMenu.mnuDesc = sName
        objMenu.RptDE = sRptDE
        objMenu.SubYN = IIf(lParentID = 0, 0, 1)
        objMenu.ParentID = lParentID
        Assert.True(objMenu.SaveValidated(Nothing, Nothing))
        Return CLng(objMenu.SaveMenu().Rows(0)("ID"))
    End Function

    Private Declare Function XOpenDisplay Lib "libX11" (ByVal sDisplay As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11" (ByVal hDisplay As IntPtr) As IntPtr
    Private Declare Function XInternAtom Lib "libX11" (ByVal hDisplay As IntPtr, ByVal sName As String, ByVal bOnlyIfExists As Boolean) As IntPtr
    Private Declare Function XChangeProperty Lib "libX11" (ByVal hDisplay As IntPtr, ByVal hWindow As IntPtr, ByVal hProperty As IntPtr, ByVal hType As IntPtr, ByVal iFormat As Integer, ByVal iMode As Integer, ByRef hData As IntPtr, ByVal iCount As Integer) As Integer
    Private Declare Function XDeleteProperty Lib "libX11" (ByVal hDisplay As IntPtr, ByVal hWindow As IntPtr, ByVal hProperty As IntPtr) As Integer
    Private Declare Function XSync Lib "libX11" (ByVal hDisplay As IntPtr, ByVal bDiscard As Boolean) As Integer
    Private Declare Function XCloseDisplay Lib "libX11" (ByVal hDisplay As IntPtr) As Integer

    ''' <summary>
    ''' Presses sKeys (SendKeys codes) in the picker's grid. SendKeys types into the active window, and Xvfb has no window
    ''' manager to name it: the picker is named as one names it. Returns how often the grid got a character.
    ''' </summary>
    Private Function PressInGrid(ByVal frm As elviRen.frmHelp, ByVal sKeys As String) As Integer
        Dim iPress As Integer = 0
        ' A key that keeps coming back to the grid stops when the focus leaves it.
        Dim hPress As KeyPressEventHandler = Sub(sender, e)
                                                 iPress += 1
                                                 If iPress > 10 Then frm.cmdCancel.Focus()
                                             End Sub
        Dim hDisplay = XOpenDisplay(IntPtr.Zero)
        Dim hActive = XInternAtom(hDisplay, "_NET_ACTIVE_WINDOW", False)
        XChangeProperty(hDisplay, XDefaultRootWindow(hDisplay), hActive, New IntPtr(33), 32, 0, frm.Handle, 1)
        XSync(hDisplay, False)
        elviRen.modGlobal.objGrad = New elviRen.clsGradient     ' the picker paints with it, as frmMain leaves it
        AddHandler frm.dgvHelp.KeyPress, hPress
        Try
            frm.dgvHelp.Focus()
            SendKeys.Send(sKeys)
            For i = 1 To 20
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Next
        Finally
            RemoveHandler frm.dgvHelp.KeyPress, hPress
            XDeleteProperty(hDisplay, XDefaultRootWindow(hDisplay), hActive)
            XCloseDisplay(hDisplay)
        End Try
        Return iPress
    End Function

    ''' <summary>The prjDesc frmProject's LoadData shows for a navigation step from the current record.</summary>
    Private Function Navigate(ByVal sCS As String, ByVal iStatus As Integer, Optional ByVal lID As Long = 0, Optional ByVal sDesc As String = "") As String
        Dim objCommon As New Common
        objCommon.TableName = "tblProjects"
        objCommon.IDFld = "prjID"
        objCommon.SortFld = "prjDesc"
        objCommon.Status = iStatus
        objCommon.ID = lID
        objCommon.SortFldValue = sDesc
        objCommon.SQLQuery = ""
        Dim dtData = objCommon.GetData(sCS)
        Return If(dtData.Rows.Count = 0, Nothing, dtData.Rows(0)("prjDesc").ToString)
    End Function

    ''' <summary>Save (insert and rename), each navigation Status (3 first, 2 next, 1 back, 4 last, 0 by ID, -1 newest), delete.</summary>
    <Fact>
    Public Sub Project_SaveNavigateDelete()
        Dim sCS = NewSystemDatabase("prj")
        Dim lGamma = SaveProject(sCS, "Gamma")
        Dim lAlpha = SaveProject(sCS, "Alpha")
        Dim lBeta = SaveProject(sCS, "Btea")
        Assert.Equal(lBeta, SaveProject(sCS, "Beta", lBeta))

        Assert.Equal("Alpha", Navigate(sCS, 3))
        Assert.Equal("Beta", Navigate(sCS, 2, lAlpha, "Alpha"))
        Assert.Equal("Alpha", Navigate(sCS, 1, lBeta, "Beta"))
        Assert.Null(Navigate(sCS, 1, lAlpha, "Alpha"))
        Assert.Equal("Gamma", Navigate(sCS, 4))
        Assert.Equal("Gamma", Navigate(sCS, 0, lGamma))
        Assert.Equal("Beta", Navigate(sCS, -1))

        Dim objProject As New Project
        objProject.ConnectionString = sCS
        objProject.prjID = lAlpha
        objProject.DeleteProject()
        Assert.Null(Navigate(sCS, 0, lAlpha))
        Assert.Equal("Beta", Navigate(sCS, 3))
    End Sub

    ''' <summary>
    ''' LoadMenu on frmMain as an administrator: the project's data-entry menu, its reporting menu with
    ''' its sub menu, then Messaging and Close; the Close item's click reaches frmMain.MenuClick.
    ''' </summary>
    <Fact>
    Public Sub LoadMenu_AdminGetsProjectMenusWiredToMenuClick()
        Dim sCS = NewSystemDatabase("menu")
        UseDatabase(sCS)
        Dim lPrjID = SaveProject(sCS, "Shop")
        SaveProject(sCS, "Other")
        Dim lEntry = SaveMenu(sCS, lPrjID, "Entry", "D")
        Dim lReports = SaveMenu(sCS, lPrjID, "Reports", "R")
        Dim lDaily = SaveMenu(sCS, lPrjID, "Daily", "R", lReports)

        Using frm As New elviRen.frmMain
            Dim objCommon As New Common
            Dim mnuMain As MainMenu = Nothing
            objCommon.IsAdmin = True
            objCommon.LoadMenu(sCS, mnuMain, lPrjID, frm, False, 0)

            Assert.Same(mnuMain, frm.Menu)
            Assert.Equal({"Entry", "Reports", "Internal &Messaging", "&Close Project"}, mnuMain.MenuItems.Cast(Of MenuItem).Select(Function(mi) mi.Text))
            Assert.Equal({lEntry.ToString, lReports.ToString, "M", "C"}, mnuMain.MenuItems.Cast(Of MenuItem).Select(Function(mi) mi.Tag.ToString))
            Assert.Equal(lDaily.ToString, mnuMain.MenuItems(1).MenuItems.Cast(Of MenuItem).Single().Tag)

            elviRen.modGlobal.gProjectID = lPrjID
            elviRen.modGlobal.bPrjClose = False
            mnuMain.MenuItems(3).PerformClick()
            Assert.Equal(0L, elviRen.modGlobal.gProjectID)
            Assert.True(elviRen.modGlobal.bPrjClose)
            Assert.Equal("elviRen", frm.Text)
        End Using
    End Sub

    ''' <summary>A user with neither admin nor full right sees only the menus spUpdateRights (as frmRights saves) lets him see, with their parents.</summary>
    <Fact>
    Public Sub LoadMenu_UserSeesOnlyMenusOfHisRights()
        Dim sCS = NewSystemDatabase("rights")
        Dim lPrjID = SaveProject(sCS, "Shop")
        Dim lUID = AddUser(sCS, "clerk", "pwd", False)
        SaveMenu(sCS, lPrjID, "Entry", "D")
        Dim lReports = SaveMenu(sCS, lPrjID, "Reports", "R")
        Dim lDaily = SaveMenu(sCS, lPrjID, "Daily", "R", lReports)
        SaveMenu(sCS, lPrjID, "Monthly", "R", lReports)
        Dim objCommon As New Common
        For Each lMnuID In {lDaily, lReports}
            objCommon.GetHelpData(sCS, "spUpdateRights", {New SqlParameter("@m_UID", lUID), New SqlParameter("@m_PRJID", lPrjID),
                New SqlParameter("@m_MNUID", lMnuID), New SqlParameter("@m_SHOW_YN", lMnuID = lDaily), New SqlParameter("@m_ADD_YN", True),
                New SqlParameter("@m_EDIT_YN", True), New SqlParameter("@m_FIND_YN", True), New SqlParameter("@m_DELETE_YN", False),
                New SqlParameter("@m_FIRST_YN", True), New SqlParameter("@m_BACK_YN", True), New SqlParameter("@m_NEXT_YN", True), New SqlParameter("@m_LAST_YN", True)})
        Next

        Using frm As New Form
            Dim mnuMain As MainMenu = Nothing
            objCommon.LoadMenu(sCS, mnuMain, lPrjID, frm, False, lUID)
            Assert.Equal({"Reports", "Internal &Messaging", "&Close Project"}, mnuMain.MenuItems.Cast(Of MenuItem).Select(Function(mi) mi.Text))
            Assert.Equal({"Daily"}, mnuMain.MenuItems(0).MenuItems.Cast(Of MenuItem).Select(Function(mi) mi.Text))
        End Using
    End Sub

    ''' <summary>
    ''' The Project > Open picker (frmHelp over a hidden numeric prjID, as frmMain calls it) filtered
    ''' as the user types: the filter stays on Project Name, keeps the matching rows, and OK returns the picked row.
    ''' Wildcards and brackets typed match themselves, and OK on a filter that matches nothing picks nothing.
    ''' </summary>
    <Fact>
    Public Sub Picker_TypingFiltersTheVisibleColumn()
        Dim sCS = NewSystemDatabase("pick")
        SaveProject(sCS, "Inventory")
        SaveProject(sCS, "Pay Slips")
        Dim lPayroll = SaveProject(sCS, "Payroll")
        SaveProject(sCS, "Sale 50% [B]")
        Dim parameters() As SqlParameter = {New SqlParameter("@m_SQL", "SELECT prjID,prjDesc AS [Project Name] FROM tblProjects ORDER BY prjDesc")}
        Dim bOK As Boolean = False, sID As String = "", sName As String = ""
        Dim iPay As Integer = -1

        Dim frm As New elviRen.frmHelp
        WhileShown(frm, Sub() frm.ShowForm(sCS, "spRunQuery", bOK, sID, 0, parameters, 0, -1, -1, -1, -1, sName, 1),
                   Sub()
                       For Each sText In {"P", "Pa", "Pay"}
                           frm.txtFilter.Text = sText
                       Next
                       iPay = frm.dgvHelp.RowCount
                       Assert.Equal("Filter by Project Name", frm.lblFilter.Text)
                       frm.txtFilter.Text = "0% [B"
                       Assert.Equal("Sale 50% [B]", frm.dgvHelp.Rows(0).Cells(1).Value)
                       frm.txtFilter.Text = "Payr"
                       ' keys pressed in the grid go to the filter: Backspace takes its last character
                       PressInGrid(frm, "{BACKSPACE}")
                       Assert.Equal({"Pay", "2"}, {frm.txtFilter.Text, frm.dgvHelp.RowCount.ToString})
                       PressInGrid(frm, "r")
                       Assert.Equal("Payr", frm.txtFilter.Text)
                       CallPrivate(frm, "cmdOK_Click", frm.cmdOK, EventArgs.Empty)
                   End Sub)

        Assert.Equal(2, iPay)
        Assert.True(bOK)
        Assert.Equal({lPayroll.ToString, "Payroll"}, {sID, sName})

        Dim frmNone As New elviRen.frmHelp
        WhileShown(frmNone, Sub() frmNone.ShowForm(sCS, "spRunQuery", bOK, sID, 0, parameters, 0),
                   Sub()
                       frmNone.txtFilter.Text = "Nothing like it"
                       ' with no row left a key pressed in the grid stays there, once
                       Assert.Equal(1, PressInGrid(frmNone, "x"))
                       Assert.Equal("Nothing like it", frmNone.txtFilter.Text)
                       CallPrivate(frmNone, "cmdOK_Click", frmNone.cmdOK, EventArgs.Empty)
                   End Sub)
        Assert.False(bOK)
    End Sub

End Class
