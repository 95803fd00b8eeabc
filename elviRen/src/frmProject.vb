''' <summary>
''' Maintains project records in a single-record form. Navigation, add, edit, save, find and delete
''' each end by calling LoadData. LoadData asks the Common business object for one row of
''' tblProjects and copies its ID and description into the two text boxes. The iStatus field holds
''' the edit state (0 browsing, 1 adding, 2 editing) and controls both closing and the description
''' check. The prevID field remembers which record to return to when an add or edit is cancelled.
''' Load must run first, because it creates both business objects and sets the table, key field and
''' sort field that LoadData relies on.
''' </summary>
Public Class frmProject

    ''' <summary>
    ''' Edit state: 0 while browsing, 1 after GoAdd, 2 after GoEdit; GoSave and GoCancel reset it to
    ''' 0.
    ''' </summary>
    Dim iStatus As Integer

    Dim objProject As elbeZa.BusinessLayer.Project
    Dim objCommon As elbeZa.BusinessLayer.Common

    Dim prevID As Long
    ''' <summary>
    ''' Set from outside through CancelStatus; while True, txtPrjDesc_Validating skips its
    ''' description check.
    ''' </summary>
    Dim bCancel As Boolean

    Public Sub CancelStatus(ByVal bStatus As Boolean)
        bCancel = bStatus
    End Sub


    ''' <summary>
    ''' The protected "elviRen ERP" record does not reapply the edit state on activation.
    ''' </summary>
    Private Sub frmProject_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If txtPrjDesc.Text <> "elviRen ERP" Then SetStatus(iStatus)
        If Me.ActiveControl IsNot Nothing Then Me.ActiveControl.CausesValidation = True
    End Sub

    Private Sub frmProject_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If Me.ActiveControl Is Nothing Then Exit Sub
        ' Turned off so that focus leaving this form does not raise Validating on the active box;
        ' Activated turns it back on.
        Me.ActiveControl.CausesValidation = False
    End Sub

    Private Sub frmProject_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is allowed only while browsing; during an add or edit the close is cancelled and
        ' the form stays open with its input.
        If iStatus = 0 Then
            SetStatus(-1)
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub frmProject_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        objProject = New elbeZa.BusinessLayer.Project
        objCommon = New elbeZa.BusinessLayer.Common

        objProject.ConnectionString = gConnectionString
        ' These settings tell every later GetData call in LoadData which table, key column and
        ' sort column to use.
        objCommon.TableName = "tblProjects"
        objCommon.IDFld = "prjID"
        objCommon.SortFld = "prjDesc"

        ' With no arguments this is mode 0 with ID 0.
        LoadData()
    End Sub

    Private Sub frmProject_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    End Sub

    Private Sub frmProject_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
    End Sub


    Private Sub frmProject_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    End Sub

    Private Sub frmProject_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
    End Sub

    Public Sub GoBack()
        LoadData(1, Val(txtPrjID.Text), Trim(txtPrjDesc.Text))
    End Sub

    Public Sub GoFirst()
        LoadData(3)
    End Sub

    Public Sub GoLast()
        LoadData(4)
    End Sub

    Public Sub GoNext()
        LoadData(2, Val(txtPrjID.Text), Trim(txtPrjDesc.Text))
    End Sub

    Public Sub GoAdd()
        iStatus = 1
        ' Kept so GoCancel can reload the record shown before adding.
        prevID = Val(txtPrjID.Text)

        EmptyControls(Me)
        txtPrjDesc.Focus()
    End Sub

    Public Sub GoEdit()
        iStatus = 2
        prevID = Val(txtPrjID.Text)
        ' Reloads the stored values of the current record before editing starts.
        LoadData(0, prevID)
        txtPrjDesc.Focus()
    End Sub

    Public Function GoSave() As Boolean
        Dim dt As DataTable

        objProject.prjDesc = StringWithSingleQuote(Trim(txtPrjDesc.Text))
        objProject.prjID = Val(txtPrjID.Text)

        ' On a failed check the function returns its default False, and iStatus stays in add or
        ' edit.
        If Not objProject.SaveValidated(txtPrjDesc) Then
            Exit Function
        End If

        dt = objProject.SaveProject()
        ' iStatus returns to browsing before the reload, and the reload uses the ID column of the
        ' first row SaveProject returns.
        iStatus = 0
        LoadData(0, Val(dt.Rows(0).Item("ID").ToString))

        Return True
    End Function

    Public Sub GoCancel()
        iStatus = 0
        LoadData(0, prevID)
    End Sub

    Public Sub GoFind()
        Dim bRecSelected As Boolean = False
        Dim sRetFldVal As String = ""
        Dim SQLParam(0) As SqlClient.SqlParameter
        SQLParam(0) = New SqlClient.SqlParameter _
                  ("@m_SQL", "SELECT prjID,prjDesc AS [Project Name] FROM tblProjects ORDER BY prjDesc")

        ' If nothing is picked, the record shown stays.
        frmHelp.ShowForm(gConnectionString, "spRunQuery", bRecSelected, _
                  sRetFldVal, 0, SQLParam, 0)

        If bRecSelected Then LoadData(0, Val(sRetFldVal))
    End Sub

    Public Sub GoDelete()
        Dim sMsg As String

        ' The reserved description that Activated leaves alone is refused here, before any
        ' confirmation is asked.
        If txtPrjDesc.Text = "elviRen ERP" Then
            MsgBox("Can't delete", MsgBoxStyle.Information)
            Exit Sub
        End If

        sMsg = "Are you sure, you want to delete it"
        ' DefaultButton2 makes No the default, so pressing Enter does not delete.
        If MsgBox(sMsg, MsgBoxStyle.Information Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        objProject.prjID = Val(txtPrjID.Text)
        objProject.DeleteProject()


        ' The text boxes still hold the deleted record's ID and description, so mode 1 looks for
        ' the record before it. If none comes back, LoadData returns False and the default load
        ' with mode 0 and ID 0 runs instead.
        If Not LoadData(1, Val(txtPrjID.Text), Trim(txtPrjDesc.Text)) Then
            LoadData()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Public Sub GoClose()
        If iStatus <> 0 Then
            Exit Sub
        Else
            Me.Close()
        End If
    End Sub

    Private Sub txtPrjDesc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPrjDesc.Validating
        ' Nothing is checked while browsing or while bCancel is set. e.Cancel is not set here, so
        ' an empty name shows a message and moves focus back rather than blocking the move.
        If iStatus = 0 Or bCancel Then Exit Sub
        If sender.TEXT = "" And iStatus <> 0 Then
            MsgBox("Insert Name", MsgBoxStyle.Information)
            txtPrjDesc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The iStatus parameter shadows the field and is a lookup mode for GetData, not the edit
    ''' state. Callers pass 0 with an ID to load that record; GoBack passes 1 and GoNext passes 2,
    ''' each with the current ID and description; GoFirst passes 3 and GoLast passes 4. The result
    ''' is True only when a row comes back. On Nothing or an empty table, the boxes keep their
    ''' values and the result stays False.
    ''' </summary>
    Private Function LoadData(Optional ByVal iStatus As Integer = 0, Optional ByVal iID As Integer = 0, Optional ByVal sPrjDesc As String = "") As Boolean
        Dim dt As DataTable = Nothing

        objCommon.Status = iStatus
        objCommon.ID = iID
        objCommon.SortFldValue = sPrjDesc
        objCommon.SQLQuery = ""

        dt = objCommon.GetData(gConnectionString)

        If dt Is Nothing Then
            Exit Function
        End If

        If dt.Rows.Count = 0 Then
            Exit Function
        End If
        LoadData = True

        ' Only the first returned row is shown.
        txtPrjID.Text = Val(dt.Rows(0).Item("prjID").ToString)
        txtPrjDesc.Text = dt.Rows(0).Item("prjDesc").ToString

    End Function

    Private Sub txtPrjDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrjDesc.TextChanged

    End Sub
End Class
