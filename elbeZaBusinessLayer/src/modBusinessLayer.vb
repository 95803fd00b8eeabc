''' <summary>
''' Helpers shared by the business layer classes: running a SQL text through spRunQuery, building
''' SqlParameters, reading the XML strings that modGlobal.PrepareXML builds, and the checks the
''' SaveValidated members have in common.
''' </summary>
Friend Module modBusinessLayer

    ''' <summary>
    ''' Runs a SQL text through the system procedure spRunQuery and returns its first result. A text
    ''' with no result (UPDATE, INSERT, DELETE, DDL) gives an empty DataTable, never Nothing.
    ''' </summary>
    Friend Function RunQuery(ByVal sConnectionString As String, ByVal sSQL As String) As DataTable
        Dim objDAL As New elbeZa.DataLayer.DAL
        Dim pParam(0) As SqlParameter

        pParam(0) = CreateParam("@m_SQL", sSQL)
        RunQuery = objDAL.GenerateDataTable(sConnectionString, "spRunQuery", CommandType.StoredProcedure, pParam)
    End Function

    ''' <summary>
    ''' Runs a system procedure by name and returns its first result (an empty DataTable on error).
    ''' </summary>
    Friend Function RunProcedure(ByVal sConnectionString As String, ByVal sSPName As String, ByVal ParamArray pParam() As SqlParameter) As DataTable
        Dim objDAL As New elbeZa.DataLayer.DAL

        RunProcedure = objDAL.GenerateDataTable(sConnectionString, sSPName, CommandType.StoredProcedure, pParam)
    End Function

    ''' <summary>
    ''' Runs a parameterised SQL text (sent by SqlClient as sp_executesql) and returns its first
    ''' result. Used for the child rows the XML strings carry and for the few look-ups no system
    ''' procedure covers.
    ''' </summary>
    Friend Function RunText(ByVal sConnectionString As String, ByVal sSQL As String, ByVal ParamArray pParam() As SqlParameter) As DataTable
        Dim objDAL As New elbeZa.DataLayer.DAL

        RunText = objDAL.GenerateDataTable(sConnectionString, sSQL, CommandType.Text, pParam)
    End Function

    ''' <summary>
    ''' A SqlParameter whose type follows the value. Nothing and DBNull become NULL; a Byte() is
    ''' sent as varbinary(max).
    ''' </summary>
    Friend Function CreateParam(ByVal sName As String, ByVal objValue As Object) As SqlParameter
        Dim pParam As SqlParameter

        If objValue Is Nothing OrElse IsDBNull(objValue) Then
            pParam = New SqlParameter(sName, DBNull.Value)
        ElseIf TypeOf objValue Is Byte() Then
            pParam = New SqlParameter(sName, SqlDbType.VarBinary, -1)
            pParam.Value = objValue
        Else
            pParam = New SqlParameter(sName, objValue)
        End If

        Return pParam
    End Function

    ''' <summary>
    ''' A varbinary(max) SqlParameter: the bytes, or NULL for anything that is not a Byte(). SQL
    ''' Server converts no other type to varbinary, not even a NULL sent as nvarchar.
    ''' </summary>
    Friend Function CreateBinaryParam(ByVal sName As String, ByVal objValue As Object) As SqlParameter
        Dim pParam As New SqlParameter(sName, SqlDbType.VarBinary, -1)

        If TypeOf objValue Is Byte() Then
            pParam.Value = objValue
        Else
            pParam.Value = DBNull.Value
        End If

        Return pParam
    End Function

    ''' <summary>
    ''' A key value that may arrive as Nothing, DBNull, "" or a number (e.g. a combo's
    ''' SelectedValue): NULL unless it is a number other than 0.
    ''' </summary>
    Friend Function KeyOrNull(ByVal objValue As Object) As Object
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return DBNull.Value
        If Val(objValue.ToString) = 0 Then Return DBNull.Value
        Return CLng(Val(objValue.ToString))
    End Function

    ''' <summary>
    ''' The flags of PrepareXML rows ("1"/"0") and of the forms (1/0, True/False) as a Boolean.
    ''' </summary>
    Friend Function FlagValue(ByVal objValue As Object) As Boolean
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return False
        If objValue.ToString.Trim.ToUpper = "TRUE" Then Return True
        Return Val(objValue.ToString) <> 0
    End Function

    ''' <summary>
    ''' True when another row of sTable has sValue in sField (compared as the column's collation
    ''' compares, i.e. without case). A row whose sIDFld equals lOwnID is not counted, so a record
    ''' does not clash with itself; lOwnID 0 counts every row.
    ''' </summary>
    Friend Function ValueExists(ByVal sConnectionString As String, ByVal sTable As String, ByVal sField As String, _
                                ByVal sValue As String, Optional ByVal sIDFld As String = "", Optional ByVal lOwnID As Long = 0) As Boolean
        Dim sSQL As String
        Dim lstParam As New List(Of SqlParameter)

        sSQL = "SELECT COUNT(*) FROM " & QuoteName(sTable) & " WHERE " & QuoteName(sField) & " = @VALUE"
        lstParam.Add(CreateParam("@VALUE", sValue))
        If sIDFld <> "" And lOwnID <> 0 Then
            sSQL = sSQL & " AND " & QuoteName(sIDFld) & " <> @OWN_ID"
            lstParam.Add(CreateParam("@OWN_ID", lOwnID))
        End If

        Return AnyRow(sConnectionString, sSQL, lstParam.ToArray)
    End Function

    ''' <summary>
    ''' True when the SELECT COUNT(*) text sSQL counts one row or more; False also when it failed
    ''' (the data layer has shown the error).
    ''' </summary>
    Friend Function AnyRow(ByVal sConnectionString As String, ByVal sSQL As String, ByVal ParamArray pParam() As SqlParameter) As Boolean
        Dim objDAL As New elbeZa.DataLayer.DAL
        Dim objCount As Object

        objCount = objDAL.GenerateScaler(sConnectionString, sSQL, CommandType.Text, pParam)
        If objCount Is Nothing OrElse IsDBNull(objCount) Then Return False
        Return Val(objCount.ToString) > 0
    End Function

    ''' <summary>
    ''' Reads the ID of each XML row and deletes the rows of sTable under parent lParentID (column
    ''' sParentFld) whose ID is not among them: rows removed from the list on the form.
    ''' </summary>
    Friend Sub DeleteUnlisted(ByVal sConnectionString As String, ByVal sTable As String, ByVal sParentFld As String, _
                              ByVal lParentID As Long, ByVal lstRows As List(Of Dictionary(Of String, String)))
        Dim objDAL As New elbeZa.DataLayer.DAL
        Dim lstKeep As New List(Of Long)
        Dim dtStored As DataTable
        Dim lID As Long

        For Each dicRow As Dictionary(Of String, String) In lstRows
            lstKeep.Add(CLng(Val(dicRow("ID"))))
        Next

        dtStored = RunText(sConnectionString, "SELECT ID FROM " & QuoteName(sTable) & " WHERE " & QuoteName(sParentFld) & " = @PARENT_ID", _
                           CreateParam("@PARENT_ID", lParentID))
        For Each drStored As DataRow In dtStored.Rows
            lID = CLng(Val(drStored("ID").ToString))
            If Not lstKeep.Contains(lID) Then
                objDAL.ExecuteNonQuery(sConnectionString, "DELETE FROM " & QuoteName(sTable) & " WHERE ID = @ID", CommandType.Text, _
                                       New SqlParameter() {CreateParam("@ID", lID)})
            End If
        Next
    End Sub

    ''' <summary>
    ''' A table or column name bracket-quoted for a SQL text: "a]b" becomes "[a]]b]".
    ''' </summary>
    Friend Function QuoteName(ByVal sName As String) As String
        Return "[" & sName.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Shows the message the way the forms do and puts the focus on the control, if one is given.
    ''' Always returns False, so a SaveValidated can end with "Return Refuse(...)".
    ''' </summary>
    Friend Function Refuse(ByVal sMsg As String, Optional ByVal objControl As Object = Nothing) As Boolean
        MsgBox(sMsg, MsgBoxStyle.Information)
        If Not objControl Is Nothing Then
            objControl.Focus()
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reads the rows of an XML string built by modGlobal.PrepareXML:
    ''' "&lt;Root&gt;" then one "&lt;Element A="..." B="..." /&gt;" per row, attributes in the order of
    ''' sAttributes. PrepareXML writes &amp;, &lt; and the double quote of a value as the entities
    ''' &amp;amp;, &amp;lt; and &amp;quot;. The values are cut out by position, from one known attribute
    ''' name to the next, and are returned as typed, those three entities read back.
    ''' An empty or Nothing string gives no rows.
    ''' </summary>
    Friend Function ReadXMLRows(ByVal sXML As String, ByVal sElement As String, ByVal ParamArray sAttributes() As String) As List(Of Dictionary(Of String, String))
        Dim lstRows As New List(Of Dictionary(Of String, String))
        Dim dicRow As Dictionary(Of String, String)
        Dim iPos As Integer
        Dim iStart As Integer
        Dim iEnd As Integer
        Dim i As Integer
        Dim sEndMark As String

        If sXML Is Nothing OrElse sXML.Trim = "" Then Return lstRows

        iPos = sXML.IndexOf("<" & sElement & " ", StringComparison.Ordinal)
        Do While iPos >= 0
            dicRow = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            iPos = iPos + sElement.Length + 2
            For i = 0 To sAttributes.Length - 1
                iStart = sXML.IndexOf(sAttributes(i) & "=""", iPos, StringComparison.Ordinal)
                If iStart < 0 Then Exit Do
                iStart = iStart + sAttributes(i).Length + 2

                ' The value ends where the next attribute begins; the last one ends at the row's end.
                If i < sAttributes.Length - 1 Then
                    sEndMark = """ " & sAttributes(i + 1) & "="""
                Else
                    sEndMark = """ />"
                End If
                iEnd = sXML.IndexOf(sEndMark, iStart, StringComparison.Ordinal)
                If iEnd < 0 Then Exit Do

                dicRow(sAttributes(i)) = sXML.Substring(iStart, iEnd - iStart).Replace("&lt;", "<").Replace("&quot;", """").Replace("&amp;", "&")
                iPos = iEnd + 1
            Next
            lstRows.Add(dicRow)
            iPos = sXML.IndexOf("<" & sElement & " ", iPos, StringComparison.Ordinal)
        Loop

        Return lstRows
    End Function

End Module
