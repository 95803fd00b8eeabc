''' <summary>
''' Prepares a purchase request. ShowForm writes one encrypted row of registration and machine data
''' to a file in the application folder. It then fills the message box with that file's path and the
''' kind of key requested, and shows the form modally. Enter is turned into Tab, and mouse wheel and
''' scroll events redraw the form through the same Paint handler.
''' </summary>
Public Class frmPurchase
    Private objCommon As elbeZa.BusinessLayer.Common

    Private bCancel As Boolean
    Private m_OK As Boolean

    Public Sub CancelStatus(ByVal bStatus As Boolean)
        bCancel = bStatus
    End Sub


    Private Sub frmPurchase_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles Me.KeyDown

        ' Sending Tab moves focus to the next control, so Enter advances through the fields.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub frmPurchase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor


        objCommon = New elbeZa.BusinessLayer.Common

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmPurchase_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Builds paint arguments over the whole client area, with a fresh Graphics from
        ' CreateGraphics, so the Paint handler redraws after wheel scrolling.
        Dim PaintEventArgs As New PaintEventArgs(CreateGraphics, ClientRectangle)
        frmPurchase_Paint(Me, PaintEventArgs)
    End Sub


    Private Sub frmPurchase_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        objGrad.PaintForm(Me, e)
    End Sub

    Private Sub frmPurchase_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
        Dim PaintEventArgs As New PaintEventArgs(CreateGraphics, ClientRectangle)
        frmPurchase_Paint(Me, PaintEventArgs)

    End Sub

    Public Sub ShowForm()
        Dim FileName As String = gAppPath & "\Order.DAT"

        ' The old file is deleted first because ADO's Recordset.Save raises an error when the
        ' target file already exists.
        If My.Computer.FileSystem.FileExists(FileName) Then
            My.Computer.FileSystem.DeleteFile(FileName)
        End If

        ' A disconnected recordset with eight nullable 255-character text fields is built in
        ' memory only to be saved as a file.
        Dim rs As New ADODB.Recordset

        With rs

            .Fields.Append("F1", ADODB.DataTypeEnum.adVarChar, 255, ADODB.FieldAttributeEnum.adFldIsNullable)
            .Fields.Append("F2", ADODB.DataTypeEnum.adVarChar, 255, ADODB.FieldAttributeEnum.adFldIsNullable)
            .Fields.Append("F3", ADODB.DataTypeEnum.adVarChar, 255, ADODB.FieldAttributeEnum.adFldIsNullable)
            .Fields.Append("F4", ADODB.DataTypeEnum.adVarChar, 255, ADODB.FieldAttributeEnum.adFldIsNullable)
            .Fields.Append("F5", ADODB.DataTypeEnum.adVarChar, 255, ADODB.FieldAttributeEnum.adFldIsNullable)
            .Fields.Append("F6", ADODB.DataTypeEnum.adVarChar, 255, ADODB.FieldAttributeEnum.adFldIsNullable)
            .Fields.Append("F7", ADODB.DataTypeEnum.adVarChar, 255, ADODB.FieldAttributeEnum.adFldIsNullable)
            .Fields.Append("F8", ADODB.DataTypeEnum.adVarChar, 255, ADODB.FieldAttributeEnum.adFldIsNullable)
            .Open()

            .AddNew()
            ' Booleans become 1 or 0 before encryption, so F1 and F8 each hold an encrypted digit.
            ' Every field passes through EncryptText, and the machine UUID goes through EncryptKey
            ' first.
            .Fields("F1").Value = EncryptText(IIf(RegistrationDetails.Expired, 1, 0))
            .Fields("F2").Value = EncryptText(EncryptKey(MachineInfo.UUID))
            .Fields("F3").Value = EncryptText(RegistrationDetails.FirstDate)
            .Fields("F4").Value = EncryptText(RegistrationDetails.LastDate)
            .Fields("F5").Value = EncryptText(RegistrationDetails.ProductVersion)
            .Fields("F6").Value = EncryptText("NEW")
            .Fields("F7").Value = EncryptText("elviRen")
            .Fields("F8").Value = EncryptText(IIf(RegistrationDetails.Restored, 1, 0))

            ' Update commits the new row before Save, so the saved file contains it.
            .Update()
            .Save(FileName)

            .Close()

        End With
        rs = Nothing

        Dim sMsg As String
        ' The wording asks for a re-activation key when ProgramInfo.IsValidKey is True, and for a
        ' product key otherwise.
        sMsg = "For purchasing the " & IIf(ProgramInfo.IsValidKey, "Re-activation", "Product")
        sMsg = sMsg & " Key mail me following file on following EMail Address" & vbCrLf & vbCrLf
        sMsg = sMsg & "File : " & FileName & vbCrLf & vbCrLf
        sMsg = sMsg & "EMail Address : orders@mail.example, orders2@mail.example"
        txtPurchaseMSG.Text = sMsg

        ' The form is shown modally, so ShowForm returns only after it is closed.
        Me.ShowDialog()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
