''' <summary>
''' A modal dialog that paints its background through the shared modGlobal.objGrad painter and
''' creates a Common business object when it loads. Scrolling and mouse-wheel movement run the same
''' painting as the Paint event, over the whole client area. ShowForm opens the dialog modally,
''' Cancel closes it, and Enter keys reaching the form move focus like Tab.
''' </summary>
Public Class frmRD

    Private objCommon As elbeZa.BusinessLayer.Common
    Private bCancel As Boolean
    Private m_OK As Boolean

    Public Sub CancelStatus(ByVal bStatus As Boolean)
        bCancel = bStatus
    End Sub

    Private Sub frmRD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Enter is sent on as a Tab keystroke, so pressing it steps focus to the next control.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub frmRD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'load common class
        Cursor.Current = Cursors.WaitCursor
        ' The wait cursor set just before covers the construction of this object.
        objCommon = New elbeZa.BusinessLayer.Common
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub frmRD_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Builds paint arguments over the whole client area on a Graphics made here, calls the
        ' Paint handler directly, then disposes that Graphics.
        Dim e1 As PaintEventArgs = New PaintEventArgs(Me.CreateGraphics, Me.ClientRectangle)
        frmRD_Paint(Me, e1)
        e1.Graphics.Dispose()
    End Sub

    Private Sub frmRD_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        modGlobal.objGrad.PaintForm(Me, e)
    End Sub

    Private Sub frmRD_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
        ' Same full-area repaint as the mouse-wheel handler.
        Dim e1 As PaintEventArgs = New PaintEventArgs(Me.CreateGraphics, Me.ClientRectangle)
        frmRD_Paint(Me, e1)
        e1.Graphics.Dispose()
    End Sub

    Public Sub ShowForm()
        ' ShowDialog blocks the caller until the form closes.
        Me.ShowDialog()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the page through the shell, normally in the default browser.
        System.Diagnostics.Process.Start("http://download.cnet.com/RemDesk/3000-7240_4-75206148.html?tag=mncol;1")
    End Sub

End Class
