Imports elbeZa.BusinessLayer
Imports elbeZa.DataLayer


''' <summary>
''' Holds the program-wide state that the forms read directly: gConnectionString feeds every query
''' in frmLogin and frmRights, CurrentUser is filled by frmLogin on a good login, objGrad paints
''' frmMenuRights, and ProgramInfo.IsExpireVersion decides whether the dialogs show frmMain's
''' operations panel again on Deactivate.
''' </summary>
Friend Module modGlobal
    '====================================================================================================
    '   [ Module Name   : modGlobal ]
    '   [ Last Modified : 2008.04.23 ]
    '====================================================================================================

#Region " Class and Structures Used "


    ''' <summary>
    ''' Input class passed to CheckNumber for a text box; TDT_TEXT is 0 and the others follow as 1
    ''' to 4.
    ''' </summary>
    Enum TEXTDATATYPE
        TDT_TEXT = 0
        TDT_INTEGER
        TDT_DOUBLE
        TDT_PHONE
        TDT_NUMERIC_ALPHA
    End Enum
    ''' <summary>
    ''' Filled from the spAcceptLogin row by frmLogin; each flag is True only when its column's text
    ''' reads "TRUE" in any case, and UserPwd keeps the column text as the database returned it.
    ''' </summary>
    Structure tUser
        Dim UID As Long
        Dim UserName As String
        Dim UserPwd As String
        Dim FullName As String
        Dim IsAdmin As Boolean
        Dim IsDisable As Boolean
        Dim IsFullRight As Boolean
    End Structure
    ''' <summary>
    ''' ServerComputer names the machine that GetMachineInfo queries over WMI.
    ''' </summary>
    Structure tServer
        Dim ServerComputer As String
        Dim ServerName As String
        Dim UserName As String
        Dim Password As String
        Dim DatabaseName As String
    End Structure
    ''' <summary>
    ''' RegistrationStatus fills this from the registration row, decoding columns F1 to F5 and F8
    ''' with DecryptText; dates written by this module are kept as "yyyy-MM-dd" text.
    ''' </summary>
    Structure tRegDtl
        Dim Expired As Boolean
        Dim ProductKey As String
        Dim ProductVersion As String
        Dim FirstDate As String
        Dim LastDate As String
        Dim Restored As Boolean
    End Structure

    ''' <summary>
    ''' RegistrationStatus sets IsExpireVersion and IsValidKey; IsFullVersion is set only by
    ''' InsertKey after an accepted key.
    ''' </summary>
    Structure tProgramInfo
        Dim IsExpireVersion As Boolean
        Dim IsFullVersion As Boolean
        Dim IsValidKey As Boolean
        Dim IsDemoVersion As Boolean
        Dim IsActiveVersion As Boolean
    End Structure
    ''' <summary>
    ''' Trimmed copies of the Win32_ComputerSystemProduct properties; UUID is the value a product
    ''' key is checked against.
    ''' </summary>
    Structure tMachineInfo
        Dim IdentifyingNumber As String
        Dim Name As String
        Dim SKUNumber As String
        Dim UUID As String
        Dim Vendor As String
        Dim Version As String
        Dim Caption As String
        Dim Description As String
    End Structure
    ''' <summary>
    ''' Only CompanyName is read in this module, in the full-version status text.
    ''' </summary>
    Structure tSysConfig
        Dim CompanyName As String
        Dim CompanyAddress As String
        Dim CompanyPhone As String
        Dim CompanyFax As String
        Dim CompanyEmail As String
        Dim CompanyTIN As String
        Dim CompanyECC As String
    End Structure


#End Region

#Region " Global Variables "

    ''' <summary>
    ''' Created in Main, which gives it gConnectionString before calling LoadSysConfig.
    ''' </summary>
    Public objSysConfig As elbeZa.BusinessLayer.SysConfig


    Public Const gCollegeManagementSystem As Boolean = False

    ''' <summary>
    ''' Main copies this into objSysConfig, so it has to hold the connection before Main runs; a
    ''' later change does not reach that copy.
    ''' </summary>
    Public gConnectionString As String
    Public gProjectID As Long
    Public gGotFocusColor As Color
    Public gLostFocusColor As Color
    ''' <summary>
    ''' Both paths are set once in Main.
    ''' </summary>
    Public gAppPath As String
    Public gSystemPath As String
    ''' <summary>
    ''' Set True only by CheckIsInIDE.
    ''' </summary>
    Public gINIDEMode As Boolean
    Public bSrcLogin As Boolean
    Public bPrjClose As Boolean
    ''' <summary>
    ''' Created and given its colours in Main; frmMenuRights paints through it, so Main must have
    ''' run before such a form is shown.
    ''' </summary>
    Public objGrad As clsGradient


#End Region

#Region " Collection Variables "
    ''' <summary>
    ''' Stays at its default values until frmLogin accepts a user.
    ''' </summary>
    Public CurrentUser As tUser
    Public ServerInfo As tServer
    Public RegistrationDetails As tRegDtl
    ''' <summary>
    ''' The dialogs read IsExpireVersion on Deactivate to decide whether frmMain's operations panel
    ''' is shown again.
    ''' </summary>
    Public ProgramInfo As tProgramInfo
    Public MachineInfo As tMachineInfo
    Public elviRenConfiguration As tSysConfig

#End Region

#Region " Module Level Functions "

    ''' <summary>
    ''' Startup steps in order: create the configuration object, record the paths, set the focus
    ''' colours, load the gradient colours, load the system configuration with gConnectionString,
    ''' then read the machine identity into MachineInfo.
    ''' </summary>
    Sub Main()
        '====================================================================================================
        '   [ Function Name : Main ]
        '   [ Description   : This Sub get called irrespective of any memeber who has not signed into the system. For this reason we are not storing any userInfo information in registry ]
        '   [ Last Modified : 2008.10.20 ]
        '====================================================================================================

        objSysConfig = New elbeZa.BusinessLayer.SysConfig

        gAppPath = My.Application.Info.DirectoryPath
        gSystemPath = System.Environment.SystemDirectory

        gLostFocusColor = System.Drawing.Color.White
        gGotFocusColor = System.Drawing.Color.Moccasin
        objGrad = New clsGradient
        objGrad.LoadColor()
        objSysConfig.ConnectionString = gConnectionString
        objSysConfig.LoadSysConfig()
        ' MachineInfo is read again by RegistrationStatus, which calls this itself before checking
        ' the key.
        GetMachineInfo()

    End Sub

    ''' <summary>
    ''' Opens frm as an MDI child of MDIForm docked at its top-left corner, unless a child of the
    ''' same name is already open, in which case that child only gets the focus.
    ''' </summary>
    Public Sub ShowMdiChild(ByVal frm As Form, ByVal MDIForm As Form, Optional ByVal bObj As Boolean = False, Optional ByVal bAction As Boolean = True, Optional ByVal bMaximize As Boolean = False, Optional ByVal bMinimize As Boolean = False)
        '====================================================================================================
        '   [ Function Name : ShowMdiChild ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        If FormLoaded(frm.Name, frm) Then
            ' FormLoaded took frm ByRef and replaced it with the child already open, so this
            ' focuses that existing instance, not the new one passed in.
            frm.Focus()
            Exit Sub
        End If
        frm.MdiParent = MDIForm
        frm.Top = 0
        frm.Left = 0
        ' With bAction False the child is 90 pixels wider; for a 1000-pixel parent that is 865
        ' with bAction and 955 without, and a 700-pixel parent gives a height of 590.
        frm.Width = MDIForm.Width - 135 + IIf(bAction, 0, 90)
        frm.Height = MDIForm.Height - 110
        frm.MinimizeBox = bMinimize
        frm.MaximizeBox = bMaximize
        frm.Show()
    End Sub
    ''' <summary>
    ''' Searches frmMain's MDI children, whatever parent the caller uses, and stops at the first
    ''' name match, so the count is at most 1.
    ''' </summary>
    Public Function FormLoaded(ByVal frmName As String, ByRef frmCheck As Form) As Boolean
        '====================================================================================================
        '   [ Function Name : FormLoaded ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        Dim iLoadedFormCount As Long
        Dim frm As Form

        iLoadedFormCount = 0
        For Each frm In frmMain.MdiChildren
            ' CompareMethod.Text makes the match case-insensitive: "frmUsers" matches "FRMUSERS".
            If StrComp(frm.Name, frmName, CompareMethod.Text) = 0 Then
                iLoadedFormCount = iLoadedFormCount + 1
                ' On a match the caller's variable now refers to the open form; with no match it
                ' is left as passed.
                frmCheck = frm
                Exit For
            End If
        Next

        FormLoaded = (iLoadedFormCount > 0)

    End Function
    ''' <summary>
    ''' A positive iStat puts frmMain's toolbar in edit mode (Save and Cancel captions, navigation,
    ''' Delete, Find and Close disabled); zero or less puts it back to browse mode.
    ''' </summary>
    Public Sub SetStatus(ByVal iStat As Integer)
        '====================================================================================================
        '   [ Function Name : SetStatus ]
        '   [ Description   : frmMain.cmdAdd =1 for Add or Save is Add and =0 for Add is save icon text ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        If iStat > 0 Then
            ' Add and Edit are only ever made visible here; browse mode does not hide them again.
            frmMain.cmdAdd.Visible = True
            frmMain.cmdEdit.Visible = True
        End If

        frmMain.cmdFirst.Enabled = IIf(iStat > 0, False, True)
        frmMain.cmdBack.Enabled = IIf(iStat > 0, False, True)
        frmMain.cmdNext.Enabled = IIf(iStat > 0, False, True)
        frmMain.cmdLast.Enabled = IIf(iStat > 0, False, True)
        frmMain.cmdDelete.Enabled = IIf(iStat > 0, False, True)
        frmMain.cmdFind.Enabled = IIf(iStat > 0, False, True)
        frmMain.cmdClose.Enabled = IIf(iStat > 0, False, True)

        If iStat <= 0 Then
            frmMain.cmdAdd.Text = "&Add New"
            frmMain.cmdEdit.Text = "&Edit"
        Else
            If iStat > 0 Then
                frmMain.cmdAdd.Text = "&Save"
                frmMain.cmdEdit.Text = "&Cancel"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets input controls by late binding through Object: text boxes and combo boxes to empty
    ''' text, list views cleared, check boxes unticked, date pickers set to today.
    ''' </summary>
    Public Sub EmptyControls(ByVal frm As Form)
        '====================================================================================================
        '   [ Function Name : EmptyControls  ]
        '   [ Description   : This function set all tetxt value to empty  ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        For Each objCtrl As Object In frm.Controls
            If TypeOf objCtrl Is TextBox Then
                objCtrl.Text = ""
            End If

            If TypeOf objCtrl Is ComboBox Then
                objCtrl.Text = ""
            End If

            If TypeOf objCtrl Is ListView Then
                objCtrl.ITEMS.CLEAR
            End If
            If TypeOf objCtrl Is CheckBox Then
                objCtrl.CHECKED = False
            End If
            If TypeOf objCtrl Is DateTimePicker Then
                objCtrl.Value = Date.Today
            End If
            ' Only Panels are entered, and only one level deep; controls inside a GroupBox or a
            ' Panel within a Panel are not reset.
            If TypeOf objCtrl Is Panel Then
                For Each objCtrl_Panel As Object In objCtrl.Controls
                    If TypeOf objCtrl_Panel Is TextBox Then
                        objCtrl_Panel.Text = ""
                    End If
                    If TypeOf objCtrl_Panel Is ComboBox Then
                        objCtrl_Panel.Text = ""
                    End If

                    If TypeOf objCtrl_Panel Is ListView Then
                        objCtrl_Panel.ITEMS.CLEAR
                    End If
                    If TypeOf objCtrl_Panel Is CheckBox Then
                        objCtrl_Panel.CHECKED = False
                    End If
                    If TypeOf objCtrl_Panel Is DateTimePicker Then
                        objCtrl_Panel.Value = Date.Today
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the key code to accept, or 0 for a key the chosen input class rejects; backspace is
    ''' accepted for every class.
    ''' </summary>
    Public Function CheckNumber(ByVal txt As Object, ByVal mKey As Integer, ByVal tType As TEXTDATATYPE) As Integer
        '====================================================================================================
        '   [ Function Name : CheckNumber  ]
        '   [ Last Modified : 2008.04.23 ]
        '   [ Remarks       : if the mKey is character then restrict it and returns 0  ]
        '====================================================================================================

        Dim mReturn As Integer = 0

        '************************************************************************
        ' TEXT DATA TYPE
        '************************************************************************
        Select Case tType
            '************************************************************************
            ' DOUBLE
            '************************************************************************
            Case TEXTDATATYPE.TDT_DOUBLE
                ' A point is taken in an empty box or when text is selected and will be replaced.
                If txt.Text = "" And Chr(mKey) = "." Then mReturn = mKey
                If txt.Text <> "" And Chr(mKey) = "." And txt.SelectionLength > 0 Then mReturn = mKey
                ' The key is checked as if appended to the end, ignoring the caret: "12" plus "."
                ' gives "12.", which is numeric and kept, while "12.5" plus "." is rejected.
                If IsNumeric(txt.Text & Chr(mKey)) Then mReturn = mKey
                If Chr(mKey) = "-" Then mReturn = mKey

            '************************************************************************
            ' INTEGER
            '************************************************************************
            Case TEXTDATATYPE.TDT_INTEGER
                ' Only a single digit passes the IsNumeric test here.
                If IsNumeric(Chr(mKey)) Then mReturn = mKey

            '************************************************************************
            ' PHONE NUMBER
            '************************************************************************
            Case TEXTDATATYPE.TDT_PHONE
                ' Phone numbers take digits plus comma, space and hyphen.
                If Chr(mKey) = "," Then mReturn = mKey
                If Chr(mKey) = " " Then mReturn = mKey
                If Chr(mKey) = "-" Then mReturn = mKey
                If IsNumeric(Chr(mKey)) Then mReturn = mKey

            '************************************************************************
            ' TEXT
            '************************************************************************
            Case TEXTDATATYPE.TDT_TEXT
                mReturn = mKey

            Case TEXTDATATYPE.TDT_NUMERIC_ALPHA
                mReturn = mKey
                ' The key is kept only if, upper-cased, it is a letter, a digit or an underscore:
                ' "a" becomes "A" and is kept, "-" is not found and gives 0.
                If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_", UCase(Chr(mKey))) <= 0 Then mReturn = 0

        End Select

        ' Keys.Back has code 8, the backspace character, so deleting always works.
        If mKey = Keys.Back Then mReturn = mKey

        Return mReturn
    End Function
    ''' <summary>
    ''' Builds an XML string with one element per row of sValArray, each column j written as an
    ''' attribute named sFldArray(j); sFldArray needs at least as many entries as sValArray has
    ''' columns.
    ''' </summary>
    Public Function PrepareXML(ByVal sFldArray() As String, ByVal sValArray(,) As String, ByVal sTblName As String) As String
        '====================================================================================================
        '   [ Function Name : PrepareXML ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        Dim i As Integer
        Dim j As Integer
        Dim sXML As String

        sXML = "<Root>"
        ' Fields {"ID","NAME"} and one row {"1","A&B"} give a row line of <tbl ID="1"
        ' NAME="A&amp;B" />; an array with no rows gives only the Root start and end tags.
        For i = 0 To sValArray.GetUpperBound(0)
            sXML = sXML & vbCrLf & "<" & sTblName & " "
            For j = 0 To sValArray.GetUpperBound(1)
                ' & < and " are written as entities, so a value cannot end its attribute early.
                sXML = sXML & sFldArray(j).ToString() & "=" & Chr(34) & sValArray(i, j).ToString().Replace("&", "&amp;").Replace(Chr(34), "&quot;").Replace("<", "&lt;") & Chr(34) & " "
            Next
            sXML = sXML & "/>"
        Next
        sXML = sXML & vbCrLf & "</Root>"

        Return sXML

    End Function
    ''' <summary>
    ''' A negative length returns an empty string instead of the error Left would raise, so
    ''' frmMenuRights with no box ticked cuts "" to length -1 and gets "".
    ''' </summary>
    Public Function LeftString(ByVal sStr As String, ByVal iLength As Integer) As String
        '====================================================================================================
        '   [ Function Name : LeftString ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        Dim sDsc As String = ""
        If iLength >= 0 Then sDsc = Left(sStr, iLength)

        Return sDsc

    End Function
    ''' <summary>
    ''' No guard here: a negative length raises Right's ArgumentException.
    ''' </summary>
    Public Function RightString(ByVal sStr As String, ByVal iLength As Integer) As String
        '====================================================================================================
        '   [ Function Name : RightString ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        Return Right(sStr, iLength)
    End Function
    ''' <summary>
    ''' Turns Nothing into an empty string and returns any other value unchanged; quotes are not
    ''' doubled.
    ''' </summary>
    Public Function StringWithSingleQuote(ByRef sStr As String) As String
        '====================================================================================================
        '   [ Function Name : StringWithSingleQuote ]
        '   [ Description   : This function checks for nothing which returns a empty string for null values from database ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        StringWithSingleQuote = sStr
        If StringWithSingleQuote Is Nothing Then StringWithSingleQuote = ""
    End Function
    ''' <summary>
    ''' Doubles each single quote for SQL text, so O'Neil becomes O''Neil; Nothing comes back as "".
    ''' </summary>
    Public Function StringWithSingleQuoteEX(ByRef sStr As String) As String
        '====================================================================================================
        '   [ Function Name : StringWithSingleQuoteEX ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        StringWithSingleQuoteEX = Replace(sStr, "'", "''")
        If StringWithSingleQuoteEX Is Nothing Then StringWithSingleQuoteEX = ""
    End Function
    ''' <summary>
    ''' Loads a whole file into a binary ADO stream and returns its bytes; a failure to load is
    ''' shown in a message box.
    ''' </summary>
    Public Function Data2Binary(ByVal sRptName As String) As Object
        '====================================================================================================
        '   [ Function Name : Data2Binary ]
        '   [ Description   : For this to work user must install ADO 2.5 ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        Dim objStream As New ADODB.Stream
        Try

            objStream.Type = ADODB.StreamTypeEnum.adTypeBinary
            objStream.Open()
            objStream.LoadFromFile(sRptName)
        Catch ex As Exception

            MsgBox(ex.Message)

        End Try
        ' Read(-1) is adReadAll, so the whole stream comes back as one byte array.
        Data2Binary = objStream.Read(-1)
        objStream.Close()

    End Function
    ''' <summary>
    ''' Writes the byte array to the stream and saves it to the named file.
    ''' </summary>
    Public Sub Binary2Data(ByVal sRptName As String, ByVal objBinaryData As Object)
        '====================================================================================================
        '   [ Function Name : Binary2Data ]
        '   [ Description   : For this to work user must install ADO 2.5 ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        Dim objStream As New ADODB.Stream

        objStream.Type = ADODB.StreamTypeEnum.adTypeBinary
        objStream.Open()
        objStream.Write(objBinaryData)
        ' 2 is adSaveCreateOverWrite, so an existing file of that name is replaced.
        objStream.SaveToFile(sRptName, 2)
        objStream.Close()

    End Sub
    ''' <summary>
    ''' Sets gINIDEMode and returns True on every call.
    ''' </summary>
    Public Function CheckIsInIDE() As Boolean
        '====================================================================================================
        '   [ Function Name : CheckIsInIDE ]
        '   [ Last Modified : 2008.04.23 ]
        '====================================================================================================

        gINIDEMode = True
        CheckIsInIDE = True
    End Function
    ''' <summary>
    ''' XORs each character code with 200, the same step EncryptText uses, so
    ''' DecryptText(EncryptText(s)) gives back s: "A" is 65, 65 Xor 200 is 137, and 137 Xor 200 is
    ''' 65 again; an empty string gives "".
    ''' </summary>
    Public Function DecryptText(ByVal sText As String) As Object
        '====================================================================================================
        '   [ Function Name : DecryptText ]
        '   [ Last Modified : 2008.09.22 ]
        '====================================================================================================

        Dim sTemp As String
        Dim iCnt As Integer

        sTemp = ""

        For iCnt = 1 To Len(sText)
            sTemp = sTemp & Chr(Asc(Mid(sText, iCnt, 1)) Xor 200)
        Next

        DecryptText = sTemp
    End Function
    ''' <summary>
    ''' Numbers passed in are turned into their text first, so EncryptText(1) encodes the string "1"
    ''' that RegistrationStatus accepts as True.
    ''' </summary>
    Public Function EncryptText(ByVal sText As String) As Object
        '====================================================================================================
        '   [ Function Name : EncryptText ]
        '   [ Last Modified : 2008.09.22 ]
        '====================================================================================================

        Dim sTemp As String
        Dim iCnt As Integer

        sTemp = ""

        For iCnt = 1 To Len(sText)
            sTemp = sTemp & Chr(Asc(Mid(sText, iCnt, 1)) Xor 200)
        Next

        EncryptText = sTemp
    End Function
    ''' <summary>
    ''' Reads the stored registration record (at least one row is expected), starts a demo period
    ''' when no key is stored, marks the record expired once today falls outside its dates, then
    ''' sets ProgramInfo, the status text and the key menus of frmMain.
    ''' </summary>
    Public Sub RegistrationStatus()
        '====================================================================================================
        '   [ Function Name : RegistrationStatus ]
        '   [ Last Modified : 2008.09.22 ]
        '====================================================================================================

        Dim DT As DataTable
        Dim CommonDB As New elbeZa.BusinessLayer.Common

        DT = CommonDB.GetRegistrationDetails(gConnectionString)

        '*************************************************************
        'Redister Status
        '*************************************************************

        With RegistrationDetails

            ' The flag is True when the decoded text is "true" in any case or "1".
            .Expired = IIf((DecryptText(DT.Rows(0)("F1").ToString())).ToString().ToUpper = "TRUE" Or (DecryptText(DT.Rows(0)("F1").ToString())) = "1", True, False)
            .ProductKey = DecryptText(DT.Rows(0)("F2").ToString())
            .ProductVersion = DecryptText(DT.Rows(0)("F5").ToString())
            .FirstDate = DecryptText(DT.Rows(0)("F3").ToString())
            .LastDate = DecryptText(DT.Rows(0)("F4").ToString())
            .Restored = IIf((DecryptText(DT.Rows(0)("F8").ToString())).ToString().ToUpper = "TRUE" Or (DecryptText(DT.Rows(0)("F8").ToString())) = "1", True, False)
        End With

        ' An empty key starts a demo period: FirstDate is today and LastDate is six months on by
        ' DateAdd, so a start on 31 August ends on the last day of February.
        If RegistrationDetails.ProductKey = "" Then
            '*************************************************************
            'DEMO
            '*************************************************************
            RegistrationDetails.FirstDate = Format(Now(), "yyyy-MM-dd")
            RegistrationDetails.LastDate = Format(DateAdd(DateInterval.Month, 6, Now()), "yyyy-MM-dd")
            ' The key just written; left empty it would equal EncryptKey of an empty machine UUID.
            RegistrationDetails.ProductKey = "DEMO"

            ' The demo record is stored in the same encoded form that the decoding above expects.
            CommonDB.UpdateRegistrationDetails(gConnectionString, IIf(RegistrationDetails.Expired, EncryptText(1), EncryptText(0)), EncryptText("DEMO"), EncryptText(RegistrationDetails.ProductVersion), EncryptText(RegistrationDetails.FirstDate), EncryptText(RegistrationDetails.LastDate), IIf(RegistrationDetails.Restored, EncryptText(1), EncryptText(0)))

        End If

        ' The "yyyy-MM-dd" strings are converted to dates for the comparison; a record is
        ' rewritten only the first time it is found outside its period, since an expired one is
        ' not saved again.
        If Now.Date < RegistrationDetails.FirstDate Or Now.Date > RegistrationDetails.LastDate Then
            If Not RegistrationDetails.Expired Then
                RegistrationDetails.Expired = True
                CommonDB.UpdateRegistrationDetails(gConnectionString, IIf(RegistrationDetails.Expired, EncryptText(1), EncryptText(0)), EncryptText(RegistrationDetails.ProductKey), EncryptText(RegistrationDetails.ProductVersion), EncryptText(RegistrationDetails.FirstDate), EncryptText(RegistrationDetails.LastDate), IIf(RegistrationDetails.Restored, EncryptText(1), EncryptText(0)))
            End If

        End If

        ' MachineInfo must be fresh before the key check below compares against its UUID.
        GetMachineInfo()
        ProgramInfo.IsExpireVersion = RegistrationDetails.Expired
        ' The stored key is valid only if it equals EncryptKey of this machine's UUID; a "DEMO"
        ' key never matches, because EncryptKey yields only digits and hyphens.
        ProgramInfo.IsValidKey = (RegistrationDetails.ProductKey = EncryptKey(MachineInfo.UUID))

        Dim sStat As String
        sStat = ""

        ' Expiry is tested first, so an expired full key still shows "Expired".
        If ProgramInfo.IsExpireVersion = True Then
            sStat = "Expired"
        ElseIf ProgramInfo.IsValidKey Then
            sStat = "Full Version (" & Format(CDate(RegistrationDetails.FirstDate), "dd/MMM/yyyy") & " - " & Format(CDate(RegistrationDetails.LastDate), "dd/MMM/yyyy") & ") (" & elviRenConfiguration.CompanyName & ")"
        ElseIf Not ProgramInfo.IsValidKey Then
            sStat = "Demo (" & Format(CDate(RegistrationDetails.FirstDate), "dd/MMM/yyyy") & " - " & Format(CDate(RegistrationDetails.LastDate), "dd/MMM/yyyy") & ")"
        End If


        With frmMain
            .stsProgramStatusLabel.Text = "elviRen Status : " & sStat

            ' Without a valid key all three menus are offered for buying and entering a key; with
            ' a valid, active key only Update remains; with a valid but expired key the menus
            ' switch to re-activation and Update is hidden.
            If ProgramInfo.IsValidKey = False Then
                .mnuUpdate.Visible = True
                .mnuInsertKey.Visible = True
                .mnuInsertKey.Text = "Insert Product &Key"
                .mnuPurchase.Visible = True
                .mnuPurchase.Text = "&Purchase Product Key"
            Else
                If ProgramInfo.IsExpireVersion = False Then
                    .mnuUpdate.Visible = True
                    .mnuInsertKey.Visible = False
                    .mnuInsertKey.Text = "Re-activate &Product"
                    .mnuPurchase.Visible = False
                    .mnuPurchase.Text = "&Purchase Re-activation Key"
                Else
                    .mnuUpdate.Visible = False
                    .mnuInsertKey.Text = "Re-activate &Product"
                    .mnuInsertKey.Visible = True
                    .mnuPurchase.Text = "&Purchase Re-activation Key"
                    .mnuPurchase.Visible = True
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Queries WMI on ServerInfo.ServerComputer for Win32_ComputerSystemProduct and copies each
    ''' property, trimmed, into MachineInfo.
    ''' </summary>
    Public Sub GetMachineInfo()
        '====================================================================================================
        '   [ Function Name : GetMachineInfo ]
        '   [ Last Modified : 2008.09.22 ]
        '====================================================================================================

        Dim strText As String = ""

        Dim objWMIService As Object
        Dim objItems As Object
        Dim objItem As Object

        ' A failing statement is skipped, so if WMI cannot be reached MachineInfo keeps whatever
        ' it held before, empty on the first call.
        On Error Resume Next

        objWMIService = GetObject("winmgmts:\\" & ServerInfo.ServerComputer & "\root\cimv2")
        objItems = objWMIService.InstancesOf("Win32_ComputerSystemProduct")

        ' Each instance overwrites MachineInfo, so with several the last one wins.
        For Each objItem In objItems
            strText = strText & "IdentifyingNumber: " & objItem.IdentifyingNumber & vbCrLf
            strText = strText & "Name: " & objItem.Name & vbCrLf
            strText = strText & "SKUNumber: " & objItem.SKUNumber & vbCrLf
            strText = strText & "UUID: " & objItem.UUID & vbCrLf
            strText = strText & "Vendor: " & objItem.Vendor & vbCrLf
            strText = strText & "Version: " & objItem.Version & vbCrLf
            strText = strText & "Caption: " & objItem.Caption & vbCrLf
            strText = strText & "Description: " & objItem.Description & vbCrLf

            MachineInfo.IdentifyingNumber = objItem.IdentifyingNumber.ToString.Trim
            MachineInfo.Name = objItem.Name.ToString.Trim
            MachineInfo.SKUNumber = objItem.SKUNumber.ToString.Trim
            MachineInfo.UUID = objItem.UUID.ToString.Trim
            MachineInfo.Vendor = objItem.Vendor.ToString.Trim
            MachineInfo.Version = objItem.Version.ToString.Trim
            MachineInfo.Caption = objItem.Caption.ToString.Trim
            MachineInfo.Description = objItem.Description.ToString.Trim

        Next

    End Sub
    ''' <summary>
    ''' Writes each character's code plus twice its zero-based position, joined by hyphens: "AB"
    ''' gives 65 and 66+2, so "65-68"; an empty string gives "".
    ''' </summary>
    Public Function EncryptKey(ByRef sStr As String) As String
        '====================================================================================================
        '   [ Function Name : EncryptKey ]
        '   [ Last Modified : 2008.09.22 ]
        '====================================================================================================

        Dim i As Integer
        Dim numberFormat As String
        Dim strReturn As String

        numberFormat = ""
        strReturn = ""

        EncryptKey = ""

        If sStr = "" Then
            Exit Function
        End If

        For i = 1 To sStr.Length
            numberFormat = numberFormat & (Asc(Mid(sStr, i, 1)) + ((i - 1) * 2)) & IIf(i = Len(sStr), "", "-")
        Next

        strReturn = numberFormat
        EncryptKey = strReturn

    End Function
    ''' <summary>
    ''' Reverses EncryptKey: "65-68" gives 65-0 for "A" and 68-2 for "B", so "AB"; an empty string
    ''' gives "".
    ''' </summary>
    Public Function DecryptKey(ByRef sStr As String) As String
        '====================================================================================================
        '   [ Function Name : DecryptKey ]
        '   [ Last Modified : 2008.09.22 ]
        '====================================================================================================

        Dim i As Integer
        Dim asciiFormat As String
        Dim arrayChar() As String


        asciiFormat = ""

        DecryptKey = ""

        If sStr = "" Then
            Exit Function
        End If

        arrayChar = Split(sStr, "-")

        For i = LBound(arrayChar) To UBound(arrayChar)
            ' A piece that is not a number is skipped, but i still counts it, so later offsets
            ' stay aligned with their positions.
            If IsNumeric(arrayChar(i)) Then asciiFormat = asciiFormat + Chr(arrayChar(i) - (i * 2))
        Next

        DecryptKey = asciiFormat
    End Function
    ''' <summary>
    ''' Prompts for a key, decodes it with DecryptKey and expects three "_"-separated parts: a
    ''' machine UUID, a first date and a last date; a key for this machine whose period covers today
    ''' marks the program full and stores the new record.
    ''' </summary>
    Public Sub InsertKey()
        '====================================================================================================
        '   [ Function Name : InsertKey ]
        '   [ Last Modified : 2008.09.22 ]
        '====================================================================================================
        Dim arrayChar() As String
        Dim d As Date
        Dim CommonDB As New elbeZa.BusinessLayer.Common
        Dim sMsg As String
        Dim uuid As String
        Dim sType As String
        Dim sKey As String

        sType = "Product"
        ' The prompt reads "Re-activate" when a valid key is already in place, "Product"
        ' otherwise.
        If ProgramInfo.IsValidKey Then sType = "Re-activate"
        sKey = InputBox("Enter " & sType & " Key", "" & sType & " Key...")
        ' Cancel in the InputBox returns an empty string, which leaves at the next check.
        If Trim(sKey) <> "" Then sKey = DecryptKey(sKey)

        If Trim(sKey) = "" Then Exit Sub

        uuid = MachineInfo.UUID
        arrayChar = Split(sKey, "_")

        ' Anything other than exactly three parts ends the sub without a message.
        If UBound(arrayChar) <> 2 Then
            Exit Sub
        End If

        ' AndAlso keeps CDate from running unless both parts parse as dates; today must lie within
        ' the period, both ends included.
        If (IsDate(arrayChar(1)) And IsDate(arrayChar(2))) AndAlso (Today >= CDate(arrayChar(1)) And Today <= CDate(arrayChar(2))) Then
            d = arrayChar(1)
            ' The UUID part must match this machine's UUID after trimming, or the flags stay as
            ' they were.
            If Trim(uuid) = Trim(arrayChar(0)) Then
                ProgramInfo.IsFullVersion = True
                ProgramInfo.IsValidKey = True
                ProgramInfo.IsExpireVersion = False
            End If
        End If

        ' Val reads only the UUID's leading number: a "D" or "E" after it would be read as an exponent (3D1219... overflows).
        sMsg = "Ooops !!!" & vbCrLf & "This key is wrong." & IIf(Val(Split(Replace(uuid, "E", "D"), "D")(0)) > 1, vbCrLf & "This key is expired, renew it", "")

        ' The success message replaces the error message only when both flags are set.
        If ProgramInfo.IsValidKey And ProgramInfo.IsFullVersion Then
            sMsg = "Congratulation !!!" & vbCrLf & "You get full version." & vbCrLf & "Restart this software on all computers"
        End If

        MsgBox(sMsg, MsgBoxStyle.Information)

        If ProgramInfo.IsValidKey And ProgramInfo.IsFullVersion Then
            RegistrationDetails.Expired = False
            ' The key is stored as EncryptKey of the UUID, the same form RegistrationStatus builds
            ' from MachineInfo.UUID, so the next check finds it valid.
            RegistrationDetails.ProductKey = EncryptKey(Trim(arrayChar(0)))
            RegistrationDetails.ProductVersion = "1.1"
            ' Dates are written back as "yyyy-MM-dd" text, the form RegistrationStatus compares
            ' with today.
            RegistrationDetails.FirstDate = Format(CDate(arrayChar(1)), "yyyy-MM-dd")
            RegistrationDetails.LastDate = Format(CDate(arrayChar(2)), "yyyy-MM-dd")
            RegistrationDetails.Restored = False

            frmMain.mnuInsertKey.Visible = False
            frmMain.stsProgramStatusLabel.Text = "elviRen Status: Full Version (" & Format(CDate(RegistrationDetails.FirstDate), "dd/MMM/yyyy") & " - " & Format(CDate(RegistrationDetails.LastDate), "dd/MMM/yyyy") & ") (" & elviRenConfiguration.CompanyName & ")"

            ' The whole record is stored with EncryptText, as RegistrationStatus writes and reads
            ' it.
            CommonDB.UpdateRegistrationDetails(gConnectionString, IIf(RegistrationDetails.Expired, EncryptText(1), EncryptText(0)), EncryptText(RegistrationDetails.ProductKey), EncryptText(RegistrationDetails.ProductVersion), EncryptText(RegistrationDetails.FirstDate), EncryptText(RegistrationDetails.LastDate), IIf(RegistrationDetails.Restored, EncryptText(1), EncryptText(0)))

        End If

    End Sub
#End Region

End Module
