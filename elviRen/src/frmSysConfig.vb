' Shows the company details held in objSysConfig for editing and saves them back. ShowForm locks
' the text boxes unless ProgramInfo.IsValidKey is true, then opens the form modally. Load then
' copies objSysConfig's fields into the boxes. OK passes each box through StringWithSingleQuote
' into objSysConfig, calls SaveSysConfig and reports the result; Cancel closes without saving. The
' paint, scroll and wheel handlers all redraw through objGrad.PaintForm.
Imports elbeZa.BusinessLayer
Public Class frmSysConfig
    Private objCommon As Common
    Private bCancel As Boolean
    Private m_OK As Boolean

    Public Sub CancelStatus(ByVal bStatus As Boolean)
        bCancel = bStatus
    End Sub

    Private Sub frmSysConfig_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Turns Enter into a Tab keystroke, so Enter moves focus to the next control.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmSysConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        objCommon = New Common
        LoadData()
        txtCompName.Focus()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    Private Sub frmSysConfig_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Builds a PaintEventArgs over the whole client area and calls the Paint handler directly,
        ' so the background is redrawn at once. The Graphics is disposed here because this handler
        ' created it.
        Dim painte As New PaintEventArgs(Me.CreateGraphics, Me.ClientRectangle)
        Me.frmSysConfig_Paint(Me, painte)
        painte.Graphics.Dispose()
    End Sub

    Private Sub frmSysConfig_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        objGrad.PaintForm(Me, e)
    End Sub

    Private Sub frmSysConfig_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
        ' Same forced repaint as the wheel handler, run on each scroll event.
        Dim painte As New PaintEventArgs(Me.CreateGraphics, Me.ClientRectangle)
        Me.frmSysConfig_Paint(Me, painte)
        painte.Graphics.Dispose()
    End Sub

    Public Sub ShowForm()

        'validate for key
        txtCompName.ReadOnly = Not ProgramInfo.IsValidKey

        ' All seven boxes follow the same key check, set before ShowDialog so they are locked when
        ' the form appears.
        txtCompAddress.ReadOnly = Not ProgramInfo.IsValidKey
        txtCompPhone.ReadOnly = Not ProgramInfo.IsValidKey
        txtCompFax.ReadOnly = Not ProgramInfo.IsValidKey
        txtCompEmail.ReadOnly = Not ProgramInfo.IsValidKey
        txtCompTin.ReadOnly = Not ProgramInfo.IsValidKey
        txtCompEcc.ReadOnly = Not ProgramInfo.IsValidKey

        Me.ShowDialog()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' m_OK is set before saving, so it records the OK press even when the save reports
        ' failure.
        m_OK = True
        SaveData()
        Me.Close()
    End Sub

    Private Sub LoadData()
        txtCompName.Text = objSysConfig.CompName
        txtCompAddress.Text = objSysConfig.CompAddress
        txtCompPhone.Text = objSysConfig.CompPhone
        txtCompFax.Text = objSysConfig.CompFax
        txtCompEmail.Text = objSysConfig.CompEmail
        txtCompTin.Text = objSysConfig.CompTin
        txtCompEcc.Text = objSysConfig.CompECC
    End Sub
    Private Sub SaveData()
        Dim dtbResult As DataTable
        Cursor.Current = Windows.Forms.Cursors.WaitCursor
        objSysConfig.CompName = StringWithSingleQuote(txtCompName.Text.ToString)
        objSysConfig.CompAddress = StringWithSingleQuote(txtCompAddress.Text.ToString)
        objSysConfig.CompPhone = StringWithSingleQuote(txtCompPhone.Text.ToString)
        objSysConfig.CompFax = StringWithSingleQuote(txtCompFax.Text.ToString)
        objSysConfig.CompEmail = StringWithSingleQuote(txtCompEmail.Text.ToString)
        objSysConfig.CompTin = StringWithSingleQuote(txtCompTin.Text.ToString)
        objSysConfig.CompECC = StringWithSingleQuote(txtCompEcc.Text.ToString)

        ' The first cell of the returned table signals the outcome: "0" means not saved, and any
        ' other value counts as saved.
        dtbResult = objSysConfig.SaveSysConfig

        Cursor.Current = Windows.Forms.Cursors.Default

        ' An empty table also falls through to NOTSAVED.
        If dtbResult.Rows.Count <> 0 Then
            If dtbResult.Rows(0).Item(0).ToString = "0" Then
                GoTo NOTSAVED
            Else
                If Not ProgramInfo.IsExpireVersion Then
                    ' The status label uses the raw text-box name, not the StringWithSingleQuote
                    ' value.
                    frmMain.stsProgramStatusLabel.Text = "elviRen Status: Full Version (" & Format(CDate(RegistrationDetails.FirstDate), "dd/MMM/yyyy") & " - " & Format(CDate(RegistrationDetails.LastDate), "dd/MMM/yyyy") & ") (" + txtCompName.Text.ToString + ")"
                End If
                MsgBox("System Configuration has been saved successfully", MsgBoxStyle.Information)
                ' Skips the not-saved message below.
                Exit Sub
            End If
        End If
NOTSAVED:
        MsgBox("System Configuration is not saved", MsgBoxStyle.Information)

    End Sub
End Class
