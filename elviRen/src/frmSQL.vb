Imports System.Data
Imports System.Data.SqlClient
Public Class frmSQL
    Private m_Status As Integer         'adding or editing
    Private m_SqlTxt As String          'SQL Text passed by parent (editing exiting row)
    Private m_FieldsList As String      'Fields List from selected table
    Private m_OK As Boolean             'True when command when OKed (not cancelled)

    Public Sub ShowForm(ByRef sSqlTxt As String, ByVal sText As String, ByVal iStatus As Integer, _
                        ByRef bOK As Boolean, ByVal sFieldsList As String)
        m_SqlTxt = sSqlTxt
        m_FieldsList = sFieldsList
        m_Status = iStatus
        ' Mid is 1-based: when sText starts with "D" the whole text is shown, otherwise its first
        ' character is dropped.
        txtTXT.Text = Mid(sSqlTxt, IIf(LeftString(sText, 1) = "D", 1, 2))
        m_OK = False
        Me.ShowDialog()
        ' Execute has already run the statement: m_OK is True only when it succeeded.
        bOK = m_OK
        Me.Close()
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The keyword must be followed by a space, so a tab or line break after it is refused.
        If LeftString(txtTXT.Text.Trim, 6).ToUpper = "ALTER " Or _
           LeftString(txtTXT.Text.Trim, 17).ToUpper = "CREATE PROCEDURE " Or _
           LeftString(txtTXT.Text.Trim, 12).ToUpper = "CREATE VIEW " Or _
           LeftString(txtTXT.Text.Trim, 16).ToUpper = "CREATE FUNCTION " Or _
           LeftString(txtTXT.Text.Trim, 15).ToUpper = "CREATE TRIGGER " Then
            Try
                Using dbConn As New SqlConnection
                    Dim cmd As New SqlCommand
                    dbConn.ConnectionString = gConnectionString
                    dbConn.Open()
                    cmd.CommandType = CommandType.Text
                    cmd.CommandText = txtTXT.Text.Trim
                    cmd.Connection = dbConn
                    cmd.ExecuteNonQuery()
                End Using
                ' Set once the statement has run, so a failed one is not OKed.
                m_OK = True
                MsgBox("Command executed sucessfully", MsgBoxStyle.Information)
                txtTXT.Focus()
                txtTXT.SelectAll()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
                txtTXT.Focus()
            End Try
        Else
            MsgBox("Incorrect Syntax, create only Procedure, View, Function, Trigger", MsgBoxStyle.Information)
            txtTXT.Focus()
        End If
    End Sub

    Public Function OKEnable() As Boolean
        Dim OK As Boolean = False
        ' False only for empty text while m_Status is not 2.
        If txtTXT.Text.ToString.Trim.Length = 0 And m_Status <> 2 Then
        Else
            OK = True
        End If
        Return OK
    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' frmMain calls this on its active MDI child when the mouse moves over its button panel; under
    ''' Mono that can happen while this form opens. Nothing here depends on it.
    ''' </summary>
    Public Sub CancelStatus(ByVal bStatus As Boolean)
    End Sub
    ''' <summary>
    ''' Hides the main form's operations panel while this dialog has focus; Deactivate shows it
    ''' again.
    ''' </summary>
    Private Sub frmSQL_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        frmMain.pnlOperations.Visible = False
    End Sub

    Private Sub frmSQL_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        frmMain.pnlOperations.Visible = True
    End Sub

    Private Sub frmSQL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub txtTXT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTXT.KeyDown
        If e.Control And e.KeyCode = Keys.A Then txtTXT.SelectAll()
    End Sub

    Private Sub txtTXT_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTXT.KeyUp

    End Sub

    Private Sub txtTXT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTXT.TextChanged
        ' Whitespace-only text still enables Execute.
        cmdOK.Enabled = txtTXT.Text.Length > 0
    End Sub
End Class
