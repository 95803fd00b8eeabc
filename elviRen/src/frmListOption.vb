' Builds a parameter form for a menu entry and runs the report behind it. ShowForm loads the
' menu's parameter rows into dtPRM and has Common add input controls to pnlPanel, then shows the
' form and focuses the first editable control. The CTL handlers find the sender's parameter row by
' matching its Tag to PRM_NAME. They then filter keystrokes by type or, for pick-list parameters,
' check the entry against the database and open frmHelp when it isn't found. OK hides the form and
' hands the parameters and the stored report source to frmShowReports through a temporary file.
' dtPRM is shared state, so ShowForm must run before any handler or LoadReports.
Imports elbeZa.BusinessLayer
Imports System.Data.SqlClient


Public Class frmListOption

    Private objCommon As Common

    Private m_OK As Boolean


    ''' <summary>
    ''' First TextBox, ComboBox, DateTimePicker or CheckBox found in the panel; stays Nothing when
    ''' the panel holds none of these.
    ''' </summary>
    Private FirstCTL As Object = Nothing

    ''' <summary>
    ''' Holds one row per parameter with PRM_NAME, PICK_YN, PRM_TYPE and LIST_NAME, and row 0 also
    ''' carries CR_SOURCE; it is Nothing until ShowForm fills it.
    ''' </summary>
    Private dtPRM As DataTable = Nothing

    Private bCancel As Boolean
    ''' <summary>
    ''' Method of the Form Used to Cancel the Form without Pressing 'Cancel' Button.
    ''' </summary>
    ''' <param name="bStatus"></param>
    ''' <remarks></remarks>
    Public Sub CancelStatus(ByVal bStatus As Boolean)
        bCancel = bStatus
    End Sub

    Private Sub frmListOption_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Sending Tab turns Enter into a move to the next control, so the user can step
            ' through the parameter fields with Enter.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmListOption_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

    End Sub

    Private Sub frmListOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        objCommon = New Common

    End Sub

    Private Sub frmListOption_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim e1 As PaintEventArgs
        ' A new Graphics from CreateGraphics is wrapped in PaintEventArgs and passed straight to
        ' the Paint handler; it is disposed afterwards because this code created it.
        e1 = New PaintEventArgs(Me.CreateGraphics(), Me.ClientRectangle)
        frmListOption_Paint(Me, e1)
        e1.Graphics.Dispose()

    End Sub

    Private Sub frmListOption_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        objGrad.PaintForm(Me, e)

    End Sub

    Private Sub frmListOption_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll

        Dim e1 As PaintEventArgs
        ' Same forced repaint as for the mouse wheel, run while the form scrolls.
        e1 = New PaintEventArgs(Me.CreateGraphics(), Me.ClientRectangle)
        frmListOption_Paint(Me, e1)
        e1.Graphics.Dispose()

    End Sub

    ''' <summary>
    ''' Method of the Form Used to Display the Form with Option Control.
    ''' </summary>
    ''' <param name="sMenuID"></param>
    ''' <remarks></remarks>
    Public Sub ShowForm(ByVal sMenuID As String)

        Dim objVar As Object

        Cursor.Current = Cursors.WaitCursor

        objCommon = New Common
        ' The parameter rows are fetched before the controls are built, so dtPRM is ready when the
        ' handlers fire on the new controls.
        dtPRM = GetSqlData("EXEC spGetMnuParameters @MenuID", New SqlParameter("@MenuID", sMenuID))


        objCommon = New Common
        objCommon.LoadOptionControls(gConnectionString, Me, sMenuID)
        Me.Show(frmMain)

        FirstCTL = Nothing

        ' Controls are scanned in collection order, and labels and other types are skipped; if
        ' none match, focus is left unchanged.
        For Each objVar In pnlPanel.Controls
            If TypeOf (objVar) Is TextBox Or TypeOf (objVar) Is ComboBox Or TypeOf (objVar) Is DateTimePicker Or TypeOf (objVar) Is CheckBox Then
                FirstCTL = objVar
                Exit For
            End If
        Next

        If FirstCTL IsNot Nothing Then FirstCTL.FOCUS()

        Cursor.Current = Cursors.Default

    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        m_OK = True
        ' Hiding instead of closing keeps the form alive, so dtPRM and the entered values stay
        ' readable while the report loads. On failure LoadReports shows the error, then this line
        ' shows a second message.
        Me.Hide()
        If Not LoadReports() Then MsgBox("Report not displayed", vbInformation)

    End Sub


    ''' <summary>
    ''' Method of the Form Used to Validate Key Entry Value.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub CTLKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim iCount As Integer = 0

        ' The sender's Tag must equal some PRM_NAME, ignoring case; the loop stops with iCount on
        ' that row.
        For iCount = 0 To dtPRM.Rows.Count - 1
            If dtPRM.Rows(iCount)("PRM_NAME").ToString.ToUpper() = sender.TAG.ToString.ToUpper() Then
                Exit For
            End If
        Next


        ' Pick-list parameters get no keystroke filtering, because CTLValidating checks them
        ' against their list instead.
        If Not dtPRM.Rows(iCount)("PICK_YN").ToString.ToUpper() = "TRUE" Then


            Select Case dtPRM.Rows(iCount)("PRM_TYPE").ToString.ToUpper()

                Case "DECIMAL"
                    ' A zero result from CheckNumber swaps the typed character for the empty value
                    ' and any other result keeps it; types outside these three pass unchanged.
                    e.KeyChar = IIf(CheckNumber(sender, Asc(e.KeyChar), TEXTDATATYPE.TDT_DOUBLE) = 0, "", e.KeyChar)
                Case "NUMBER"
                    e.KeyChar = IIf(CheckNumber(sender, Asc(e.KeyChar), TEXTDATATYPE.TDT_INTEGER) = 0, "", e.KeyChar)
                Case "TEXT"
                    e.KeyChar = IIf(CheckNumber(sender, Asc(e.KeyChar), TEXTDATATYPE.TDT_TEXT) = 0, "", e.KeyChar)
                Case Else

            End Select
        End If

    End Sub
    ''' <summary>
    ''' Method of the Form Used to Validate Exited Value form List.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub CTLValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim iCount As Long

        Dim bRecSelected As Boolean = False

        Dim dtHelpSQL As DataTable
        Dim dtList As DataTable
        Dim dtValExist As DataTable


        Dim sValue As String
        Dim sListName As String

        Dim ParamList As SqlParameter()



        Dim sRetValue As String = ""

        ReDim ParamList(0)




        ' Same Tag-to-PRM_NAME lookup as in CTLKeyPress.
        For iCount = 0 To dtPRM.Rows.Count - 1
            If dtPRM.Rows(iCount)("PRM_NAME").ToString.ToUpper() = sender.TAG.ToString.ToUpper() Then
                Exit For
            End If
        Next

        If dtPRM.Rows(iCount)("PICK_YN").ToString.ToUpper() = "TRUE" Then

            ' An empty entry is accepted without any list check.
            If Not sender.TEXT.ToString = "" Then

                sListName = dtPRM.Rows(iCount)("LIST_NAME").ToString.ToUpper
                dtList = GetSqlData("SELECT * FROM tblLISTS WHERE LIST_NAME=@ListName", New SqlParameter("@ListName", sListName))
                ' tblLISTS must hold a row for the list; the upper-cased first letter of LIST_FROM
                ' picks which frmHelp call is made below.
                sValue = LeftString(dtList.Rows(0)("LIST_FROM").ToString.ToUpper, 1)


                dtValExist = GetSqlData("EXEC spGetValueExist @m_LIST_NAME=@ListName,@m_DATA_VALUE=@DataValue,@m_DATA_TYPE=@DataType", _
                                        New SqlParameter("@ListName", sListName), _
                                        New SqlParameter("@DataValue", sender.TEXT.ToString.Trim), _
                                        New SqlParameter("@DataType", dtPRM.Rows(iCount)("PRM_TYPE").ToString.ToUpper))

                ' Only "NO" counts as not found; any other VAL_EXIST value accepts the entry.
                If dtValExist.Rows(0)("VAL_EXIST").ToString.ToUpper = "NO" Then


                    dtHelpSQL = GetSqlData("EXEC spGetHelpSQL @m_LIST_NAME=@ListName", New SqlParameter("@ListName", sListName))

                    If Not dtHelpSQL Is Nothing Then
                        If dtHelpSQL.Rows.Count > 0 Then

                            ' The list's help SQL, upper-cased, becomes the single parameter that
                            ' frmHelp passes to spRunQuery.
                            ParamList(0) = New SqlParameter("@m_SQL", dtHelpSQL.Rows(0)("HLP_SQL").ToString.ToUpper)

                            If sValue = "S" Then
                                ' This call passes -1 as its seventh and eighth arguments where
                                ' the other branch passes 0 and 1; both hand over the current text
                                ' as the last argument.
                                frmHelp.ShowForm(gConnectionString, "spRunQuery", bRecSelected, sRetValue, 0, ParamList, -1, -1, -1, -1, -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, sender.text)
                            Else
                                frmHelp.ShowForm(gConnectionString, "spRunQuery", bRecSelected, sRetValue, 0, ParamList, 0, 1, -1, -1, -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, "", -1, sender.text)
                            End If

                            ' When a row was picked, the value returned from help replaces the
                            ' entry.
                            If bRecSelected = True Then
                                sender.TEXT = sRetValue
                            End If

                            ' Cancelling holds focus on the control until a valid value is
                            ' entered, but only while focus is still inside this form.
                            If Me.ContainsFocus Then
                                e.Cancel = True
                            End If
                        End If
                    End If
                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Each call opens its own connection, which Using disposes. With no rows it returns an empty
    ''' table, so callers that read Rows(0) need the query to return at least one row.
    ''' </summary>
    Private Function GetSqlData(ByVal sQuery As String, ByVal ParamArray Params As SqlParameter()) As DataTable
        Dim dtData As New DataTable
        Using cnData As New SqlConnection(gConnectionString)
            Using cmdData As New SqlCommand(sQuery, cnData)
                cmdData.Parameters.AddRange(Params)
                Using daData As New SqlDataAdapter(cmdData)
                    daData.Fill(dtData)
                End Using
            End Using
        End Using
        Return dtData
    End Function

    Public Function LoadReports() As Boolean

        ' Any error in the steps below jumps to L0, which restores the cursor, shows the message
        ' and returns False.
        On Error GoTo L0

        Cursor.Current = Cursors.WaitCursor

        Dim sRptName As String

        ' The file name carries the time down to the second, in the form RPT_ddMMyyyyHHmmss.RPT
        ' under TEMP.
        sRptName = Environ("TEMP") & "\RPT" & Format(Now(), "_ddMMyyyyHHmmss") & ".RPT"

        ' The report definition stored in CR_SOURCE of the first parameter row is written to that
        ' file, so dtPRM must have at least one row.
        Binary2Data(sRptName, dtPRM.Rows(0)("CR_SOURCE"))

        ' The title is the caption with its prefix and dots removed, for example "Select Option
        ' for Sales......" becomes "Sales".
        frmShowReports.ShowForm(Me, sRptName, dtPRM, Replace(Replace(Me.Text, "Select Option for ", ""), "......", ""))

        LoadReports = True

        Cursor.Current = Cursors.Default

        Exit Function
L0:

        Cursor.Current = Cursors.Default

        MsgBox(Err.Description, vbInformation)

        LoadReports = False

    End Function

    ''' <summary>
    ''' Method of the Form Used to Highlight the Enterd Object.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub CTLGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' CheckBoxes are skipped, so they keep their own color; the same rule holds in
        ' CTLLostFocus.
        If TypeOf (sender) Is CheckBox Then
            Exit Sub
        End If

        sender.BackColor = gGotFocusColor

    End Sub

    ''' <summary>
    ''' Method of the Form Used to Restore the Back Color of the Exited Object.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub CTLLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        If TypeOf (sender) Is CheckBox Then
            Exit Sub
        End If

        sender.BackColor = gLostFocusColor

    End Sub


End Class
