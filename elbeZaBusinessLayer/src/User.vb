''' <summary>
''' A user of tblUsers as frmUser (add user, first administrator, change password) and frmUpdUser
''' (full name) edit it. UserPwd is stored exactly as given: the caller has already encoded it
''' with EncryptText.
''' </summary>
Public Class User

    Private m_ConnectionString As String = ""
    Private m_UID As Long
    Private m_FullName As String = ""
    Private m_UserName As String = ""
    Private m_UserPwd As String = ""
    Private m_ConfirmPwd As String = ""
    Private m_ISAdmin As Integer

    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Key of the user; 0 means a new user.
    ''' </summary>
    Public Property UID() As Long
        Get
            Return m_UID
        End Get
        Set(ByVal value As Long)
            m_UID = value
        End Set
    End Property

    Public Property FullName() As String
        Get
            Return m_FullName
        End Get
        Set(ByVal value As String)
            m_FullName = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return m_UserName
        End Get
        Set(ByVal value As String)
            m_UserName = value
        End Set
    End Property

    Public Property UserPwd() As String
        Get
            Return m_UserPwd
        End Get
        Set(ByVal value As String)
            m_UserPwd = value
        End Set
    End Property

    ''' <summary>
    ''' The password typed a second time; only OKEnable compares it.
    ''' </summary>
    Public Property ConfirmPwd() As String
        Get
            Return m_ConfirmPwd
        End Get
        Set(ByVal value As String)
            m_ConfirmPwd = value
        End Set
    End Property

    ''' <summary>
    ''' 1 for an administrator, 0 otherwise.
    ''' </summary>
    Public Property ISAdmin() As Integer
        Get
            Return m_ISAdmin
        End Get
        Set(ByVal value As Integer)
            m_ISAdmin = value
        End Set
    End Property

    ''' <summary>
    ''' True when the entry is complete: full name, user name and password given, and the password
    ''' typed the same way twice.
    ''' </summary>
    Public Function OKEnable() As Boolean
        OKEnable = False
        If m_FullName Is Nothing OrElse m_FullName.Trim = "" Then Exit Function
        If m_UserName Is Nothing OrElse m_UserName.Trim = "" Then Exit Function
        If m_UserPwd Is Nothing OrElse m_UserPwd.Trim = "" Then Exit Function
        If m_UserPwd <> m_ConfirmPwd Then Exit Function
        OKEnable = True
    End Function

    ''' <summary>
    ''' Checks the entry before SaveUser, with the forms' messages: user name, full name and
    ''' password must be given, and no other user may have the same user name. On failure the
    ''' message is shown and txtUserName gets the focus.
    ''' </summary>
    Public Function SaveValidated(ByVal txtUserName As Object) As Boolean
        If m_UserName Is Nothing OrElse m_UserName.Trim = "" Then Return Refuse("Insert User Name", txtUserName)
        If m_FullName Is Nothing OrElse m_FullName.Trim = "" Then Return Refuse("Insert Full Name", txtUserName)
        If m_UserPwd Is Nothing OrElse m_UserPwd = "" Then Return Refuse("Insert Password", txtUserName)
        If ValueExists(m_ConnectionString, "tblUsers", "USER_NAME", m_UserName.Trim, "UID", m_UID) Then
            Return Refuse("Duplicate Name", txtUserName)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Inserts the user when UID is 0, otherwise updates USER_NAME, FULL_NAME, USER_PWD and
    ''' IS_ADMIN (spIUUsers). Returns the user's key as column ID.
    ''' </summary>
    Public Function SaveUser() As DataTable
        SaveUser = RunProcedure(m_ConnectionString, "spIUUsers", _
                                CreateParam("@m_UID", m_UID), _
                                CreateParam("@m_FULL_NAME", m_FullName.Trim), _
                                CreateParam("@m_USER_NAME", m_UserName.Trim), _
                                CreateParam("@m_USER_PWD", m_UserPwd), _
                                CreateParam("@m_IS_ADMIN", FlagValue(m_ISAdmin)))
    End Function

End Class
