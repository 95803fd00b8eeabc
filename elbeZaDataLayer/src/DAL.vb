Imports System.Data.SqlClient
''' <summary>
''' Each call opens its own connection from the given string. Every method except
''' GenerateSQLDataReader closes it before returning; that one too when it fails. Errors are
''' shown in a message box and never rethrown, so callers only see a fallback result.
''' </summary>
Public Class DAL
#Region "Public Methods"
    ''' <summary>
    '''This function will retrive data for access the parameterized Stored Procedure for query execution
    ''' </summary>
    Public Function GenerateDataTable(ByVal sConnectionString As String, ByVal strSPName As String, _
                              ByVal cmdTypeName As System.Data.CommandType, Optional ByVal pSQLParameters() As SqlClient.SqlParameter = Nothing) As DataTable

        Dim mdt As DataTable = Nothing
        Dim mSqlConnection As SqlConnection = Nothing ' Represents a Microsoft SQL Server database connection
        Dim mSqlCommand As SqlClient.SqlCommand = Nothing ' Represents a database command(Store procedure) that can be performed on a database
        Dim mSqlDataAdapter As SqlDataAdapter = Nothing
        Dim mSqlParamter As SqlParameter

        Try
            ' The table is created before the connection opens, so any failure returns an empty
            ' DataTable rather than Nothing.
            mdt = New DataTable
            mSqlConnection = New SqlConnection
            mSqlCommand = New SqlCommand

            mSqlConnection.ConnectionString = sConnectionString
            mSqlConnection.Open() ' Open the connection instance
            mSqlCommand.CommandType = cmdTypeName
            mSqlCommand.CommandText = strSPName
            mSqlCommand.Connection = mSqlConnection

            ' A missing parameter array is allowed, and an empty array adds nothing.
            If (Not pSQLParameters Is Nothing) = True Then

                For Each mSqlParamter In pSQLParameters
                    mSqlCommand.Parameters.Add(mSqlParamter)
                Next
            End If

            'Bind Query Data
            mSqlDataAdapter = New SqlDataAdapter(mSqlCommand)
            ' Fill leaves an already open connection open, so the Close in Finally is what
            ' releases it.
            mSqlDataAdapter.Fill(mdt)

        Catch ex As Exception
            MsgBox(ex.Message())

        Finally

            ' Clearing detaches the caller's SqlParameter objects, so they can be passed to a
            ' later call. A parameter can belong to only one parameter collection at a time.
            mSqlCommand.Parameters.Clear()
            mSqlConnection.Close() ' Close the connection instance
            mSqlDataAdapter = Nothing
            mSqlCommand = Nothing
            mSqlConnection = Nothing

        End Try

        GenerateDataTable = mdt
        mdt = Nothing

    End Function

    '''This function provides a facility to perform query execution and bind data in dataset for multiple table
  Public Function GenerateDataSet(ByVal sConnectionString As String, ByVal strSPName As String, _
                              ByVal cmdTypeName As System.Data.CommandType, Optional ByVal pSQLParameters() As SqlClient.SqlParameter = Nothing) As DataSet

        Dim ds As DataSet = Nothing
        Dim mSqlConnection As SqlConnection ' Represents a Microsoft SQL Server database connection
        Dim mSqlCommand As SqlClient.SqlCommand   ' Represents a database command(Store procedure) that can be performed on a database
        Dim mSqlParamter As SqlParameter
        Dim mSqlDataAdapter As SqlDataAdapter

        Try
            ' On any failure the caller gets this empty DataSet.
            ds = New DataSet
            mSqlConnection = New SqlConnection
            mSqlCommand = New SqlCommand


            mSqlConnection.ConnectionString = sConnectionString
            mSqlConnection.Open() ' Open the connection instance
            mSqlCommand.CommandType = cmdTypeName
            mSqlCommand.CommandText = strSPName
            mSqlCommand.Connection = mSqlConnection

            If (Not pSQLParameters Is Nothing) = True Then

                For Each mSqlParamter In pSQLParameters
                    mSqlCommand.Parameters.Add(mSqlParamter)
                Next
            End If

            'Bind Query Data
            mSqlDataAdapter = New SqlDataAdapter(mSqlCommand)
            ' Fill adds one table per result set, named Table, Table1, Table2 and so on, in the
            ' order the command returns them.
            mSqlDataAdapter.Fill(ds)

        Catch ex As Exception
            MsgBox(ex.Message())
        Finally
            ' As in GenerateDataTable: the caller's parameters are detached for a later call.
            If mSqlCommand IsNot Nothing Then mSqlCommand.Parameters.Clear()
            If mSqlConnection IsNot Nothing Then mSqlConnection.Close() ' Close the connection instance
            mSqlDataAdapter = Nothing
            mSqlCommand = Nothing
            mSqlConnection = Nothing
        End Try

        GenerateDataSet = ds
    End Function


    ''' <summary>
    ''' This function will perform query execution and bind data in SqlDataReader
    ''' </summary>
    Public Function GenerateSQLDataReader(ByVal sConnectionString As String, ByVal strSPName As String, _
                              ByVal cmdTypeName As System.Data.CommandType, Optional ByVal pSQLParameters() As SqlClient.SqlParameter = Nothing) As SqlDataReader

        Dim mSQLDataReader As SqlDataReader = Nothing
        Dim mSQLConnection As SqlConnection ' Represents a Microsoft SQL Server database connection
        Dim mSqlCommand As SqlClient.SqlCommand ' Represents a database command(Store procedure) that can be performed on a database
        Dim mSqlParamter As SqlParameter

        Try
            mSQLConnection = New SqlConnection
            mSqlCommand = New SqlCommand

            mSQLConnection.ConnectionString = sConnectionString
            mSQLConnection.Open() ' Open the connection instance
            mSqlCommand.CommandType = cmdTypeName
            mSqlCommand.CommandText = strSPName
            mSqlCommand.Connection = mSQLConnection

            If (Not pSQLParameters Is Nothing) = True Then

                For Each mSqlParamter In pSQLParameters
                    mSqlCommand.Parameters.Add(mSqlParamter)
                Next
            End If

            ' CloseConnection hands the open connection to the reader, and closing the reader
            ' closes it. The Finally block must not close the connection, or the returned reader
            ' would be unusable. The caller must close the reader. On failure Nothing is returned.
            mSQLDataReader = mSqlCommand.ExecuteReader(CommandBehavior.CloseConnection)

        Catch ex As Exception
            ' No reader took the connection over, so it is closed here.
            If mSQLConnection IsNot Nothing Then mSQLConnection.Close()
            MsgBox(ex.Message())
        Finally
            mSqlCommand = Nothing
            mSQLConnection = Nothing

        End Try
        Return mSQLDataReader

    End Function
    ''' <summary>
    ''' This function will execute single value and return the same value
    ''' </summary>
    Public Function GenerateScaler(ByVal sConnectionString As String, ByVal strSPName As String, _
                              ByVal cmdTypeName As System.Data.CommandType, Optional ByVal pSQLParameters() As SqlClient.SqlParameter = Nothing) As Object
        Dim mResult As Object = Nothing
        Dim mSQLConnection As SqlConnection ' Represents a Microsoft SQL Server database connection
        Dim mSqlCommand As SqlClient.SqlCommand ' Represents a database command(Store procedure) that can be performed on a database
        Dim mSqlParamter As SqlParameter
        Try

            mSQLConnection = New SqlConnection
            mSqlCommand = New SqlCommand

            mSQLConnection.ConnectionString = sConnectionString

            mSQLConnection.Open() ' Open the connection instance
            mSqlCommand.CommandType = cmdTypeName
            mSqlCommand.CommandText = strSPName
            mSqlCommand.Connection = mSQLConnection

            If (Not pSQLParameters Is Nothing) = True Then

                For Each mSqlParamter In pSQLParameters
                    mSqlCommand.Parameters.Add(mSqlParamter)
                Next
            End If


            ' This is the first column of the first row. It is Nothing when no rows come back, and
            ' DBNull when that value is NULL.
            mResult = mSqlCommand.ExecuteScalar()

        Catch ex As Exception
            MsgBox(ex.Message())

        Finally
            If mSQLConnection IsNot Nothing Then mSQLConnection.Close() ' Close the connection instance
            mSqlCommand = Nothing
            mSQLConnection = Nothing

        End Try
        GenerateScaler = mResult

    End Function
    ''' <summary>
    ''' This function will executed non query such as insert, update and delete
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal sConnectionString As String, ByVal strSPName As String, _
                              ByVal cmdTypeName As System.Data.CommandType, Optional ByVal pSQLParameters() As SqlClient.SqlParameter = Nothing) As Boolean

        Dim mReturnVlaue As Boolean = False
        Dim mSQLConnection As SqlConnection ' Represents a Microsoft SQL Server database connection
        Dim mSqlCommand As SqlClient.SqlCommand ' Represents a database command(Store procedure) that can be performed on a database
        Dim mSqlParamter As SqlParameter
        Dim mRowsAffected As Int64 = 0


        Try
            mSQLConnection = New SqlConnection
            mSqlCommand = New SqlCommand

            mSQLConnection.ConnectionString = sConnectionString
            mSQLConnection.Open() ' Open the connection instance
            mSqlCommand.CommandType = cmdTypeName
            mSqlCommand.CommandText = strSPName
            mSqlCommand.Connection = mSQLConnection

            If (Not pSQLParameters Is Nothing) = True Then

                For Each mSqlParamter In pSQLParameters
                    mSqlCommand.Parameters.Add(mSqlParamter)
                Next
            End If

            ' This is the affected row count. It is -1 for statements that change no rows or when
            ' the procedure sets NOCOUNT ON.
            mRowsAffected = mSqlCommand.ExecuteNonQuery()
            ' Only a positive count means success. For example, an update touching 3 rows gives
            ' True, while 0 or -1 gives False, as does an error.
            If mRowsAffected > 0 Then
                mReturnVlaue = True
            Else
                mReturnVlaue = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message())

        Finally
            If mSQLConnection IsNot Nothing Then mSQLConnection.Close() ' Close the connection instance
            mSqlCommand = Nothing
            mSQLConnection = Nothing

        End Try

        ExecuteNonQuery = mReturnVlaue

    End Function
#End Region

End Class
