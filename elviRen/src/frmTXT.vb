''' <summary>
''' Shows a modal editor for a stored query string whose first character holds a comparison choice
''' index, unless the title starts with "D", and whose rest is the query text. ShowForm fills the
''' combos, splits the string and waits on ShowDialog. The OK and Cancel handlers only set m_OK and
''' close the form. ShowForm then rebuilds the string into the ByRef argument.
''' </summary>
Public Class frmTXT
    Dim m_Status As Integer
    Dim m_SqlTxt As String
    Dim m_FieldsList As String
    Dim m_OK As Boolean

    Public Sub ShowForm(ByRef sSqlTxt As String, ByVal sText As String, ByVal iStatus As Integer, ByRef bOK As Boolean, ByVal sFieldsList As String)

        m_SqlTxt = sSqlTxt
        m_FieldsList = sFieldsList
        m_Status = iStatus
        LoadCombo()
        Me.Text = sText
        ' Val reads the leading digit as the comparison index; a non-digit first character gives
        ' 0.
        cmbValidation.SelectedIndex = Val(modGlobal.LeftString(sSqlTxt, 1))
        ' A title starting with "D" means there is no index prefix, so the text starts at
        ' character 1; otherwise the first character is skipped, so "2SELECT x" shows as "SELECT
        ' x".
        txtTXT.Text = Mid(sSqlTxt, IIf(modGlobal.LeftString(sText, 1) = "D", 1, 2))
        Label6.Visible = False
        cmbValidation.Visible = False
        Label1.Visible = False
        cmbFLD.Visible = False
        m_OK = False

        Me.ShowDialog()
        ' Only OK with a nonzero status writes back. Index 1 with "SELECT a" gives "1SELECT a".
        If iStatus <> 0 And m_OK Then
            sSqlTxt = IIf(modGlobal.LeftString(sText, 1) = "D", "", cmbValidation.SelectedIndex) & Me.txtTXT.Text
        End If
        bOK = m_OK
        Me.Close()

    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The check is trimmed and case-insensitive: "  exec sp1" passes, "SELECTX" fails because
        ' the trailing space is required, and blank text is accepted.
        If modGlobal.LeftString(txtTXT.Text.Trim, 7).ToUpper = "SELECT " Or modGlobal.LeftString(txtTXT.Text.Trim, 5).ToUpper = "EXEC " Or txtTXT.Text.Trim = "" Then
            m_OK = True
            ' Closing ends ShowDialog; a modal form is not disposed on Close, so ShowForm can still
            ' read the controls after ShowDialog returns.
            Me.Close()
        Else
            MsgBox("Incorrect Syntax, use SELECT query or EXEC <STORED PROCEDURE>", MsgBoxStyle.Information)
            Me.txtTXT.Focus()
        End If
    End Sub

    Public Function OKEnable() As Boolean
        OKEnable = False
        ' Blank text disables OK unless the status is 2, which lets an empty query be saved.
        If Me.txtTXT.Text.ToString.Trim.Length = 0 And m_Status <> 2 Then Exit Function
        OKEnable = True
    End Function
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' m_OK stays False, so ShowForm writes nothing back.
        Me.Close()
    End Sub

    Private Sub txtTXT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTXT.TextChanged
        cmdOK.Enabled = OKEnable()
    End Sub

    Private Sub frmTXT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub
    Private Sub LoadCombo()
        With cmbValidation
            .Items.Clear()
            .Items.Add("Less Than and Equal To")
            .Items.Add("Less Than")
            .Items.Add("Greater Than")
            .Items.Add("Greater Than and Equal To")
            .SelectedIndex = 0
        End With

        With cmbFLD
            ' A blank list leaves cmbFLD as it was, including items from an earlier call.
            If m_FieldsList.Trim = "" Then Exit Sub
            Dim sFields As String() = m_FieldsList.Split(",")

            .Items.Clear()
            For i As Integer = 0 To sFields.Count - 1
                .Items.Add(sFields(i))
            Next i
        End With
    End Sub

    Private Sub cmbFLD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFLD.SelectedIndexChanged


    End Sub


    Private Sub cmbFLD_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFLD.SelectedValueChanged
    End Sub

    Private Sub cmbFLD_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFLD.SelectionChangeCommitted
        ' Picking "ID" after "SELECT " gives "SELECT $ID$"; clearing the selection lets the same
        ' field be picked again.
        txtTXT.Text = txtTXT.Text & "$" & cmbFLD.Text & "$"
        cmbFLD.SelectedIndex = -1
    End Sub
End Class
