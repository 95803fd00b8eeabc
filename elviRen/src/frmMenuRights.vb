' A modal dialog that edits eight record rights (add, edit, find, delete, and first/back/next/last
' navigation) for one user, project and menu item. ShowForm ticks the check boxes from a rights
' string, blocks on ShowDialog, and after an OK close rebuilds the string and writes the choices
' into the matching row of the caller's table, adding that row if it is missing. The field m_OK is
' the only link between the OK button and ShowForm. Activating the form hides an operations panel
' on frmMain, and deactivating it shows that panel again unless the program is an expired version.
Imports elbeZa.DataLayer
Imports elbeZa.BusinessLayer
Imports System
Imports System.Data
Public Partial Class frmMenuRights

    ''' <summary>
    ''' Reset to False at the start of each ShowForm call and set to True only by the OK button, so
    ''' closing the dialog any other way counts as a cancel.
    ''' </summary>
    Private m_OK As Boolean
    Private Sub frmMenuRights_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        frmMain.pnlOperations.Visible = False

    End Sub
    ''' <summary>
    ''' Repaints on wheel and scroll through the Paint handler, using a Graphics created here that
    ''' this handler must dispose.
    ''' </summary>
    Private Sub frmMenuRights_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim pe As New System.Windows.Forms.PaintEventArgs(Me.CreateGraphics(), Me.ClientRectangle)
        frmMenuRights_Paint(Me, pe)
        pe.Graphics.Dispose()

    End Sub

    Private Sub frmMenuRights_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        objGrad.PaintForm(Me, e)
    End Sub

    Private Sub frmMenuRights_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
        Dim pe As New System.Windows.Forms.PaintEventArgs(Me.CreateGraphics(), Me.ClientRectangle)
        frmMenuRights_Paint(Me, pe)
        pe.Graphics.Dispose()

    End Sub

    Public Sub ShowForm(ByRef bOK As Boolean, ByRef dtUR As DataTable, ByRef sRights As String, _
                        ByVal UID As Long, ByVal PRJID As Long, ByVal MNUID As Long)

        Dim drTmp As DataRow = Nothing
        Dim bFound As Boolean

        m_OK = False
        ' Each right is ticked when its word appears anywhere in the uppercased text. For example,
        ' "add,find" ticks only Add and Find.
        sRights = sRights.ToUpper()
        chkAdd.Checked = InStr(sRights, "ADD") > 0
        chkEdit.Checked = InStr(sRights, "EDIT") > 0
        chkFind.Checked = InStr(sRights, "FIND") > 0
        chkDelete.Checked = InStr(sRights, "DELETE") > 0
        chkFirst.Checked = InStr(sRights, "FIRST") > 0
        chkBack.Checked = InStr(sRights, "BACK") > 0
        chkNext.Checked = InStr(sRights, "NEXT") > 0
        chkLast.Checked = InStr(sRights, "LAST") > 0

        Me.ShowDialog()

        ' Cleared before the OK test, so a cancelled dialog hands back an empty string through
        ' ByRef.
        sRights = ""
        If m_OK Then
            If chkAdd.Checked Then sRights = sRights & "ADD,"
            If chkEdit.Checked Then sRights = sRights & "EDIT,"
            If chkFind.Checked Then sRights = sRights & "FIND,"
            If chkDelete.Checked Then sRights = sRights & "DELETE,"
            If chkFirst.Checked Then sRights = sRights & "FIRST,"
            If chkBack.Checked Then sRights = sRights & "BACK,"
            If chkNext.Checked Then sRights = sRights & "NEXT,"
            If chkLast.Checked Then sRights = sRights & "LAST,"

            ' Drops the trailing comma, so "ADD,EDIT," becomes "ADD,EDIT".
            sRights = LeftString(sRights, sRights.Length - 1)

            bFound = False
            ' Looks for the first row whose UID, PRJID and MNUID values, read through Val, equal
            ' the arguments. A new row is added only when no row matches.
            For i As Long = 0 To dtUR.Rows.Count - 1
                drTmp = dtUR.Rows.Item(CInt(i))
                If Val(drTmp("UID").ToString) = UID And _
                       Val(drTmp("PRJID").ToString) = PRJID And _
                       Val(drTmp("MNUID").ToString) = MNUID Then
                    bFound = True
                    Exit For
                End If
            Next
            If bFound = False Then
                drTmp = dtUR.NewRow
                drTmp("UID") = UID
                drTmp("PRJID") = PRJID
                drTmp("MNUID") = MNUID
                dtUR.Rows.Add(drTmp)
            End If
            ' SHOW_YN is True when at least one of the eight rights is ticked.
            drTmp("SHOW_YN") = chkAdd.Checked Or chkEdit.Checked Or chkFind.Checked Or chkDelete.Checked Or _
                                chkFirst.Checked Or chkBack.Checked Or chkNext.Checked Or chkLast.Checked
            drTmp("ADD_YN") = chkAdd.Checked
            drTmp("EDIT_YN") = chkEdit.Checked
            drTmp("FIND_YN") = chkFind.Checked
            drTmp("DELETE_YN") = chkDelete.Checked
            drTmp("FIRST_YN") = chkFirst.Checked
            drTmp("BACK_YN") = chkBack.Checked
            drTmp("NEXT_YN") = chkNext.Checked
            drTmp("LAST_YN") = chkLast.Checked
        End If
        ' Reports to the caller whether OK closed the dialog.
        bOK = m_OK

        Me.Close()

    End Sub

    Private Sub frmMenuRights_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' Restores the panel that Activated hid, but keeps it hidden when ProgramInfo reports an
        ' expired version.
        frmMain.pnlOperations.Visible = Not ProgramInfo.IsExpireVersion
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Closing ends ShowDialog; the check boxes keep their values until ShowForm reads them.
        m_OK = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets all eight boxes to one value for the select-all and deselect-all links.
    ''' </summary>
    Private Sub Checks(ByVal bAllValue As Boolean)
        chkAdd.Checked = bAllValue
        chkBack.Checked = bAllValue
        chkDelete.Checked = bAllValue
        chkEdit.Checked = bAllValue
        chkFind.Checked = bAllValue
        chkFirst.Checked = bAllValue
        chkLast.Checked = bAllValue
        chkNext.Checked = bAllValue
    End Sub

    Private Sub frmMenuRights_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub lnkSelectAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSelectAll.LinkClicked
        Checks(True)
    End Sub

    Private Sub lnkDeselectAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDeselectAll.LinkClicked
        Checks(False)
    End Sub
End Class
