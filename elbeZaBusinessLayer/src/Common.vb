''' <summary>
''' Members the forms share: record navigation and free SQL (GetData), the help lists, internal
''' messages, the registration row and the duplicate and first-user checks. The members that take
''' controls (LoadCombo, LoadMenu, LoadControls, Backup, RestoreDB, ...) are in CommonControls.vb,
''' the other part of this class. The constructor does no database work: forms create Common in
''' field initializers, before any connection string exists.
''' </summary>
Partial Public Class Common

#Region " Properties "

    Private m_SQLQuery As String = ""
    Private m_TableName As String = ""
    Private m_IDFld As String = ""
    Private m_SortFld As String = ""
    Private m_SortFldValue As String = ""
    Private m_ID As Long
    Private m_Status As Integer
    Private m_prjID As Long
    Private m_tblID As Long
    Private m_IDX As Integer
    Private m_UID As Long
    Private m_IsAdmin As Boolean
    Private m_IsFullRight As Boolean
    Private m_IsDisable As Boolean

    ''' <summary>
    ''' A SQL text for GetData to run as it is (SELECT, EXEC, INSERT, UPDATE or DELETE). "" makes
    ''' GetData navigate TableName instead.
    ''' </summary>
    Public Property SQLQuery() As String
        Get
            Return m_SQLQuery
        End Get
        Set(ByVal value As String)
            m_SQLQuery = value
        End Set
    End Property

    ''' <summary>
    ''' Table or view that GetData navigates.
    ''' </summary>
    Public Property TableName() As String
        Get
            Return m_TableName
        End Get
        Set(ByVal value As String)
            m_TableName = value
        End Set
    End Property

    ''' <summary>
    ''' Key column of TableName.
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
    ''' Column that orders the navigation; ties are ordered by IDFld.
    ''' </summary>
    Public Property SortFld() As String
        Get
            Return m_SortFld
        End Get
        Set(ByVal value As String)
            m_SortFld = value
        End Set
    End Property

    ''' <summary>
    ''' SortFld value of the current record, the starting point of back (1) and next (2).
    ''' </summary>
    Public Property SortFldValue() As String
        Get
            Return m_SortFldValue
        End Get
        Set(ByVal value As String)
            m_SortFldValue = value
        End Set
    End Property

    ''' <summary>
    ''' Record to load with Status 0 (0 loads the first record in sort order), or the current
    ''' record's key for back and next.
    ''' </summary>
    Public Property ID() As Long
        Get
            Return m_ID
        End Get
        Set(ByVal value As Long)
            m_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Navigation: 0 by ID, 1 back, 2 next, 3 first, 4 last, -1 the newest row (highest key).
    ''' </summary>
    Public Property Status() As Integer
        Get
            Return m_Status
        End Get
        Set(ByVal value As Integer)
            m_Status = value
        End Set
    End Property

    ''' <summary>
    ''' Project filter of the navigation: rows of this prjID only. 0 means no filter.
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
    ''' tblTables key of the table whose controls LoadControls creates.
    ''' </summary>
    Public Property tblID() As Long
        Get
            Return m_tblID
        End Get
        Set(ByVal value As Long)
            m_tblID = value
        End Set
    End Property

    ''' <summary>
    ''' Message folder for GetMsgData: 0 Inbox, 1 Sent, 2 Trash, 3 Today.
    ''' </summary>
    Public Property IDX() As Integer
        Get
            Return m_IDX
        End Get
        Set(ByVal value As Integer)
            m_IDX = value
        End Set
    End Property

    ''' <summary>
    ''' User whose messages GetMsgData returns.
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
    ''' The current user's rights, copied in before LoadMenu.
    ''' </summary>
    Public Property IsAdmin() As Boolean
        Get
            Return m_IsAdmin
        End Get
        Set(ByVal value As Boolean)
            m_IsAdmin = value
        End Set
    End Property

    Public Property IsFullRight() As Boolean
        Get
            Return m_IsFullRight
        End Get
        Set(ByVal value As Boolean)
            m_IsFullRight = value
        End Set
    End Property

    Public Property IsDisable() As Boolean
        Get
            Return m_IsDisable
        End Get
        Set(ByVal value As Boolean)
            m_IsDisable = value
        End Set
    End Property

#End Region

#Region " Data "

    ''' <summary>
    ''' With SQLQuery set, runs that text through spRunQuery and returns its rows (an empty table
    ''' for texts that return none). With SQLQuery "", returns the whole row (SELECT *) of TableName
    ''' that Status, ID, SortFldValue and prjID point at, through spGetData; an empty table when
    ''' there is none. Never Nothing.
    ''' </summary>
    Public Function GetData(ByVal sConnectionString As String) As DataTable
        If m_SQLQuery Is Nothing OrElse m_SQLQuery.Trim = "" Then
            GetData = RunProcedure(sConnectionString, "spGetData", _
                                   CreateParam("@m_TABLE_NAME", m_TableName), _
                                   CreateParam("@m_ID_FLD", m_IDFld), _
                                   CreateParam("@m_SORT_FLD", m_SortFld), _
                                   CreateParam("@m_SORT_VALUE", m_SortFldValue), _
                                   CreateParam("@m_ID", m_ID), _
                                   CreateParam("@m_STATUS", m_Status), _
                                   CreateParam("@m_PRJID", m_prjID))
        Else
            GetData = RunQuery(sConnectionString, m_SQLQuery)
        End If
    End Function

    ''' <summary>
    ''' Runs the stored procedure sSPName with pParam (may be Nothing) for the help list. The
    ''' parameters are detached again afterwards, so frmHelp can pass the same array on every
    ''' filter keystroke. Never Nothing.
    ''' </summary>
    Public Function GetHelpData(ByVal sConnectionString As String, ByVal sSPName As String, ByVal pParam() As SqlParameter) As DataTable
        Dim objDAL As New elbeZa.DataLayer.DAL

        GetHelpData = objDAL.GenerateDataTable(sConnectionString, sSPName, CommandType.StoredProcedure, pParam)
    End Function

    ''' <summary>
    ''' Messages of folder IDX (0 Inbox, 1 Sent, 2 Trash, 3 Today) for user UID, newest first,
    ''' with SENDER_NAME and RECEIVER_NAME (spGetMsg).
    ''' </summary>
    Public Function GetMsgData(ByVal sConnectionString As String) As DataTable
        GetMsgData = RunProcedure(sConnectionString, "spGetMsg", _
                                  CreateParam("@m_IDX", m_IDX), _
                                  CreateParam("@m_UID", m_UID))
    End Function

    ''' <summary>
    ''' The registration row F1..F8 (spGetRegDetail). The schema seeds it, so there is always one.
    ''' </summary>
    Public Function GetRegistrationDetails(ByVal sConnectionString As String) As DataTable
        GetRegistrationDetails = RunProcedure(sConnectionString, "spGetRegDetail")
    End Function

    ''' <summary>
    ''' Writes the registration row. The values arrive already encoded by EncryptText. Note the
    ''' order of the arguments: the version comes before the two dates. F6 and F7 are kept.
    ''' </summary>
    Public Sub UpdateRegistrationDetails(ByVal sConnectionString As String, ByVal sExpired As Object, ByVal sProductKey As Object, _
                                         ByVal sVersion As Object, ByVal sFirstDate As Object, ByVal sLastDate As Object, _
                                         ByVal sRestored As Object)
        Dim objDAL As New elbeZa.DataLayer.DAL
        Dim sSQL As String

        sSQL = "UPDATE tblRegistration SET F1 = @F1, F2 = @F2, F3 = @F3, F4 = @F4, F5 = @F5, F8 = @F8"
        objDAL.ExecuteNonQuery(sConnectionString, sSQL, CommandType.Text, New SqlParameter() { _
                               CreateParam("@F1", sExpired.ToString), _
                               CreateParam("@F2", sProductKey.ToString), _
                               CreateParam("@F3", sFirstDate.ToString), _
                               CreateParam("@F4", sLastDate.ToString), _
                               CreateParam("@F5", sVersion.ToString), _
                               CreateParam("@F8", sRestored.ToString)})
    End Sub

#End Region

#Region " Checks "

    ''' <summary>
    ''' True when a row of sTable already has sValue in sField (compared without case, e.g.
    ''' "tblUsers", "USER_NAME", "admin" finds "Admin").
    ''' </summary>
    Public Function CheckDuplicacy(ByVal sConnectionString As String, ByVal sTable As String, ByVal sField As String, ByVal sValue As String) As Boolean
        Return ValueExists(sConnectionString, sTable, sField, sValue)
    End Function

    ''' <summary>
    ''' True when no user exists yet, so the first run has to add the administrator.
    ''' </summary>
    Public Function CheckFirstUser(ByVal sConnectionString As String) As Boolean
        Dim objDAL As New elbeZa.DataLayer.DAL
        Dim objCount As Object

        objCount = objDAL.GenerateScaler(sConnectionString, "SELECT COUNT(*) FROM tblUsers", CommandType.Text)
        If objCount Is Nothing OrElse IsDBNull(objCount) Then Return False
        Return Val(objCount.ToString) = 0
    End Function

#End Region

End Class
