''' <summary>
''' A menu of tblMenus as frmMenu edits it: a data entry menu (RPT_DE "Data Entry", with the table
''' tblID) or a reporting menu (RPT_DE "Reporting", with the report name RptName), possibly a sub
''' menu of ParentID.
''' </summary>
Public Class Menu

    Private m_ConnectionString As String = ""
    Private m_mnuName As String = ""
    Private m_mnuID As Long
    Private m_mnuDesc As String = ""
    Private m_RptDE As String = ""
    Private m_tblID As Object
    Private m_prjID As Long
    Private m_SubYN As Integer
    Private m_RptName As String = ""
    Private m_ParentID As Object

    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    Public Property mnuName() As String
        Get
            Return m_mnuName
        End Get
        Set(ByVal value As String)
            m_mnuName = value
        End Set
    End Property

    ''' <summary>
    ''' Key of the menu; 0 means a new menu.
    ''' </summary>
    Public Property mnuID() As Long
        Get
            Return m_mnuID
        End Get
        Set(ByVal value As Long)
            m_mnuID = value
        End Set
    End Property

    Public Property mnuDesc() As String
        Get
            Return m_mnuDesc
        End Get
        Set(ByVal value As String)
            m_mnuDesc = value
        End Set
    End Property

    ''' <summary>
    ''' "Data Entry" or "Reporting"; readers take the first letter.
    ''' </summary>
    Public Property RptDE() As String
        Get
            Return m_RptDE
        End Get
        Set(ByVal value As String)
            m_RptDE = value
        End Set
    End Property

    ''' <summary>
    ''' Table of a data entry menu: a key, or Nothing when no table is chosen.
    ''' </summary>
    Public Property tblID() As Object
        Get
            Return m_tblID
        End Get
        Set(ByVal value As Object)
            m_tblID = value
        End Set
    End Property

    Public Property prjID() As Long
        Get
            Return m_prjID
        End Get
        Set(ByVal value As Long)
            m_prjID = value
        End Set
    End Property

    ''' <summary>
    ''' 1 for a sub menu (of ParentID), 0 for a menu of the menu bar.
    ''' </summary>
    Public Property SubYN() As Integer
        Get
            Return m_SubYN
        End Get
        Set(ByVal value As Integer)
            m_SubYN = value
        End Set
    End Property

    ''' <summary>
    ''' Name (CR_NAME) of the custom report of a reporting menu.
    ''' </summary>
    Public Property RptName() As String
        Get
            Return m_RptName
        End Get
        Set(ByVal value As String)
            m_RptName = value
        End Set
    End Property

    ''' <summary>
    ''' Parent menu of a sub menu: a key, or Nothing.
    ''' </summary>
    Public Property ParentID() As Object
        Get
            Return m_ParentID
        End Get
        Set(ByVal value As Object)
            m_ParentID = value
        End Set
    End Property

    ''' <summary>
    ''' The name must be given, must not be "elviRen" nor belong to another menu; a sub menu needs
    ''' a parent other than itself. On failure the message is shown and the control concerned gets
    ''' the focus.
    ''' </summary>
    Public Function SaveValidated(ByVal txtMnuName As Object, ByVal cmbParentMnu As Object) As Boolean
        If m_mnuName Is Nothing OrElse m_mnuName.Trim = "" Then Return Refuse("Insert Name", txtMnuName)
        If m_mnuName.Trim.ToUpper = "ELVIREN" Then Return Refuse("Insert another Name", txtMnuName)
        If ValueExists(m_ConnectionString, "tblMenus", "MNUNAME", m_mnuName.Trim, "MNUID", m_mnuID) Then
            Return Refuse("Duplicate Name", txtMnuName)
        End If
        If m_SubYN <> 0 Then
            If IsDBNull(KeyOrNull(m_ParentID)) Then Return Refuse("Select Parent Menu", cmbParentMnu)
            If CLng(KeyOrNull(m_ParentID)) = m_mnuID Then Return Refuse("Select another Parent Menu", cmbParentMnu)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Inserts (mnuID 0) or updates the menu (spIUMenus). A menu that is not a sub menu is saved
    ''' without a parent. Returns the menu's key as column ID.
    ''' </summary>
    Public Function SaveMenu() As DataTable
        SaveMenu = RunProcedure(m_ConnectionString, "spIUMenus", _
                                CreateParam("@m_MNUID", m_mnuID), _
                                CreateParam("@m_MNUNAME", m_mnuName.Trim), _
                                CreateParam("@m_MNUDESC", m_mnuDesc), _
                                CreateParam("@m_RPT_DE", m_RptDE), _
                                CreateParam("@m_TBLID", KeyOrNull(m_tblID)), _
                                CreateParam("@m_PRJID", m_prjID), _
                                CreateParam("@m_SUB_YN", FlagValue(m_SubYN)), _
                                CreateParam("@m_RPT_NAME", m_RptName), _
                                CreateParam("@m_PARENT_ID", IIf(m_SubYN <> 0, KeyOrNull(m_ParentID), DBNull.Value)))
    End Function

    ''' <summary>
    ''' Deletes menu mnuID and its rights (spDeleteMenus); its sub menus move up to the menu bar.
    ''' </summary>
    Public Sub DeleteMenu()
        Dim objDAL As New elbeZa.DataLayer.DAL

        objDAL.ExecuteNonQuery(m_ConnectionString, "spDeleteMenus", CommandType.StoredProcedure, _
                               New SqlParameter() {CreateParam("@m_MNUID", m_mnuID)})
    End Sub

End Class
