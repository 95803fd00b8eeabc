''' <summary>
''' The record work of a generated data entry form (frmDataEntry) on a user table: saving the
''' statement the form builds, its images, the delete with its reference check, and the user's
''' rights on the menu that opened the form.
''' </summary>
Public Class DataEntry

    Private m_ConnectionString As String = ""
    Private m_UID As Long
    Private m_ProjectID As Long
    Private m_MNUID As Integer
    Private m_SaveSQLString As String = ""
    Private m_TBLName As String = ""
    Private m_FLDName As String = ""
    Private m_FLDValue As String = ""
    Private m_UpdFld As String = ""
    Private m_IMGData As Object
    Private m_prjID As Long
    Private m_IDFld As String = "ID"

    ''' <summary>
    ''' The right columns of tblUserRights, in table order.
    ''' </summary>
    Private Shared ReadOnly sRightColumns() As String = {"SHOW_YN", "ADD_YN", "EDIT_YN", "FIND_YN", "DELETE_YN", "FIRST_YN", "BACK_YN", "NEXT_YN", "LAST_YN"}

    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' User whose rights UserRights returns.
    ''' </summary>
    Public Property UID() As Long
        Get
            Return m_UID
        End Get
        Set(ByVal value As Long)
            m_UID = value
        End Set
    End Property

    ''' <summary>
    ''' Project of the menu, for UserRights.
    ''' </summary>
    Public Property ProjectID() As Long
        Get
            Return m_ProjectID
        End Get
        Set(ByVal value As Long)
            m_ProjectID = value
        End Set
    End Property

    ''' <summary>
    ''' Menu that opened the form, for UserRights.
    ''' </summary>
    Public Property MNUID() As Integer
        Get
            Return m_MNUID
        End Get
        Set(ByVal value As Integer)
            m_MNUID = value
        End Set
    End Property

    ''' <summary>
    ''' The complete INSERT or UPDATE statement frmDataEntry.GoSave builds.
    ''' </summary>
    Public Property SaveSQLString() As String
        Get
            Return m_SaveSQLString
        End Get
        Set(ByVal value As String)
            m_SaveSQLString = value
        End Set
    End Property

    ''' <summary>
    ''' The user table (its name upper-cased, as Common.TableName).
    ''' </summary>
    Public Property TBLName() As String
        Get
            Return m_TBLName
        End Get
        Set(ByVal value As String)
            m_TBLName = value
        End Set
    End Property

    ''' <summary>
    ''' The first field of the form, the one that identifies a record for images and references.
    ''' </summary>
    Public Property FLDName() As String
        Get
            Return m_FLDName
        End Get
        Set(ByVal value As String)
            m_FLDName = value
        End Set
    End Property

    ''' <summary>
    ''' Value of FLDName in the current record.
    ''' </summary>
    Public Property FLDValue() As String
        Get
            Return m_FLDValue
        End Get
        Set(ByVal value As String)
            m_FLDValue = value
        End Set
    End Property

    ''' <summary>
    ''' The Image field whose picture SaveImage stores.
    ''' </summary>
    Public Property UpdFld() As String
        Get
            Return m_UpdFld
        End Get
        Set(ByVal value As String)
            m_UpdFld = value
        End Set
    End Property

    ''' <summary>
    ''' The picture's bytes (Data2Binary); anything else stores no picture (NULL).
    ''' </summary>
    Public Property IMGData() As Object
        Get
            Return m_IMGData
        End Get
        Set(ByVal value As Object)
            m_IMGData = value
        End Set
    End Property

    ''' <summary>
    ''' The project for CheckTransaction. frmDataEntry.GoDelete then reuses it for the key of the
    ''' record to delete, which is what DeleteDataEntry reads.
    ''' </summary>
    Public Property prjID() As Long
        Get
            Return m_prjID
        End Get
        Set(ByVal value As Long)
            m_prjID = value
        End Set
    End Property

    ''' <summary>
    ''' Key column of TBLName ("ID").
    ''' </summary>
    Public Property IDFld() As String
        Get
            Return m_IDFld
        End Get
        Set(ByVal value As String)
            m_IDFld = value
        End Set
    End Property

    ''' <summary>
    ''' The rights row of tblUserRights for (UID, ProjectID, MNUID), with the flags ADD_YN .. LAST_YN
    ''' as bit. There is always one row. frmDataEntry (Activated) takes the buttons from this row for
    ''' a user who is not an administrator, and with no row at all it hides every button; so when no
    ''' row is stored the row returned here gives every right to a user who has full rights
    ''' (IS_FULLRIGHT or IS_ADMIN in tblUsers, who sees all menus) and none to anyone else, which is
    ''' what the form does without a row.
    ''' </summary>
    Public Function UserRights() As DataTable
        Dim dtRights As DataTable
        Dim dtUser As DataTable
        Dim drRights As DataRow
        Dim bAll As Boolean

        dtRights = RunText(m_ConnectionString, _
                           "SELECT UID, PRJID, MNUID, SHOW_YN, ADD_YN, EDIT_YN, FIND_YN, DELETE_YN, FIRST_YN, BACK_YN, NEXT_YN, LAST_YN " & _
                           "FROM tblUserRights WHERE UID = @UID AND PRJID = @PRJID AND MNUID = @MNUID", _
                           CreateParam("@UID", m_UID), CreateParam("@PRJID", m_ProjectID), CreateParam("@MNUID", CLng(m_MNUID)))
        If dtRights.Rows.Count > 0 Then Return dtRights

        dtUser = RunText(m_ConnectionString, "SELECT IS_ADMIN, IS_FULLRIGHT FROM tblUsers WHERE UID = @UID", CreateParam("@UID", m_UID))
        If dtUser.Rows.Count > 0 Then
            bAll = FlagValue(dtUser.Rows(0)("IS_ADMIN")) Or FlagValue(dtUser.Rows(0)("IS_FULLRIGHT"))
        End If

        ' The query failed outright: build the columns here so the row can still be added.
        If dtRights.Columns.Count = 0 Then
            dtRights.Columns.Add("UID", GetType(Long))
            dtRights.Columns.Add("PRJID", GetType(Long))
            dtRights.Columns.Add("MNUID", GetType(Long))
            For Each sColumn As String In sRightColumns
                dtRights.Columns.Add(sColumn, GetType(Boolean))
            Next
        End If

        drRights = dtRights.NewRow
        drRights("UID") = m_UID
        drRights("PRJID") = m_ProjectID
        drRights("MNUID") = m_MNUID
        For Each sColumn As String In sRightColumns
            drRights(sColumn) = bAll
        Next
        dtRights.Rows.Add(drRights)

        Return dtRights
    End Function

    ''' <summary>
    ''' The first control (the first field) must hold a value. On failure the message names the
    ''' field by its caption label, as frmDataEntry's own checks do, and the control gets the focus.
    ''' </summary>
    Public Function SaveValidated(ByVal FirstCTL As Object) As Boolean
        Dim objLabel As Object = Nothing
        Dim sCaption As String = ""

        If FirstCTL Is Nothing Then Return False
        If Not (TypeOf FirstCTL Is TextBox Or TypeOf FirstCTL Is ComboBox) Then Return True
        If FirstCTL.Text.ToString.Trim <> "" Then Return True

        ' Each generated input is followed by its caption label in the tab order.
        If Not FirstCTL.Parent Is Nothing Then objLabel = FirstCTL.Parent.GetNextControl(FirstCTL, True)
        If Not objLabel Is Nothing Then sCaption = objLabel.Text.ToString
        Return Refuse("Insert value for " & sCaption, FirstCTL)
    End Function

    ''' <summary>
    ''' Runs SaveSQLString (through spRunQuery). The returned table has no rows.
    ''' </summary>
    Public Function SaveDataEntry() As DataTable
        SaveDataEntry = RunQuery(m_ConnectionString, m_SaveSQLString)
    End Function

    ''' <summary>
    ''' Stores the picture IMGData of field UpdFld for the record whose FLDName is FLDValue in table
    ''' TBLName, replacing an earlier one (spSaveImage). Returns the stored row's key as column ID.
    ''' </summary>
    Public Function SaveImage() As DataTable
        SaveImage = RunProcedure(m_ConnectionString, "spSaveImage", _
                                 CreateParam("@m_TBL_NAME", m_TBLName), _
                                 CreateParam("@m_FLD_NAME", m_FLDName), _
                                 CreateParam("@m_FLD_VALUE", m_FLDValue), _
                                 CreateParam("@m_UPD_FLD", m_UpdFld), _
                                 CreateBinaryParam("@m_IMG_DATA", m_IMGData))
    End Function

    ''' <summary>
    ''' Whether the record whose FLDName is FLDValue in TBLName is used elsewhere: spGetIsTransaction
    ''' lists the fields of project prjID that pick from a database list returning TBLName.FLDName,
    ''' and each is searched for FLDValue. One row with the Boolean column isTransaction.
    ''' </summary>
    Public Function CheckTransaction() As DataTable
        Dim dtRefs As DataTable
        Dim dtResult As New DataTable
        Dim bUsed As Boolean = False

        dtRefs = RunProcedure(m_ConnectionString, "spGetIsTransaction", _
                              CreateParam("@m_TBL_NAME", m_TBLName), _
                              CreateParam("@m_FLD_NAME", m_FLDName), _
                              CreateParam("@m_PRJID", m_prjID))

        For Each drRef As DataRow In dtRefs.Rows
            If AnyRow(m_ConnectionString, _
                      "SELECT COUNT(*) FROM " & QuoteName(drRef("REF_TABLE").ToString) & " WHERE " & QuoteName(drRef("REF_FIELD").ToString) & " = @VALUE", _
                      CreateParam("@VALUE", m_FLDValue)) Then
                bUsed = True
                Exit For
            End If
        Next

        dtResult.Columns.Add("isTransaction", GetType(Boolean))
        dtResult.Rows.Add(bUsed)
        Return dtResult
    End Function

    ''' <summary>
    ''' Deletes the row of TBLName whose IDFld is prjID (frmDataEntry passes the record's key in
    ''' prjID), with the pictures stored for it under FLDName/FLDValue (spDeleteDataEntrys).
    ''' </summary>
    Public Sub DeleteDataEntry()
        Dim objDAL As New elbeZa.DataLayer.DAL

        objDAL.ExecuteNonQuery(m_ConnectionString, "spDeleteDataEntrys", CommandType.StoredProcedure, New SqlParameter() { _
                               CreateParam("@m_TBL_NAME", m_TBLName), _
                               CreateParam("@m_ID_FLD", m_IDFld), _
                               CreateParam("@m_ID", m_prjID), _
                               CreateParam("@m_FLD_NAME", m_FLDName), _
                               CreateParam("@m_FLD_VALUE", m_FLDValue)})
    End Sub

End Class
