''' <summary>
''' A project of tblProjects as frmProject edits it.
''' </summary>
Public Class Project

    Private m_ConnectionString As String = ""
    Private m_prjDesc As String = ""
    Private m_prjID As Long

    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Name of the project.
    ''' </summary>
    Public Property prjDesc() As String
        Get
            Return m_prjDesc
        End Get
        Set(ByVal value As String)
            m_prjDesc = value
        End Set
    End Property

    ''' <summary>
    ''' Key of the project; 0 means a new project.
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
    ''' The name must be given and must not belong to another project. On failure the message is
    ''' shown and txtPrjDesc gets the focus.
    ''' </summary>
    Public Function SaveValidated(ByVal txtPrjDesc As Object) As Boolean
        If m_prjDesc Is Nothing OrElse m_prjDesc.Trim = "" Then Return Refuse("Insert Name", txtPrjDesc)
        If ValueExists(m_ConnectionString, "tblProjects", "prjDesc", m_prjDesc.Trim, "prjID", m_prjID) Then
            Return Refuse("Duplicate Name", txtPrjDesc)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Inserts (prjID 0) or renames the project (spIUProjects). Returns its key as column ID.
    ''' </summary>
    Public Function SaveProject() As DataTable
        SaveProject = RunProcedure(m_ConnectionString, "spIUProjects", _
                                   CreateParam("@m_PRJID", m_prjID), _
                                   CreateParam("@m_PRJDESC", m_prjDesc.Trim))
    End Function

    ''' <summary>
    ''' Deletes project prjID: first each of its tables as Table.DeleteTable does (the physical
    ''' table with it), then the project with its menus, rights, lists and custom reports
    ''' (spDeleteProjects).
    ''' </summary>
    Public Sub DeleteProject()
        Dim objDAL As New elbeZa.DataLayer.DAL
        Dim dtTables As DataTable
        Dim objTable As Table

        dtTables = RunText(m_ConnectionString, "SELECT tblID FROM tblTables WHERE prjID = @PRJID", CreateParam("@PRJID", m_prjID))
        For Each drTable As DataRow In dtTables.Rows
            objTable = New Table
            objTable.ConnectionString = m_ConnectionString
            objTable.tblID = CLng(Val(drTable("tblID").ToString))
            objTable.DeleteTable()
        Next

        objDAL.ExecuteNonQuery(m_ConnectionString, "spDeleteProjects", CommandType.StoredProcedure, _
                               New SqlParameter() {CreateParam("@m_PRJID", m_prjID)})
    End Sub

End Class
