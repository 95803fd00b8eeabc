''' <summary>
''' The company details of the single tblSysConfig row (the schema seeds it).
''' </summary>
Public Class SysConfig

    ''' <summary>
    ''' Every field starts as "", so a new object sends empty strings rather than NULL. CreateParam
    ''' would turn only a Nothing, set by a caller, into NULL.
    ''' </summary>
    Private m_ConnectionString As String = ""
    Private m_CompName As String = ""
    Private m_CompAddress As String = ""
    Private m_CompPhone As String = ""
    Private m_CompFax As String = ""
    Private m_CompEmail As String = ""
    Private m_CompTin As String = ""
    Private m_CompECC As String = ""

    ''' <summary>
    ''' LoadSysConfig and SaveSysConfig both pass this to the module helpers, so it must be set
    ''' before either is called.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' The Comp* properties store whatever they are given, with no trimming or checks.
    ''' LoadSysConfig overwrites them and SaveSysConfig sends them as they are.
    ''' </summary>
    Public Property CompName() As String
        Get
            Return m_CompName
        End Get
        Set(ByVal value As String)
            m_CompName = value
        End Set
    End Property

    Public Property CompAddress() As String
        Get
            Return m_CompAddress
        End Get
        Set(ByVal value As String)
            m_CompAddress = value
        End Set
    End Property

    Public Property CompPhone() As String
        Get
            Return m_CompPhone
        End Get
        Set(ByVal value As String)
            m_CompPhone = value
        End Set
    End Property

    Public Property CompFax() As String
        Get
            Return m_CompFax
        End Get
        Set(ByVal value As String)
            m_CompFax = value
        End Set
    End Property

    Public Property CompEmail() As String
        Get
            Return m_CompEmail
        End Get
        Set(ByVal value As String)
            m_CompEmail = value
        End Set
    End Property

    Public Property CompTin() As String
        Get
            Return m_CompTin
        End Get
        Set(ByVal value As String)
            m_CompTin = value
        End Set
    End Property

    Public Property CompECC() As String
        Get
            Return m_CompECC
        End Get
        Set(ByVal value As String)
            m_CompECC = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the Comp* properties from tblSysConfig; they stay "" when there is no row.
    ''' </summary>
    Public Sub LoadSysConfig()
        Dim dtConfig As DataTable

        ' RunQuery hands back a DataTable, never Nothing, so the row count below is the only check
        ' needed.
        dtConfig = RunQuery(m_ConnectionString, "SELECT * FROM tblSysConfig")
        ' On an empty result every field keeps its earlier value. The values are "" only on a
        ' fresh object or one whose properties were never set.
        If dtConfig.Rows.Count = 0 Then Exit Sub

        ' Only the first row is read; any further rows are ignored.
        With dtConfig.Rows(0)
            ' ToString turns a NULL column into "". A column name missing from the result makes
            ' DataRow.Item throw.
            m_CompName = .Item("COMP_NAME").ToString
            m_CompAddress = .Item("COMP_ADDRESS").ToString
            m_CompPhone = .Item("COMP_PHONE").ToString
            m_CompFax = .Item("COMP_FAX").ToString
            m_CompEmail = .Item("COMP_EMAIL").ToString
            m_CompTin = .Item("COMP_TIN").ToString
            m_CompECC = .Item("COMP_ECC").ToString
        End With
    End Sub

    ''' <summary>
    ''' Saves the Comp* properties into the tblSysConfig row (spUSysConfig). The result's first
    ''' cell (SAVED) is the number of rows that now hold these values: "0" means not saved, and so
    ''' does an empty table.
    ''' </summary>
    Public Function SaveSysConfig() As DataTable
        ' Unlike the other business classes, the values go out untrimmed, so leading or trailing
        ' spaces typed on the form are stored.
        SaveSysConfig = RunProcedure(m_ConnectionString, "spUSysConfig", _
                                     CreateParam("@m_COMP_NAME", m_CompName), _
                                     CreateParam("@m_COMP_ADDRESS", m_CompAddress), _
                                     CreateParam("@m_COMP_PHONE", m_CompPhone), _
                                     CreateParam("@m_COMP_FAX", m_CompFax), _
                                     CreateParam("@m_COMP_EMAIL", m_CompEmail), _
                                     CreateParam("@m_COMP_TIN", m_CompTin), _
                                     CreateParam("@m_COMP_ECC", m_CompECC))
    End Function

End Class
