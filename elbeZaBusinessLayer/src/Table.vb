''' <summary>
''' A user table as frmTable defines it: its row in tblTables, one tblFields row per field, and
''' the physical table that frmTable's CREATE TABLE / ALTER TABLE text (SqlTable) makes.
''' </summary>
Public Class Table

    Private m_ConnectionString As String = ""
    Private m_tblDesc As String = ""
    Private m_tblID As Long
    Private m_SqlTable As String = ""
    Private m_XMLString As String = ""
    Private m_prjID As Long

    ''' <summary>
    ''' Attributes of a "Tables" row in XMLString, in the order frmTable.PrepareXMLString writes them.
    ''' </summary>
    Private Shared ReadOnly sFieldAttributes() As String = {"ID", "FLD_NAME", "FLD_DESC", "DATA_TYPE", "HIDE_YN", "UNIQUE_YN", _
                                                             "NBLANK_YN", "PICK_YN", "DISABLE_YN", "CALCULATED_YN", "AUTO_YN", _
                                                             "FLD_ORDER", "LIST_NAME", "CALCULATED_TEXT", "VALIDATION_TEXT"}

    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Name of the table, which is also the physical table's name.
    ''' </summary>
    Public Property tblDesc() As String
        Get
            Return m_tblDesc
        End Get
        Set(ByVal value As String)
            m_tblDesc = value
        End Set
    End Property

    ''' <summary>
    ''' Key in tblTables; 0 means a new table.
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
    ''' The DDL built by frmTable.CreateSQL: CREATE TABLE for a new table, ALTER TABLE lines
    ''' otherwise. SaveTable runs it.
    ''' </summary>
    Public Property SqlTable() As String
        Get
            Return m_SqlTable
        End Get
        Set(ByVal value As String)
            m_SqlTable = value
        End Set
    End Property

    ''' <summary>
    ''' The fields as PrepareXML writes them: &lt;Root&gt; with one &lt;Tables ID= FLD_NAME= ... /&gt; row
    ''' per field. ID 0 marks a field not saved yet.
    ''' </summary>
    Public Property XMLString() As String
        Get
            Return m_XMLString
        End Get
        Set(ByVal value As String)
            m_XMLString = value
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
    ''' The name must be given; a new table's name must not start with "TBL" nor be taken. On
    ''' failure the message is shown and txtTblDesc gets the focus.
    ''' </summary>
    Public Function SaveValidated(ByVal txtTblDesc As Object) As Boolean
        If m_tblDesc Is Nothing OrElse m_tblDesc.Trim = "" Then Return Refuse("Insert Name", txtTblDesc)
        If m_tblID = 0 Then
            If m_tblDesc.Trim.ToUpper.StartsWith("TBL") Then Return Refuse("Insert Another Name", txtTblDesc)
            If TableDuplicacy(m_ConnectionString, m_tblDesc.Trim) Then Return Refuse("Duplicate Table Name", txtTblDesc)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs SqlTable (through spRunQuery), saves the tblTables row (spIUTables) and then the
    ''' fields of XMLString: rows with ID 0 are added, the others updated, and stored fields no
    ''' longer listed are removed. Returns the table's key as column ID.
    ''' </summary>
    Public Function SaveTable() As DataTable
        Dim dtSaved As DataTable
        Dim lTblID As Long

        If m_SqlTable.Trim <> "" Then
            RunQuery(m_ConnectionString, m_SqlTable)
        End If

        dtSaved = RunProcedure(m_ConnectionString, "spIUTables", _
                               CreateParam("@m_TBLID", m_tblID), _
                               CreateParam("@m_TBLDESC", m_tblDesc.Trim), _
                               CreateParam("@m_PRJID", m_prjID))
        If dtSaved.Rows.Count = 0 Then Return dtSaved

        lTblID = CLng(Val(dtSaved.Rows(0)("ID").ToString))
        SaveFields(lTblID)

        Return dtSaved
    End Function

    ''' <summary>
    ''' Deletes table tblID: its fields, its images, its tblTables row and the physical table
    ''' (spDeleteTables).
    ''' </summary>
    Public Sub DeleteTable()
        Dim objDAL As New elbeZa.DataLayer.DAL

        objDAL.ExecuteNonQuery(m_ConnectionString, "spDeleteTables", CommandType.StoredProcedure, _
                               New SqlParameter() {CreateParam("@m_TBLID", m_tblID)})
    End Sub

    ''' <summary>
    ''' True when a table named sTblDesc is already defined (in any project), or the name is taken
    ''' by one of the system's procedures or views.
    ''' </summary>
    Public Function TableDuplicacy(ByVal sConnectionString As String, ByVal sTblDesc As String) As Boolean
        If ValueExists(sConnectionString, "tblTables", "tblDesc", sTblDesc) Then Return True
        Return AnyRow(sConnectionString, "SELECT COUNT(*) FROM sys.objects WHERE name = @NAME", CreateParam("@NAME", sTblDesc))
    End Function

    ''' <summary>
    ''' Writes the tblFields rows of table lTblID from XMLString.
    ''' </summary>
    Private Sub SaveFields(ByVal lTblID As Long)
        Dim objDAL As New elbeZa.DataLayer.DAL
        Dim lstFields As List(Of Dictionary(Of String, String))
        Dim lFldID As Long
        Dim sSQL As String

        lstFields = ReadXMLRows(m_XMLString, "Tables", sFieldAttributes)
        DeleteUnlisted(m_ConnectionString, "tblFields", "TBLID", lTblID, lstFields)

        For Each dicField As Dictionary(Of String, String) In lstFields
            lFldID = CLng(Val(dicField("ID")))
            If lFldID = 0 Then
                sSQL = "INSERT INTO tblFields (TBLID, FLD_NAME, FLD_DESC, DATA_TYPE, HIDE_YN, UNIQUE_YN, NBLANK_YN, PICK_YN, " & _
                       "DISABLE_YN, CALCULATED_YN, AUTO_YN, FLD_ORDER, LIST_NAME, CALCULATED_TEXT, VALIDATION_TEXT) " & _
                       "VALUES (@TBLID, @FLD_NAME, @FLD_DESC, @DATA_TYPE, @HIDE_YN, @UNIQUE_YN, @NBLANK_YN, @PICK_YN, " & _
                       "@DISABLE_YN, @CALCULATED_YN, @AUTO_YN, @FLD_ORDER, @LIST_NAME, @CALCULATED_TEXT, @VALIDATION_TEXT)"
            Else
                sSQL = "UPDATE tblFields SET FLD_NAME = @FLD_NAME, FLD_DESC = @FLD_DESC, DATA_TYPE = @DATA_TYPE, " & _
                       "HIDE_YN = @HIDE_YN, UNIQUE_YN = @UNIQUE_YN, NBLANK_YN = @NBLANK_YN, PICK_YN = @PICK_YN, " & _
                       "DISABLE_YN = @DISABLE_YN, CALCULATED_YN = @CALCULATED_YN, AUTO_YN = @AUTO_YN, FLD_ORDER = @FLD_ORDER, " & _
                       "LIST_NAME = @LIST_NAME, CALCULATED_TEXT = @CALCULATED_TEXT, VALIDATION_TEXT = @VALIDATION_TEXT " & _
                       "WHERE ID = @ID AND TBLID = @TBLID"
            End If

            objDAL.ExecuteNonQuery(m_ConnectionString, sSQL, CommandType.Text, New SqlParameter() { _
                                   CreateParam("@ID", lFldID), _
                                   CreateParam("@TBLID", lTblID), _
                                   CreateParam("@FLD_NAME", dicField("FLD_NAME")), _
                                   CreateParam("@FLD_DESC", dicField("FLD_DESC")), _
                                   CreateParam("@DATA_TYPE", dicField("DATA_TYPE")), _
                                   CreateParam("@HIDE_YN", FlagValue(dicField("HIDE_YN"))), _
                                   CreateParam("@UNIQUE_YN", FlagValue(dicField("UNIQUE_YN"))), _
                                   CreateParam("@NBLANK_YN", FlagValue(dicField("NBLANK_YN"))), _
                                   CreateParam("@PICK_YN", FlagValue(dicField("PICK_YN"))), _
                                   CreateParam("@DISABLE_YN", FlagValue(dicField("DISABLE_YN"))), _
                                   CreateParam("@CALCULATED_YN", FlagValue(dicField("CALCULATED_YN"))), _
                                   CreateParam("@AUTO_YN", FlagValue(dicField("AUTO_YN"))), _
                                   CreateParam("@FLD_ORDER", CInt(Val(dicField("FLD_ORDER")))), _
                                   CreateParam("@LIST_NAME", dicField("LIST_NAME")), _
                                   CreateParam("@CALCULATED_TEXT", dicField("CALCULATED_TEXT")), _
                                   CreateParam("@VALIDATION_TEXT", dicField("VALIDATION_TEXT"))})
        Next
    End Sub

End Class
