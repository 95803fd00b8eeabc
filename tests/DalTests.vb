Imports elbeZa.DataLayer

''' <summary>
''' The DAL against the SQL Server stand-in: one test a job, then the rules the
''' program rests on. DAL shows a message box on any error: failing calls run in ClosingMessageBoxes.
''' </summary>
Public Class DalTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own DAL, and
    ''' each test also seeds its own database.
    ''' </summary>
    Private ReadOnly objDAL As New DAL

    ''' <summary>A new database with tblItems: (1, 'abc', True) and (2, 'Def', False).</summary>
    Private Function Seed() As String
        ' Each call gives the connection string of a fresh database, so the identity column starts
        ' over and the two seeded rows always get IDs 1 and 2.
        Dim sCS = TestServer.NewDatabase("dal")
        ' ID is a bigint identity from 1 by 1, FLAG defaults to 0 and EDATE to GETDATE(); later
        ' tests lean on these defaults, e.g. an insert giving only NAME gets FLAG 0 and ID 3.
        objDAL.ExecuteNonQuery(sCS, "CREATE TABLE [dbo].[tblItems](" & vbCrLf & vbTab & "[ID] [bigint] IDENTITY(1,1) NOT NULL," &
            "[NAME] [varchar](50) NULL, [FLAG] [bit] NOT NULL DEFAULT (0), [EDATE] [datetime] NULL DEFAULT (GETDATE()), [IMG] [varbinary](max) NULL) ON [PRIMARY]", CommandType.Text)
        ' Both inserts go as one batch, so 'abc' gets ID 1 and 'Def' gets ID 2.
        objDAL.ExecuteNonQuery(sCS, "INSERT INTO tblItems (NAME, FLAG) VALUES ('abc', 1)" & vbCrLf & "INSERT INTO tblItems (NAME, FLAG) VALUES ('Def', 0)", CommandType.Text)
        Return sCS
    End Function

    <Fact>
    Public Sub GenerateDataTable_WithAndWithoutParameters()
        Dim sCS = Seed()
        Dim dtAll = objDAL.GenerateDataTable(sCS, "SELECT * FROM tblItems ORDER BY ID", CommandType.Text)
        Assert.Equal(2, dtAll.Rows.Count)
        ' With ORDER BY ID, row index 1 is the second insert.
        Assert.Equal("Def", dtAll.Rows(1)("NAME"))
        Dim dtOne = objDAL.GenerateDataTable(sCS, "SELECT ID FROM tblItems WHERE NAME = @Name", CommandType.Text, {New SqlParameter("@Name", "Def")})
        ' ID is a bigint, so it comes back as a Long and is compared with 2L, not the Integer 2.
        Assert.Equal(2L, dtOne.Rows(0)("ID"))
    End Sub

    <Fact>
    Public Sub GenerateDataSet_TwoResultSets()
        Dim ds = objDAL.GenerateDataSet(Seed(), "SELECT NAME FROM tblItems; SELECT COUNT(*) AS N FROM tblItems", CommandType.Text)
        ' Unnamed result sets are named by the DataSet's default scheme: Table, then Table1.
        Assert.Equal({"Table", "Table1"}, ds.Tables.Cast(Of DataTable).Select(Function(t) t.TableName).ToArray())
        Assert.Equal(2L, ds.Tables("Table1").Rows(0)("N"))
    End Sub

    <Fact>
    Public Sub GenerateSQLDataReader_ReadsRowsAndClosesConnection()
        Dim rdr = objDAL.GenerateSQLDataReader(Seed(), "SELECT NAME FROM tblItems ORDER BY ID", CommandType.Text)
        ' The reader's Connection property is not public, so it is read by reflection, before
        ' Close, to check its state afterwards.
        Dim cnn As SqlConnection = rdr.GetType().GetProperty("Connection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(rdr)
        Assert.True(rdr.Read())
        Assert.Equal("abc", rdr("NAME"))
        Assert.True(rdr.Read())
        rdr.Close()
        ' Only the reader is closed here, so the connection must close along with it.
        Assert.Equal(ConnectionState.Closed, cnn.State)
    End Sub

    ''' <summary>
    ''' A reader that fails once its connection is open (here on a parameter still held by another command)
    ''' gives the connection back: the pool holds one connection here, and the next call gets it.
    ''' </summary>
    <Fact>
    Public Sub GenerateSQLDataReader_Failing_GivesItsConnectionBack()
        ' One pooled connection means a kept connection would block the next call; the short
        ' timeout makes that fail in seconds instead of hanging.
        Dim sCS = Seed() & "Max Pool Size=1;Connect Timeout=3;"
        Dim prmHeld As New SqlParameter("@Name", "abc")
        ' A parameter already in another command's collection cannot be added to a second one, so
        ' the DAL's call fails after it has opened its connection.
        Call New SqlCommand().Parameters.Add(prmHeld)
        Dim objCount As Object = Nothing
        ' ClosingMessageBoxes runs the calls and returns the message boxes they showed.
        Dim lstMsg = ClosingMessageBoxes(Sub()
                                             Assert.Null(objDAL.GenerateSQLDataReader(sCS, "SELECT ID FROM tblItems WHERE NAME = @Name", CommandType.Text, {prmHeld}))
                                             objCount = objDAL.GenerateScaler(sCS, "SELECT COUNT(*) FROM tblItems", CommandType.Text)
                                         End Sub)
        ' One message: the failing reader's. The count after it raised none.
        Assert.Single(lstMsg)
        ' The count can only be read if the failing call gave back the pool's one connection.
        Assert.Equal(2L, objCount)
    End Sub

    <Fact>
    Public Sub GenerateScaler_ValueOrNothing()
        Dim sCS = Seed()
        Assert.Equal("abc", objDAL.GenerateScaler(sCS, "SELECT NAME FROM tblItems WHERE ID = 1", CommandType.Text))
        ' A query that returns no row gives Nothing.
        Assert.Null(objDAL.GenerateScaler(sCS, "SELECT NAME FROM tblItems WHERE ID = 99", CommandType.Text))
    End Sub

    <Fact>
    Public Sub ExecuteNonQuery_TrueOnlyWhenRowsChange()
        Dim sCS = Seed()
        ' The UPDATE changes one row, so True; the DELETE of a missing ID changes none, so False.
        Assert.True(objDAL.ExecuteNonQuery(sCS, "UPDATE tblItems SET NAME = 'x' WHERE ID = 1", CommandType.Text))
        Assert.False(objDAL.ExecuteNonQuery(sCS, "DELETE FROM tblItems WHERE ID = 99", CommandType.Text))
    End Sub

    <Fact>
    Public Sub Columns_BitIsBoolean_DatetimeIsDate_IdentityNumbers()
        Dim sCS = Seed()
        Dim dt = objDAL.GenerateDataTable(sCS, "SELECT * FROM tblItems ORDER BY ID", CommandType.Text)
        ' The bit is compared through its text, upper-cased, so the case of True's string form
        ' does not matter.
        Assert.Equal("TRUE", dt.Rows(0)("FLAG").ToString.ToUpper)
        Assert.Equal(False, dt.Rows(1)("FLAG"))
        Assert.IsType(Of Date)(dt.Rows(0)("EDATE"))
        Assert.Equal({1L, 2L}, dt.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("ID"))).ToArray())
        ' The third row gets identity 3; SCOPE_IDENTITY's value is turned into a Long by CLng.
        Assert.Equal(3L, CLng(objDAL.GenerateScaler(sCS, "INSERT INTO tblItems (NAME) VALUES ('g'); SELECT SCOPE_IDENTITY()", CommandType.Text)))
    End Sub

    <Fact>
    Public Sub Procedure_WithParameters_AsStoredProcedureAndThroughRunQuery()
        Dim sCS = Seed()
        ' spRunQuery runs any SQL text passed in @m_SQL, so a batch can be run as a stored
        ' procedure call.
        objDAL.ExecuteNonQuery(sCS, "CREATE PROCEDURE [dbo].[spRunQuery] " & vbCrLf & vbTab & "@m_SQL" & vbTab & "text " & vbCrLf & "WITH ENCRYPTION" & vbCrLf & "AS" & vbCrLf & vbTab & "EXECUTE(@m_SQL)", CommandType.Text)
        objDAL.ExecuteNonQuery(sCS, "CREATE PROCEDURE [dbo].[spAddItem] @m_NAME varchar(50), @m_FLAG bit = 0 WITH ENCRYPTION AS " &
            "INSERT INTO tblItems (NAME, FLAG) SELECT @m_NAME, @m_FLAG WHERE @m_NAME <> '';" & vbCrLf & "SELECT SCOPE_IDENTITY() AS ID;", CommandType.Text)
        Dim dt = objDAL.GenerateDataTable(sCS, "spAddItem", CommandType.StoredProcedure, {New SqlParameter("@m_NAME", "new"), New SqlParameter("@m_FLAG", 1)})
        Assert.Equal(3L, CLng(dt.Rows(0)("ID")))
        ' Called through spRunQuery without @m_FLAG, spAddItem inserts the fourth row with FLAG 0.
        Dim dtRun = objDAL.GenerateDataTable(sCS, "spRunQuery", CommandType.StoredProcedure, {New SqlParameter("@m_SQL", "EXEC spAddItem @m_NAME = 'more'")})
        Assert.Equal(4L, CLng(dtRun.Rows(0)("ID")))
        Assert.Equal(True, objDAL.GenerateScaler(sCS, "SELECT FLAG FROM tblItems WHERE ID = 3", CommandType.Text))
        ' Deleting row 4 changes one row, so True.
        Assert.True(objDAL.ExecuteNonQuery(sCS, "spRunQuery", CommandType.StoredProcedure, {New SqlParameter("@m_SQL", "DELETE FROM tblItems WHERE ID = 4")}))
    End Sub

    <Fact>
    Public Sub Varbinary_Over8000Bytes_RoundTrips()
        Dim sCS = Seed()
        ' An upper bound of 20000 gives 20001 bytes, past varbinary's 8000-byte limit, so (max) is
        ' needed; seed 7 gives the same bytes every run.
        Dim bData(20000) As Byte
        Call New Random(7).NextBytes(bData)
        Assert.True(objDAL.ExecuteNonQuery(sCS, "UPDATE tblItems SET IMG = @IMG WHERE ID = 1", CommandType.Text, {New SqlParameter("@IMG", bData)}))
        Assert.Equal(bData, CType(objDAL.GenerateScaler(sCS, "SELECT IMG FROM tblItems WHERE ID = 1", CommandType.Text), Byte()))
    End Sub

    <Fact>
    Public Sub Sql_CaseInsensitiveText_Top_Left_GetDate()
        Dim sCS = Seed()
        ' 'ABC' finds 'abc' only under a case-insensitive comparison.
        Assert.Equal(1L, objDAL.GenerateScaler(sCS, "SELECT ID FROM tblItems WHERE NAME = 'ABC'", CommandType.Text))
        Assert.Equal("Def", objDAL.GenerateScaler(sCS, "SELECT TOP 1 NAME FROM tblItems ORDER BY ID DESC", CommandType.Text))
        Assert.Equal("ab", objDAL.GenerateScaler(sCS, "SELECT LEFT(NAME,2) FROM tblItems WHERE ID = 1", CommandType.Text))
        Dim dNow As Date = objDAL.GenerateScaler(sCS, "SELECT GETDATE()", CommandType.Text)
        ' GETDATE is checked against local Now within a minute either way.
        Assert.InRange(dNow, Now.AddMinutes(-1), Now.AddMinutes(1))
    End Sub

    <Fact>
    Public Sub Catalog_SysDatabasesAndSysParameters()
        Dim sCS = Seed()
        Dim sDB = New SqlConnectionStringBuilder(sCS).InitialCatalog
        ' Looking the name up in upper case in master's SYS.DATABASES shows that database names
        ' compare without case too.
        Assert.Equal(sDB, objDAL.GenerateScaler(TestServer.ConnectionString("Master"), "SELECT [NAME] FROM SYS.DATABASES WHERE [NAME]=@DBName", CommandType.Text, {New SqlParameter("@DBName", sDB.ToUpper)}))
        objDAL.ExecuteNonQuery(sCS, "CREATE PROCEDURE spReport @m_FROM_ID bigint, @m_IS_OK bit AS SELECT * FROM tblItems WHERE ID >= @m_FROM_ID", CommandType.Text)
        ' Types ending in INT (bigint here) map to Number, bit to Yes/No, the rest to Text; ORDER
        ' BY P.NAME fixes the order of the two parameters.
        Dim dt = objDAL.GenerateDataTable(sCS, "SELECT O.NAME[SP_NAME],P.NAME[PRM_NAME]," &
            "(CASE WHEN UPPER(T.NAME) LIKE '%INT' THEN 'Number' WHEN UPPER(T.NAME) = 'BIT' THEN 'Yes/No' ELSE 'Text' END)[DATA_TYPE] " &
            "FROM SYS.PARAMETERS P INNER JOIN SYS.OBJECTS O ON O.[OBJECT_ID]=P.[OBJECT_ID] INNER JOIN SYS.TYPES T ON T.SYSTEM_TYPE_ID=P.SYSTEM_TYPE_ID " &
            "WHERE O.NAME='spReport' ORDER BY P.NAME", CommandType.Text)
        Assert.Equal({"@m_FROM_ID Number", "@m_IS_OK Yes/No"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("PRM_NAME") & " " & r("DATA_TYPE")).ToArray())
    End Sub

    <Fact>
    Public Sub Login_WrongPasswordFails()
        ' Only the password changes; server and user stay as the other tests use them.
        Dim sCS = TestServer.ConnectionString("master").Replace("Password=elviRen", "Password=wrong")
        Dim ex = Assert.Throws(Of SqlException)(Sub() Call New SqlConnection(sCS).Open())
        ' 18456 is SQL Server's login-failed error number.
        Assert.Equal(18456, ex.Number)
    End Sub
End Class
