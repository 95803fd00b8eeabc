''' <summary>
''' A pick list of tblLists as frmLists edits it. LISTFROM is the full source text ("Database",
''' "User Defined" or "SQL Query"); its first letter decides: D takes RETFIELD and the display
''' fields DISFIELDS from table TBLDESC, U takes the values of XMLUDList (kept in tblListValues),
''' S takes the query UDLIST with return field RETFIELD.
''' </summary>
Public Class Lists

    Private m_ConnectionString As String = ""
    Private m_prjID As Long
    Private m_LISTNAME As String = ""
    Private m_LISTID As Long
    Private m_LISTFROM As String = ""
    Private m_TBLDESC As String = ""
    Private m_RETFIELD As String = ""
    Private m_DISFIELDS As String = ""
    Private m_UDLIST As String = ""
    Private m_XMLUDList As String = ""

    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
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

    Public Property LISTNAME() As String
        Get
            Return m_LISTNAME
        End Get
        Set(ByVal value As String)
            m_LISTNAME = value
        End Set
    End Property

    ''' <summary>
    ''' Key of the list; 0 means a new list.
    ''' </summary>
    Public Property LISTID() As Long
        Get
            Return m_LISTID
        End Get
        Set(ByVal value As Long)
            m_LISTID = value
        End Set
    End Property

    Public Property LISTFROM() As String
        Get
            Return m_LISTFROM
        End Get
        Set(ByVal value As String)
            m_LISTFROM = value
        End Set
    End Property

    Public Property TBLDESC() As String
        Get
            Return m_TBLDESC
        End Get
        Set(ByVal value As String)
            m_TBLDESC = value
        End Set
    End Property

    Public Property RETFIELD() As String
        Get
            Return m_RETFIELD
        End Get
        Set(ByVal value As String)
            m_RETFIELD = value
        End Set
    End Property

    ''' <summary>
    ''' The display fields of a database list, quoted and comma-separated, e.g. "'A','C'", or "".
    ''' </summary>
    Public Property DISFIELDS() As String
        Get
            Return m_DISFIELDS
        End Get
        Set(ByVal value As String)
            m_DISFIELDS = value
        End Set
    End Property

    ''' <summary>
    ''' The user list text (U, one value a line) or the query (S); "" for D.
    ''' </summary>
    Public Property UDLIST() As String
        Get
            Return m_UDLIST
        End Get
        Set(ByVal value As String)
            m_UDLIST = value
        End Set
    End Property

    ''' <summary>
    ''' The values of a user defined list as PrepareXML writes them: &lt;Root&gt;&lt;UDL UDL_VALUE=".."/&gt;...,
    ''' or "".
    ''' </summary>
    Public Property XMLUDList() As String
        Get
            Return m_XMLUDList
        End Get
        Set(ByVal value As String)
            m_XMLUDList = value
        End Set
    End Property

    ''' <summary>
    ''' Checks the list by its source letter sFrom: the name must be given and free; a U list
    ''' needs its values; an S list needs its return field table and its return field. On
    ''' failure the message is shown and the text box concerned gets the focus.
    ''' </summary>
    Public Function SaveValidated(ByVal txtLISTNAME As Object, ByVal txtUDLIST As Object, ByVal sFrom As String, _
                                  ByVal sUDList As String, ByVal sRetField As String, ByVal txtSRETFIELD As Object, _
                                  ByVal sTblDesc As String, ByVal txtSTBLDESC As Object) As Boolean
        If m_LISTNAME Is Nothing OrElse m_LISTNAME.Trim = "" Then Return Refuse("Insert Name", txtLISTNAME)
        If ValueExists(m_ConnectionString, "tblLists", "LIST_NAME", m_LISTNAME.Trim, "LISTID", m_LISTID) Then
            Return Refuse("Duplicate Name", txtLISTNAME)
        End If
        Select Case sFrom
            Case "U"
                If sUDList.Trim = "" Then Return Refuse("Create User Defined List", txtUDLIST)
            Case "S"
                If sTblDesc.Trim = "" Then Return Refuse("Insert Ret. Field Table", txtSTBLDESC)
                If sRetField.Trim = "" Then Return Refuse("Insert Return Field", txtSRETFIELD)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Inserts (LISTID 0) or updates the list (spIULists), then replaces its user defined values
    ''' with those of XMLUDList, one a line (blank lines are left out). Returns the list's key as
    ''' column ID.
    ''' </summary>
    Public Function SaveLists() As DataTable
        Dim objDAL As New elbeZa.DataLayer.DAL
        Dim dtSaved As DataTable
        Dim lListID As Long
        Dim lstValues As List(Of Dictionary(Of String, String))

        dtSaved = RunProcedure(m_ConnectionString, "spIULists", _
                               CreateParam("@m_LISTID", m_LISTID), _
                               CreateParam("@m_PRJID", m_prjID), _
                               CreateParam("@m_LIST_NAME", m_LISTNAME.Trim), _
                               CreateParam("@m_LIST_FROM", m_LISTFROM), _
                               CreateParam("@m_TBLDESC", m_TBLDESC), _
                               CreateParam("@m_RET_FIELD", m_RETFIELD), _
                               CreateParam("@m_DIS_FIELDS", m_DISFIELDS), _
                               CreateParam("@m_UD_LIST", m_UDLIST))
        If dtSaved.Rows.Count = 0 Then Return dtSaved
        lListID = CLng(Val(dtSaved.Rows(0)("ID").ToString))

        objDAL.ExecuteNonQuery(m_ConnectionString, "DELETE FROM tblListValues WHERE LISTID = @LISTID", CommandType.Text, _
                               New SqlParameter() {CreateParam("@LISTID", lListID)})

        lstValues = ReadXMLRows(m_XMLUDList, "UDL", "UDL_VALUE")
        For Each dicValue As Dictionary(Of String, String) In lstValues
            ' frmLists splits the text on vbCrLf; a text box under Mono ends its lines with vbLf
            ' alone, so a row may still hold several lines: each line is a value of its own.
            For Each sValue As String In dicValue("UDL_VALUE").Split(New String() {vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
                If sValue.Trim = "" Then Continue For
                objDAL.ExecuteNonQuery(m_ConnectionString, "INSERT INTO tblListValues (LISTID, UDL_VALUE) VALUES (@LISTID, @UDL_VALUE)", _
                                       CommandType.Text, New SqlParameter() { _
                                       CreateParam("@LISTID", lListID), _
                                       CreateParam("@UDL_VALUE", sValue.Trim)})
            Next
        Next

        Return dtSaved
    End Function

    ''' <summary>
    ''' Deletes list LISTID with its values (spDeleteLists).
    ''' </summary>
    Public Sub DeleteLists()
        Dim objDAL As New elbeZa.DataLayer.DAL

        objDAL.ExecuteNonQuery(m_ConnectionString, "spDeleteLists", CommandType.StoredProcedure, _
                               New SqlParameter() {CreateParam("@m_LISTID", m_LISTID)})
    End Sub

    ''' <summary>
    ''' The fields of table sTblDesc in their form order, as FLD_NAME and LIST_YN (True for the
    ''' display fields of list lListID) (spGetDisFields).
    ''' </summary>
    Public Function DISFieldsData(ByVal sTblDesc As String, ByVal lListID As Long) As DataTable
        DISFieldsData = RunProcedure(m_ConnectionString, "spGetDisFields", _
                                     CreateParam("@m_TBLDESC", sTblDesc), _
                                     CreateParam("@m_LISTID", lListID))
    End Function

End Class
