Imports System.Data.SqlClient
Imports elbeZa.BusinessLayer
Imports elbeZa.DataLayer

''' <summary>
''' User's Rights: pick a user and a project, and the project's menus are listed with that user's
''' rights. dtUR holds the rights rows of tblUserRights for the pair (columns as frmMenuRights edits
''' them); frmMenuRights changes the selected menu's row, and Save writes the changed rows through
''' spUpdateRights.
''' </summary>
Public Class frmRights

    Private objCommon As Common
    Private dtUR As DataTable
    ' The user and project whose rights are listed.
    Private m_UID As Long
    Private m_PRJID As Long
    ' The rights columns, in the order of the list's columns after the menu name.
    Private ReadOnly sRightCols() As String = {"SHOW_YN", "ADD_YN", "EDIT_YN", "FIND_YN", "DELETE_YN", "FIRST_YN", "BACK_YN", "NEXT_YN", "LAST_YN"}

    ''' <summary>
    ''' Shows the dialog modally with the first user and project chosen. The flag is not used: the
    ''' form always offers every user and project.
    ''' </summary>
    Public Sub ShowForm(ByVal bLoad As Boolean)
        objCommon = New Common
        objCommon.LoadCombo(gConnectionString, "SELECT UID,USER_NAME FROM tblUsers ORDER BY USER_NAME", cmbUSERNAME, "UID", "USER_NAME")
        objCommon.LoadCombo(gConnectionString, "SELECT prjID,prjDesc FROM tblProjects ORDER BY prjDesc", cmbPROJECT, "prjID", "prjDesc")
        If cmbUSERNAME.Items.Count > 0 Then cmbUSERNAME.SelectedIndex = 0
        If cmbPROJECT.Items.Count > 0 Then cmbPROJECT.SelectedIndex = 0
        LoadRights()
        ShowDialog()
    End Sub

    Private Sub frmRights_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' The main operations panel is hidden while this dialog is active, as in the other dialogs.
        frmMain.pnlOperations.Visible = False
    End Sub

    Private Sub frmRights_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        frmMain.pnlOperations.Visible = Not ProgramInfo.IsExpireVersion
    End Sub

    ''' <summary>
    ''' Reads the rights of the chosen user in the chosen project and lists the project's menus.
    ''' </summary>
    Private Sub LoadRights()
        Dim objDAL As New DAL
        Dim dtMenus As DataTable
        Dim lvItem As ListViewItem

        m_UID = Val(cmbUSERNAME.SelectedValue & "")
        m_PRJID = Val(cmbPROJECT.SelectedValue & "")
        dtUR = objDAL.GenerateDataTable(gConnectionString, _
                "SELECT UID,PRJID,MNUID,SHOW_YN,ADD_YN,EDIT_YN,FIND_YN,DELETE_YN,FIRST_YN,BACK_YN,NEXT_YN,LAST_YN " & _
                "FROM tblUserRights WHERE UID=@m_UID AND PRJID=@m_PRJID", CommandType.Text, _
                New SqlParameter() {New SqlParameter("@m_UID", m_UID), New SqlParameter("@m_PRJID", m_PRJID)})
        dtMenus = objDAL.GenerateDataTable(gConnectionString, _
                "SELECT MNUID,MNUNAME FROM tblMenus WHERE PRJID=@m_PRJID ORDER BY MNUNAME", CommandType.Text, _
                New SqlParameter() {New SqlParameter("@m_PRJID", m_PRJID)})

        lvRights.Items.Clear()
        For Each drMenu As DataRow In dtMenus.Rows
            lvItem = lvRights.Items.Add(drMenu("MNUNAME").ToString)
            lvItem.Tag = drMenu("MNUID").ToString
            For Each sCol As String In sRightCols
                lvItem.SubItems.Add("")
            Next
            ShowRights(lvItem)
        Next
        cmdRights.Enabled = (lvRights.Items.Count > 0)
    End Sub

    ''' <summary>
    ''' Shows the menu's row of dtUR in its list entry: "Yes"/"No" per right, "No" when it has no row.
    ''' </summary>
    Private Sub ShowRights(ByVal lvItem As ListViewItem)
        Dim drRights() As DataRow = dtUR.Select("MNUID=" & Val(lvItem.Tag))
        Dim iCol As Integer

        For iCol = 0 To sRightCols.Length - 1
            lvItem.SubItems(iCol + 1).Text = "No"
            If drRights.Length > 0 Then
                lvItem.SubItems(iCol + 1).Text = IIf(drRights(0)(sRightCols(iCol)).ToString.ToUpper = "TRUE", "Yes", "No")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens frmMenuRights for the selected menu with its present rights ("ADD,EDIT,..."); OK there
    ''' changes or adds the menu's row of dtUR.
    ''' </summary>
    Private Sub EditRights()
        Dim bOK As Boolean
        Dim sRights As String = ""
        Dim lMNUID As Long
        Dim drRights() As DataRow

        If lvRights.SelectedItems.Count = 0 Then
            MsgBox("Select a menu", MsgBoxStyle.Information)
            Exit Sub
        End If
        lMNUID = Val(lvRights.SelectedItems(0).Tag)
        drRights = dtUR.Select("MNUID=" & lMNUID)
        If drRights.Length > 0 Then
            For Each sCol As String In sRightCols
                If sCol <> "SHOW_YN" And drRights(0)(sCol).ToString.ToUpper = "TRUE" Then sRights = sRights & sCol.Replace("_YN", "") & ","
            Next
        End If

        frmMenuRights.ShowForm(bOK, dtUR, sRights, m_UID, m_PRJID, lMNUID)
        If bOK Then ShowRights(lvRights.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' Writes every added or changed row of dtUR with spUpdateRights.
    ''' </summary>
    Private Sub SaveRights()
        Dim dtChanged As DataTable = dtUR.GetChanges
        Dim pParam() As SqlParameter

        Cursor.Current = Cursors.WaitCursor
        If dtChanged IsNot Nothing Then
            For Each drRights As DataRow In dtChanged.Rows
                pParam = New SqlParameter() {New SqlParameter("@m_UID", drRights("UID")), _
                                             New SqlParameter("@m_PRJID", drRights("PRJID")), _
                                             New SqlParameter("@m_MNUID", drRights("MNUID")), _
                                             New SqlParameter("@m_SHOW_YN", drRights("SHOW_YN")), _
                                             New SqlParameter("@m_ADD_YN", drRights("ADD_YN")), _
                                             New SqlParameter("@m_EDIT_YN", drRights("EDIT_YN")), _
                                             New SqlParameter("@m_FIND_YN", drRights("FIND_YN")), _
                                             New SqlParameter("@m_DELETE_YN", drRights("DELETE_YN")), _
                                             New SqlParameter("@m_FIRST_YN", drRights("FIRST_YN")), _
                                             New SqlParameter("@m_BACK_YN", drRights("BACK_YN")), _
                                             New SqlParameter("@m_NEXT_YN", drRights("NEXT_YN")), _
                                             New SqlParameter("@m_LAST_YN", drRights("LAST_YN"))}
                objCommon.GetHelpData(gConnectionString, "spUpdateRights", pParam)
            Next
        End If
        dtUR.AcceptChanges()
        Cursor.Current = Cursors.Default
        MsgBox("Rights are saved successfully", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Before another user or project is listed, or the form closes, unsaved rights may be saved.
    ''' </summary>
    Private Sub AskSave()
        If dtUR.GetChanges Is Nothing Then Exit Sub
        If MsgBox("Save the changed rights?", vbInformation + vbYesNo) = vbYes Then SaveRights()
    End Sub

    Private Sub cmbUSERNAME_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUSERNAME.SelectionChangeCommitted
        AskSave()
        LoadRights()
    End Sub

    Private Sub cmbPROJECT_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPROJECT.SelectionChangeCommitted
        AskSave()
        LoadRights()
    End Sub

    Private Sub lvRights_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvRights.DoubleClick
        EditRights()
    End Sub

    Private Sub cmdRights_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRights.Click
        EditRights()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        SaveRights()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        AskSave()
        Me.Close()
    End Sub
End Class
