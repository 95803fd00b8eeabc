' Shows a modal lookup list: ShowForm loads rows from a stored procedure into the grid, hides up
' to five columns the caller names, shows the dialog and, on OK, copies cells of the selected row
' back through its ByRef arguments. Typing in the filter box reloads the data and narrows it with
' a LIKE filter on one column, which is the first visible column unless the user has clicked a
' column header. The grid and the filter box pass focus and keystrokes to each other, so the user
' can type and move through rows without the mouse. The connection string, procedure name,
' parameters and hidden column indexes are kept in fields because each reload needs them again.
Imports System.Data.SqlClient

Public Class frmHelp

    ''' <summary>
    ''' Replaced by a new instance on each LoadData call and used only there to fetch the rows.
    ''' </summary>
    Private objCommon As elbeZa.BusinessLayer.Common

    ''' <summary>
    ''' The result ShowForm hands back in bOK. It starts from the caller's value, and only
    ''' cmdOK_Click changes it, setting it from whether a row is selected.
    ''' </summary>
    Private m_OK As Boolean
    ''' <summary>
    ''' Kept from ShowForm, together with the procedure name and parameters, so
    ''' txtFilter_TextChanged can run the same query again on each change of the filter text.
    ''' </summary>
    Private m_ConnectionString As String
    Private m_SPName As String
    Private m_PARAM As SqlParameter()

    ''' <summary>
    ''' Header text of the column the filter applies to. While it is empty LoadData applies no
    ''' filter, so the first load in ShowForm shows every row.
    ''' </summary>
    Private sColumnHDR As String = ""
    ''' <summary>
    ''' Column indexes to hide, -1 for none. LoadData hides these columns again after each
    ''' rebinding.
    ''' </summary>
    Private hCOL As Integer
    Private hCOL2 As Integer
    Private hCOL3 As Integer
    Private hCOL4 As Integer
    Private hCOL5 As Integer
    Private cCOL As Integer = -1

    Private Sub frmHelp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

    End Sub

    ''' <summary>
    ''' Redraws the form's background when the wheel turns, by calling the Paint handler with a
    ''' Graphics made for the whole client area. The Graphics is disposed once that call returns.
    ''' </summary>
    Private Sub frmHelp_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

        Dim graphicsObj As Graphics
        graphicsObj = Me.CreateGraphics()

        Dim myPaint As New PaintEventArgs(graphicsObj, Me.ClientRectangle)
        frmHelp_Paint(Me, myPaint)
        graphicsObj.Dispose()

    End Sub

    ''' <summary>
    ''' The wheel and scroll handlers call this method directly with PaintEventArgs of their own, so
    ''' it must not rely on the clip rectangle of a real paint.
    ''' </summary>
    Private Sub frmHelp_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        'Instantiate colour painting object
        objGrad.PaintForm(Me, e)

    End Sub

    ''' <summary>
    ''' Same redraw as on the mouse wheel, so the background is painted again after scrolling.
    ''' </summary>
    Private Sub frmHelp_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll

        Dim graphicsObj As Graphics
        graphicsObj = Me.CreateGraphics()

        Dim myPaint As New PaintEventArgs(graphicsObj, Me.ClientRectangle)
        frmHelp_Paint(Me, myPaint)
        graphicsObj.Dispose()

    End Sub

    ''' <summary>
    ''' Every hide-column and index argument uses -1 for not used. Each iAIndexN picks the cell
    ''' whose text goes into sAdditionalReturnN, and iIndex does the same for sReturnValue. sText is
    ''' put in the filter box before the dialog opens.
    ''' </summary>
    Public Sub ShowForm(ByVal sConnectionString As String, ByVal sSPName As String, ByRef bOK As Boolean, _
                        Optional ByRef sReturnValue As String = "", Optional ByVal iIndex As Integer = -1, _
                        Optional ByVal pParam() As SqlParameter = Nothing, Optional ByVal iHideColumn As Integer = -1, _
                        Optional ByVal iHideColumn2 As Integer = -1, Optional ByVal iHideColumn3 As Integer = -1, _
                        Optional ByVal iHideColumn4 As Integer = -1, Optional ByVal iHideColumn5 As Integer = -1, _
                        Optional ByRef sAdditionalReturn1 As String = "", Optional ByVal iAIndex1 As Integer = -1, _
                        Optional ByRef sAdditionalReturn2 As String = "", Optional ByVal iAIndex2 As Integer = -1, _
                        Optional ByRef sAdditionalReturn3 As String = "", Optional ByVal iAIndex3 As Integer = -1, _
                        Optional ByRef sAdditionalReturn4 As String = "", Optional ByVal iAIndex4 As Integer = -1, _
                        Optional ByRef sAdditionalReturn5 As String = "", Optional ByVal iAIndex5 As Integer = -1, _
                        Optional ByRef sAdditionalReturn6 As String = "", Optional ByVal iAIndex6 As Integer = -1, _
                        Optional ByRef sAdditionalReturn7 As String = "", Optional ByVal iAIndex7 As Integer = -1, _
                        Optional ByRef sAdditionalReturn8 As String = "", Optional ByVal iAIndex8 As Integer = -1, _
                        Optional ByRef sAdditionalReturn9 As String = "", Optional ByVal iAIndex9 As Integer = -1, _
                        Optional ByRef sAdditionalReturn10 As String = "", Optional ByVal iAIndex10 As Integer = -1, _
                        Optional ByVal sText As String = "")

        Cursor.Current = Cursors.WaitCursor

        m_OK = bOK
        m_ConnectionString = sConnectionString
        m_SPName = sSPName
        m_PARAM = pParam

        ' These fields must be set before LoadData runs, because LoadData reads them when it binds
        ' the grid.
        hCOL = iHideColumn
        hCOL2 = iHideColumn2
        hCOL3 = iHideColumn3
        hCOL4 = iHideColumn4
        hCOL5 = iHideColumn5

        ' sColumnHDR is still empty here, so this load is not filtered.
        Call LoadData(sConnectionString, sSPName, pParam)

        ' When the procedure returns no rows the dialog is never shown: bOK and all return
        ' arguments keep the caller's values and the form is only closed.
        If dgvHelp.RowCount > 0 Then

            If iHideColumn >= 0 Then dgvHelp.Columns(iHideColumn).Visible = False
            If iHideColumn2 >= 0 Then dgvHelp.Columns(iHideColumn2).Visible = False
            If iHideColumn3 >= 0 Then dgvHelp.Columns(iHideColumn3).Visible = False
            If iHideColumn4 >= 0 Then dgvHelp.Columns(iHideColumn4).Visible = False
            If iHideColumn5 >= 0 Then dgvHelp.Columns(iHideColumn5).Visible = False

            ' The filter column is the first visible one among indexes 0 to 5. If all six are
            ' hidden, the label and sColumnHDR stay as they were.
            If dgvHelp.Columns(0).Visible Then
                sColumnHDR = dgvHelp.Columns(0).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            ElseIf dgvHelp.Columns(1).Visible Then
                sColumnHDR = dgvHelp.Columns(1).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            ElseIf dgvHelp.Columns(2).Visible Then
                sColumnHDR = dgvHelp.Columns(2).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            ElseIf dgvHelp.Columns(3).Visible Then
                sColumnHDR = dgvHelp.Columns(3).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            ElseIf dgvHelp.Columns(4).Visible Then
                sColumnHDR = dgvHelp.Columns(4).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            ElseIf dgvHelp.Columns(5).Visible Then
                sColumnHDR = dgvHelp.Columns(5).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            End If

            ' Order matters: sColumnHDR is set above, so when this assignment raises TextChanged
            ' the reload filters on that column. Example: with column 0 headed Code visible and
            ' sText 12, the dialog opens with only the rows whose Code contains 12. An empty sText
            ' on an empty box raises no event and causes no reload.
            txtFilter.Text = sText

            Cursor.Current = Cursors.Default

            ' Blocks until OK, Cancel, a double click, or Enter or Escape in the grid closes the
            ' form.
            ShowDialog()

            bOK = m_OK
            If m_OK Then
                ' Each value is read from the first selected row and converted with ToString, so
                ' numbers and dates come back as text. m_OK is True here only after cmdOK_Click
                ' has found a selected row.
                If iIndex >= 0 Then sReturnValue = dgvHelp.SelectedRows(0).Cells(iIndex).Value.ToString
                If iAIndex1 >= 0 Then sAdditionalReturn1 = dgvHelp.SelectedRows(0).Cells(iAIndex1).Value.ToString
                If iAIndex2 >= 0 Then sAdditionalReturn2 = dgvHelp.SelectedRows(0).Cells(iAIndex2).Value.ToString
                If iAIndex3 >= 0 Then sAdditionalReturn3 = dgvHelp.SelectedRows(0).Cells(iAIndex3).Value.ToString
                If iAIndex4 >= 0 Then sAdditionalReturn4 = dgvHelp.SelectedRows(0).Cells(iAIndex4).Value.ToString
                If iAIndex5 >= 0 Then sAdditionalReturn5 = dgvHelp.SelectedRows(0).Cells(iAIndex5).Value.ToString
                If iAIndex6 >= 0 Then sAdditionalReturn6 = dgvHelp.SelectedRows(0).Cells(iAIndex6).Value.ToString
                If iAIndex7 >= 0 Then sAdditionalReturn7 = dgvHelp.SelectedRows(0).Cells(iAIndex7).Value.ToString
                If iAIndex8 >= 0 Then sAdditionalReturn8 = dgvHelp.SelectedRows(0).Cells(iAIndex8).Value.ToString
                If iAIndex9 >= 0 Then sAdditionalReturn9 = dgvHelp.SelectedRows(0).Cells(iAIndex9).Value.ToString
                If iAIndex10 >= 0 Then sAdditionalReturn10 = dgvHelp.SelectedRows(0).Cells(iAIndex10).Value.ToString
            End If

        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Closing here leaves m_OK untouched, so ShowForm hands back in bOK the value that bOK held on
    ''' entry.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' A filter that matches no row leaves nothing selected, and that is no choice.
        m_OK = dgvHelp.SelectedRows.Count > 0
        ' Closing ends ShowDialog but keeps the grid and its selection for ShowForm to read. m_OK,
        ' not the DialogResult, reports the choice.
        Me.Close()
    End Sub

    Private Sub dgvHelp_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvHelp.CellContentClick

    End Sub

    ''' <summary>
    ''' Runs the procedure again on every call, filters the rows through the DataTable's default
    ''' view and binds that view to the grid. bChange is True only when called from a text change,
    ''' so the header choice in cCOL is applied only then, and ShowForm's first call takes the first
    ''' visible column.
    ''' </summary>
    Private Sub LoadData(ByVal sConnectionString As String, ByVal sSPName As String, Optional ByVal pParam() As SqlParameter = Nothing, _
                         Optional ByVal bChange As Boolean = False)

        Dim dtHELP As DataTable = New DataTable()

        objCommon = New elbeZa.BusinessLayer.Common()
        dtHELP = objCommon.GetHelpData(sConnectionString, sSPName, pParam)

        ' The grid is unbound first, so a filter that matches nothing leaves it empty instead of
        ' showing the previous rows.
        dgvHelp.DataSource = Nothing
        If txtFilter.Text.Trim <> "" And sColumnHDR.Trim <> "" Then
            ' Quotes are doubled for the filter syntax. For example, column Name and text O'Br
            ' give [Name] LIKE '%O''Br%', which matches the text anywhere in the value. The
            ' wildcards and brackets typed are bracketed, so they match themselves: 5% gives 5[%].
            dtHELP.DefaultView.RowFilter = "[" & sColumnHDR & "]" & " LIKE '%" & System.Text.RegularExpressions.Regex.Replace(txtFilter.Text.Replace("'", "''"), "[\[\]*%]", "[$0]") & "%'"
        End If

        ' Leaving here skips the hiding of columns and the label update, so the filter column
        ' stays the same while the user corrects the text.
        If dtHELP.DefaultView.Count = 0 Then
            Exit Sub
        End If

        dgvHelp.DataSource = dtHELP.DefaultView
        dgvHelp.Refresh()

        ' Rebinding rebuilds the grid's columns, so the hidden ones must be hidden again after
        ' each load.
        If hCOL >= 0 Then dgvHelp.Columns(hCOL).Visible = False
        If hCOL2 >= 0 Then dgvHelp.Columns(hCOL2).Visible = False
        If hCOL3 >= 0 Then dgvHelp.Columns(hCOL3).Visible = False
        If hCOL4 >= 0 Then dgvHelp.Columns(hCOL4).Visible = False
        If hCOL5 >= 0 Then dgvHelp.Columns(hCOL5).Visible = False


        If bChange And cCOL >= 0 Then
            ' cCOL holds the column picked by a header click, so the choice survives each reload.
            ' It is -1 until a header is clicked, and the first visible column stays the filter column.
            sColumnHDR = dgvHelp.Columns(cCOL).HeaderText
            lblFilter.Text = "Filter by " & sColumnHDR
        Else
            ' Same first visible column rule as in ShowForm, checked over indexes 0 to 5.
            If dgvHelp.Columns(0).Visible Then
                sColumnHDR = dgvHelp.Columns(0).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            ElseIf dgvHelp.Columns(1).Visible Then
                sColumnHDR = dgvHelp.Columns(1).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            ElseIf dgvHelp.Columns(2).Visible Then
                sColumnHDR = dgvHelp.Columns(2).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            ElseIf dgvHelp.Columns(3).Visible Then
                sColumnHDR = dgvHelp.Columns(3).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            ElseIf dgvHelp.Columns(4).Visible Then
                sColumnHDR = dgvHelp.Columns(4).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            ElseIf dgvHelp.Columns(5).Visible Then
                sColumnHDR = dgvHelp.Columns(5).HeaderText
                lblFilter.Text = "Filter by " & sColumnHDR
            End If
        End If

    End Sub

    Private Sub dgvHelp_ColumnHeaderCellChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvHelp.ColumnHeaderCellChanged

    End Sub

    ''' <summary>
    ''' Only chooses the filter column. The rows are not filtered again until the filter text next
    ''' changes.
    ''' </summary>
    Private Sub dgvHelp_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvHelp.ColumnHeaderMouseClick
        cCOL = e.ColumnIndex
        sColumnHDR = dgvHelp.Columns(cCOL).HeaderText
        lblFilter.Text = "Filter by " & sColumnHDR
    End Sub

    ''' <summary>
    ''' A double click anywhere on the grid acts as OK, which still needs a selected row.
    ''' </summary>
    Private Sub dgvHelp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvHelp.DoubleClick
        Call cmdOK_Click(sender, e)
    End Sub

    Private Sub dgvHelp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvHelp.GotFocus

    End Sub

    Private Sub dgvHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvHelp.KeyDown

        ' With no current row the grid ignores every key, Escape included.
        If dgvHelp.CurrentRow Is Nothing Then Return

        If e.KeyCode = Keys.Enter Then

            ' Suppressing the key press keeps the grid from also moving to the next row on Enter.
            e.SuppressKeyPress = True
            Call cmdOK_Click(sender, e)

        ElseIf e.KeyCode = Keys.Escape Then

            Call cmdCancel_Click(sender, e)

        ElseIf e.KeyCode <> Keys.Down And e.KeyCode <> Keys.Up Then 'ignore the keys down and up

            ' Any other key goes to the filter box, after End, so it is added to the end of the
            ' existing text. Up and Down stay in the grid for moving between rows. The character
            ' the key types follows in KeyPress: its key code is no character (NumPad5 is 101).
            txtFilter.Focus()
            SendKeys.Send("{END}")

        End If

    End Sub

    Private Sub dgvHelp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvHelp.KeyPress
        ' Only a key that KeyDown handed to the filter box is typed there. With no row left the
        ' grid keeps the focus, and a key sent would come back to it again and again.
        If Not txtFilter.Focused Then Return
        ' + ^ % ~ ( ) { } [ ] are braced, so they are typed instead of read as SendKeys codes.
        ' Backspace takes the filter's last character.
        If e.KeyChar = ControlChars.Back Then
            SendKeys.Send("{BACKSPACE}")
        ElseIf Not Char.IsControl(e.KeyChar) Then
            SendKeys.Send(System.Text.RegularExpressions.Regex.Replace(e.KeyChar, "[+^%~(){}\[\]]", "{$0}"))
        End If
    End Sub

    Private Sub dgvHelp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvHelp.LostFocus

    End Sub

    Private Sub frmHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyDown

        ' Down and Up leave the filter box for the grid: Down lands on the first row and Up on the
        ' last, each on the first visible cell among indexes 0 to 6. Any other key edits the
        ' filter text as usual.
        Select Case e.KeyCode
            Case Keys.Down
                If dgvHelp.RowCount > 0 Then
                    dgvHelp.Focus()
                    With dgvHelp.Rows.Item(0)
                        If .Cells(0).Visible Then
                            dgvHelp.CurrentCell = .Cells(0)
                        ElseIf .Cells(1).Visible Then
                            dgvHelp.CurrentCell = .Cells(1)
                        ElseIf .Cells(2).Visible Then
                            dgvHelp.CurrentCell = .Cells(2)
                        ElseIf .Cells(3).Visible Then
                            dgvHelp.CurrentCell = .Cells(3)
                        ElseIf .Cells(4).Visible Then
                            dgvHelp.CurrentCell = .Cells(4)
                        ElseIf .Cells(5).Visible Then
                            dgvHelp.CurrentCell = .Cells(5)
                        ElseIf .Cells(6).Visible Then
                            dgvHelp.CurrentCell = .Cells(6)
                        End If
                    End With
                End If
            Case Keys.Up
                If dgvHelp.RowCount > 0 Then
                    dgvHelp.Focus()
                    With dgvHelp.Rows.Item(dgvHelp.RowCount - 1)
                        If .Cells(0).Visible Then
                            dgvHelp.CurrentCell = .Cells(0)
                        ElseIf .Cells(1).Visible Then
                            dgvHelp.CurrentCell = .Cells(1)
                        ElseIf .Cells(2).Visible Then
                            dgvHelp.CurrentCell = .Cells(2)
                        ElseIf .Cells(3).Visible Then
                            dgvHelp.CurrentCell = .Cells(3)
                        ElseIf .Cells(4).Visible Then
                            dgvHelp.CurrentCell = .Cells(4)
                        ElseIf .Cells(5).Visible Then
                            dgvHelp.CurrentCell = .Cells(5)
                        ElseIf .Cells(6).Visible Then
                            dgvHelp.CurrentCell = .Cells(6)
                        End If
                    End With
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Each change, whether typed or sent from the grid, runs the stored procedure again with the
    ''' saved arguments and applies the filter again.
    ''' </summary>
    Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        LoadData(m_ConnectionString, m_SPName, m_PARAM, True)
    End Sub

End Class
