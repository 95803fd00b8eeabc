''' <summary>
''' A custom report of tblCustomRPTs as frmCustomRPT edits it: a user stored procedure (SPName),
''' the report file (RPTName, its bytes in CRSource) and the procedure's parameters (XMLString,
''' kept in tblCRParameters).
''' </summary>
Public Class CustomRPT

    Private m_ConnectionString As String = ""
    Private m_CRName As String = ""
    Private m_CRID As Long
    Private m_SPName As String = ""
    Private m_XMLString As String = ""
    Private m_prjID As Long
    Private m_RPTName As String = ""
    Private m_CRSource As Object

    ''' <summary>
    ''' Attributes of a "CustomRPTs" row in XMLString, in the order frmCustomRPT.PrepareXMLString
    ''' writes them.
    ''' </summary>
    Private Shared ReadOnly sParamAttributes() As String = {"ID", "PRM_NAME", "PRM_TYPE", "PRM_DESC", "PICK_YN", "LIST_NAME"}

    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    Public Property CRName() As String
        Get
            Return m_CRName
        End Get
        Set(ByVal value As String)
            m_CRName = value
        End Set
    End Property

    ''' <summary>
    ''' Key of the report; 0 means a new report.
    ''' </summary>
    Public Property CRID() As Long
        Get
            Return m_CRID
        End Get
        Set(ByVal value As Long)
            m_CRID = value
        End Set
    End Property

    Public Property SPName() As String
        Get
            Return m_SPName
        End Get
        Set(ByVal value As String)
            m_SPName = value
        End Set
    End Property

    ''' <summary>
    ''' The parameters as PrepareXML writes them: &lt;Root&gt; with one
    ''' &lt;CustomRPTs ID= PRM_NAME= PRM_TYPE= PRM_DESC= PICK_YN= LIST_NAME= /&gt; row each; ID 0 is a
    ''' parameter not saved yet.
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
    ''' Path of the report file.
    ''' </summary>
    Public Property RPTName() As String
        Get
            Return m_RPTName
        End Get
        Set(ByVal value As String)
            m_RPTName = value
        End Set
    End Property

    ''' <summary>
    ''' The bytes of the report file (Data2Binary).
    ''' </summary>
    Public Property CRSource() As Object
        Get
            Return m_CRSource
        End Get
        Set(ByVal value As Object)
            m_CRSource = value
        End Set
    End Property

    ''' <summary>
    ''' The name must be given and must not belong to another report; the report file must exist
    ''' (its bytes are read right after). On failure the message is shown and the text box
    ''' concerned gets the focus.
    ''' </summary>
    Public Function SaveValidated(ByVal txtCRNAME As Object, ByVal txtRPTName As Object) As Boolean
        If m_CRName Is Nothing OrElse m_CRName.Trim = "" Then Return Refuse("Insert Name", txtCRNAME)
        If ValueExists(m_ConnectionString, "tblCustomRPTs", "CR_NAME", m_CRName.Trim, "CRID", m_CRID) Then
            Return Refuse("Duplicate Name", txtCRNAME)
        End If
        If m_RPTName Is Nothing OrElse m_RPTName.Trim = "" OrElse Not File.Exists(m_RPTName.Trim) Then
            Return Refuse("Select Report File", txtRPTName)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Inserts (CRID 0) or updates the report with its file bytes (spIUCustomRPTs), then its
    ''' parameters from XMLString: ID 0 rows are added, the others updated, and stored parameters no
    ''' longer listed are removed. Returns the report's key as column ID.
    ''' </summary>
    Public Function SaveCustomRPT() As DataTable
        Dim objDAL As New elbeZa.DataLayer.DAL
        Dim dtSaved As DataTable
        Dim lCRID As Long
        Dim lPrmID As Long
        Dim lstParams As List(Of Dictionary(Of String, String))
        Dim sSQL As String

        dtSaved = RunProcedure(m_ConnectionString, "spIUCustomRPTs", _
                               CreateParam("@m_CRID", m_CRID), _
                               CreateParam("@m_CR_NAME", m_CRName.Trim), _
                               CreateParam("@m_SP_NAME", m_SPName), _
                               CreateParam("@m_RPT_NAME", m_RPTName), _
                               CreateBinaryParam("@m_CR_SOURCE", m_CRSource), _
                               CreateParam("@m_PRJID", m_prjID))
        If dtSaved.Rows.Count = 0 Then Return dtSaved
        lCRID = CLng(Val(dtSaved.Rows(0)("ID").ToString))

        lstParams = ReadXMLRows(m_XMLString, "CustomRPTs", sParamAttributes)
        DeleteUnlisted(m_ConnectionString, "tblCRParameters", "CRID", lCRID, lstParams)

        For Each dicParam As Dictionary(Of String, String) In lstParams
            lPrmID = CLng(Val(dicParam("ID")))
            If lPrmID = 0 Then
                sSQL = "INSERT INTO tblCRParameters (CRID, PRM_NAME, PRM_TYPE, PRM_DESC, PICK_YN, LIST_NAME) " & _
                       "VALUES (@CRID, @PRM_NAME, @PRM_TYPE, @PRM_DESC, @PICK_YN, @LIST_NAME)"
            Else
                sSQL = "UPDATE tblCRParameters SET PRM_NAME = @PRM_NAME, PRM_TYPE = @PRM_TYPE, PRM_DESC = @PRM_DESC, " & _
                       "PICK_YN = @PICK_YN, LIST_NAME = @LIST_NAME WHERE ID = @ID AND CRID = @CRID"
            End If
            objDAL.ExecuteNonQuery(m_ConnectionString, sSQL, CommandType.Text, New SqlParameter() { _
                                   CreateParam("@ID", lPrmID), _
                                   CreateParam("@CRID", lCRID), _
                                   CreateParam("@PRM_NAME", dicParam("PRM_NAME")), _
                                   CreateParam("@PRM_TYPE", dicParam("PRM_TYPE")), _
                                   CreateParam("@PRM_DESC", dicParam("PRM_DESC")), _
                                   CreateParam("@PICK_YN", FlagValue(dicParam("PICK_YN"))), _
                                   CreateParam("@LIST_NAME", dicParam("LIST_NAME"))})
        Next

        Return dtSaved
    End Function

    ''' <summary>
    ''' Deletes report CRID with its parameters (spDeleteCustomRPTs).
    ''' </summary>
    Public Sub DeleteCustomRPT()
        Dim objDAL As New elbeZa.DataLayer.DAL

        objDAL.ExecuteNonQuery(m_ConnectionString, "spDeleteCustomRPTs", CommandType.StoredProcedure, _
                               New SqlParameter() {CreateParam("@m_CRID", m_CRID)})
    End Sub

    ''' <summary>
    ''' True when a report named sCRName already exists.
    ''' </summary>
    Public Function CustomRPTDuplicacy(ByVal sConnectionString As String, ByVal sCRName As String) As Boolean
        Return ValueExists(sConnectionString, "tblCustomRPTs", "CR_NAME", sCRName)
    End Function

End Class
