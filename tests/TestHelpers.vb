Imports System.Windows.Forms
Imports elbeZa.BusinessLayer

''' <summary>
''' What several test classes share: a user saved as frmUser saves one, a login as frmLogin checks
''' it, and a form's ShowForm (which ends in ShowDialog) driven while it is shown.
''' </summary>
Public Module TestHelpers

    ''' <summary>Saves a new user through the business layer as frmUser.GoSave does (password EncryptText-encoded); returns its UID.</summary>
    Public Function AddUser(ByVal sConnectionString As String, ByVal sUserName As String, ByVal sPwd As String, ByVal bAdmin As Boolean) As Long
        Dim objUser As New User
        objUser.ConnectionString = sConnectionString
        objUser.FullName = sUserName & " Full"
        objUser.UserName = sUserName
        objUser.UserPwd = elviRen.modGlobal.EncryptText(sPwd)
        objUser.ISAdmin = IIf(bAdmin, 1, 0)
        Return CLng(objUser.SaveUser().Rows(0)("ID"))
    End Function

    ''' <summary>The user's row when spAcceptLogin accepts the pair as frmLogin sends it, else Nothing.</summary>
    Public Function Login(ByVal sConnectionString As String, ByVal sUserName As String, ByVal sPwd As String) As DataRow
        Dim pParam() As SqlParameter = {New SqlParameter("@m_USER_NAME", sUserName.Trim),
                                        New SqlParameter("@m_USER_PWD", elviRen.modGlobal.EncryptText(Trim(sPwd)))}
        Dim dtUser = New Common().GetHelpData(sConnectionString, "spAcceptLogin", pParam)
        Return If(dtUser.Rows.Count = 0, Nothing, dtUser.Rows(0))
    End Function

    ''' <summary>
    ''' Runs actShow (the form's ShowForm, modal) and, once the form is shown, actWork; then closes the
    ''' dialog. An exception of actWork, or one raised in the form's event handlers meanwhile, is thrown here.
    ''' </summary>
    Public Sub WhileShown(ByVal frm As Form, ByVal actShow As Action, ByVal actWork As Action)
        Dim exFirst As Exception = Nothing
        Dim hShown As EventHandler = Sub(sender, e)
                                         Try
                                             actWork()
                                         Catch ex As Exception
                                             exFirst = ex
                                         End Try
                                         ' As a dialog's own buttons close it: under Mono, Close would validate every field first.
                                         frm.DialogResult = DialogResult.Cancel
                                     End Sub
        ' Without a handler WinForms would show its exception dialog, which a test cannot close.
        Dim hThread As Threading.ThreadExceptionEventHandler = Sub(sender, e) If exFirst Is Nothing Then exFirst = e.Exception
        AddHandler frm.Shown, hShown
        AddHandler Application.ThreadException, hThread
        Try
            actShow()
        Finally
            RemoveHandler frm.Shown, hShown
            RemoveHandler Application.ThreadException, hThread
        End Try
        If exFirst IsNot Nothing Then Throw New InvalidOperationException(exFirst.Message, exFirst)
    End Sub

    ''' <summary>
    ''' Runs actWork and closes each message box it shows as its OK button does; returns their texts in order.
    ''' </summary>
    Public Function ClosingMessageBoxes(ByVal actWork As Action) As List(Of String)
        Dim lstTexts As New List(Of String)
        Dim tmrClose As New Timer With {.Interval = 50}
        AddHandler tmrClose.Tick, Sub(sender, e)
                                      For Each frmBox In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList
                                          lstTexts.Add(CStr(frmBox.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frmBox)))
                                          frmBox.DialogResult = DialogResult.OK
                                      Next
                                  End Sub
        tmrClose.Start()
        Try
            actWork()
        Finally
            tmrClose.Dispose()
        End Try
        Return lstTexts
    End Function

End Module
