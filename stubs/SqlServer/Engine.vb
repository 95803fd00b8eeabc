' Stands in for Microsoft SQL Server: runs batches and procedure calls on SQLite (one file per
' database in the data folder, master kept in memory), keeps procedures in a table of each
' database, fills the sys catalog views, and types the result columns as SQL Server would.
Imports System.Text.RegularExpressions

''' <summary>
''' A T-SQL variable or parameter: its declared type and value.
''' </summary>
Friend Class SqlVar
    Public TypeName As String
    Public Value As Object = DBNull.Value
End Class

''' <summary>
''' The variables of one batch, procedure call or EXECUTE(@text).
''' </summary>
Friend Class Scope
    Public Vars As New Dictionary(Of String, SqlVar)(StringComparer.OrdinalIgnoreCase)
    Public Depth As Integer
    Public Returned As Boolean
End Class

''' <summary>
''' One request: the session, the reply being built and the SQLite connection it uses.
''' </summary>
Friend Class ExecContext
    Public Session As TdsSession
    Public W As TdsWriter
    Public Conn As SqliteConnection
    Public RowCount As Long
    Public SysReady As Boolean

    ''' <summary>Opens the current database (master and the other system databases in memory).</summary>
    Public Function Open() As SqliteConnection
        If Conn IsNot Nothing Then Return Conn
        Dim sDB = Session.DBName
        ' Master and the other system databases open as a new, empty in-memory database for each
        ' request, so anything a batch creates there is gone when the request ends; SQL Server
        ' keeps the objects of master and msdb.
        Dim sFile = ":memory:"
        If Not Engine.IsSystemDB(sDB) Then
            sFile = Engine.DBFile(sDB)
            If Not File.Exists(sFile) Then Throw New SqlError(911, "Database '" & sDB & "' does not exist.")
        End If
        Conn = Engine.Connect(sFile)
        Engine.AddFunctions(Conn, sDB)
        SysReady = False
        Return Conn
    End Function

    Public Sub Close()
        If Conn IsNot Nothing Then Conn.Dispose()
        Conn = Nothing
    End Sub
End Class

Public Module Engine
    ''' <summary>The data folder, absolute, without a trailing separator.</summary>
    Public DataFolder As String
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly m_SystemDBs() As String = {"master", "tempdb", "model", "msdb"}
    Private ReadOnly m_DateRegex As New Regex("^\d{4}-\d{2}-\d{2}( \d{2}:\d{2}(:\d{2}(\.\d{1,7})?)?)?$")
    Private ReadOnly m_Types() As Object = {"image", 34, "text", 35, "uniqueidentifier", 36, "date", 40, "time", 41, "datetime2", 42,
        "tinyint", 48, "smallint", 52, "int", 56, "smalldatetime", 58, "real", 59, "money", 60, "datetime", 61, "float", 62,
        "ntext", 99, "bit", 104, "decimal", 106, "numeric", 108, "bigint", 127, "varbinary", 165, "varchar", 167,
        "binary", 173, "char", 175, "nvarchar", 231, "nchar", 239, "xml", 241}
    Private Const MetaSql As String = "CREATE TABLE IF NOT EXISTS __procs(id INTEGER PRIMARY KEY AUTOINCREMENT, name TEXT COLLATE NOCASE UNIQUE, body TEXT);" &
        "CREATE TABLE IF NOT EXISTS __procparams(proc_id INTEGER, ord INTEGER, name TEXT, type TEXT, deflt TEXT, is_output INTEGER)"

#Region " Databases "
    Public Function IsSystemDB(ByVal sName As String) As Boolean
        Return m_SystemDBs.Contains(sName, StringComparer.OrdinalIgnoreCase)
    End Function

    Public Function DBFile(ByVal sName As String) As String
        Return Path.Combine(DataFolder, sName & ".db")
    End Function

    ''' <summary>The database's name as stored (names compare without case), or Nothing.</summary>
    Public Function FindDatabase(ByVal sName As String) As String
        For Each s In m_SystemDBs
            If String.Equals(s, sName, StringComparison.OrdinalIgnoreCase) Then Return s
        Next
        For Each s In UserDatabases()
            If String.Equals(s, sName, StringComparison.OrdinalIgnoreCase) Then Return s
        Next
        Return Nothing
    End Function

    Private Function UserDatabases() As List(Of String)
        Return Directory.GetFiles(DataFolder, "*.db").Select(Function(f) Path.GetFileNameWithoutExtension(f)).OrderBy(Function(s) s, StringComparer.OrdinalIgnoreCase).ToList()
    End Function

    ''' <summary>A SQLite connection without pooling, so that database files can be copied and replaced.</summary>
    Friend Function Connect(ByVal sFile As String) As SqliteConnection
        Dim c As New SqliteConnection("Data Source=" & sFile & ";Pooling=False;Default Timeout=30")
        c.Open()
        ExecSql(c, MetaSql)
        Return c
    End Function

    Private Sub ExecSql(ByVal c As SqliteConnection, ByVal sSQL As String)
        Using cmd = c.CreateCommand()
            cmd.CommandText = sSQL
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The T-SQL functions SQLite lacks, and a REPLACE that ignores case as SQL Server's default collation does.</summary>
    Friend Sub AddFunctions(ByVal c As SqliteConnection, ByVal sDB As String)
        Dim fnAdd = Sub(sName As String, fn As Func(Of Object(), Object)) c.CreateFunction(Of Object)(sName, fn, False)
        ' A negative length gives an empty string here for both LEFT and RIGHT, where SQL Server
        ' raises an invalid length error.
        fnAdd("T_LEFT", Function(a) If(IsDBNull(a(0)) OrElse IsDBNull(a(1)), DBNull.Value, CObj(Strings.Left(ToText(a(0)), Math.Max(0, CInt(a(1)))))))
        fnAdd("T_RIGHT", Function(a) If(IsDBNull(a(0)) OrElse IsDBNull(a(1)), DBNull.Value, CObj(Strings.Right(ToText(a(0)), Math.Max(0, CInt(a(1)))))))
        fnAdd("T_LEN", Function(a) If(IsDBNull(a(0)), DBNull.Value, CObj(CLng(ToText(a(0)).TrimEnd(" "c).Length))))
        fnAdd("T_CHARINDEX", Function(a)
                                 If IsDBNull(a(0)) OrElse IsDBNull(a(1)) Then Return DBNull.Value
                                 Dim iStart = If(a.Length > 2 AndAlso Not IsDBNull(a(2)), Math.Max(1, CInt(a(2))), 1) - 1
                                 Dim sIn = ToText(a(1))
                                 If iStart > sIn.Length Then Return 0L
                                 Return CLng(sIn.IndexOf(ToText(a(0)), iStart, StringComparison.OrdinalIgnoreCase) + 1)
                             End Function)
        fnAdd("replace", Function(a)
                             If IsDBNull(a(0)) OrElse IsDBNull(a(1)) OrElse IsDBNull(a(2)) Then Return DBNull.Value
                             If ToText(a(1)) = "" Then Return ToText(a(0))
                             Return Regex.Replace(ToText(a(0)), Regex.Escape(ToText(a(1))), ToText(a(2)).Replace("$", "$$"), RegexOptions.IgnoreCase)
                         End Function)
        fnAdd("T_BIT", Function(a) If(IsDBNull(a(0)), DBNull.Value, Coerce(a(0), "bit")))
        fnAdd("T_DATETIME", Function(a) If(IsDBNull(a(0)), DBNull.Value, Coerce(a(0), "datetime")))
        fnAdd("T_STR", Function(a) If(IsDBNull(a(0)), DBNull.Value, CObj(ToText(a(0)))))
        ' Ignores its argument and always names the current database, so DB_NAME(1) gives the
        ' connection's database here, where SQL Server gives the name of the database with that id
        ' (master for 1).
        fnAdd("DB_NAME", Function(a) sDB)
        fnAdd("SERVERPROPERTY", Function(a)
                                    Select Case ToText(a(0)).ToLowerInvariant()
                                        Case "instancedefaultbackuppath", "instancedefaultdatapath", "instancedefaultlogpath" : Return DataFolder
                                        Case "servername", "machinename" : Return Environment.MachineName
                                        ' These answers are fixed strings, where SQL Server
                                        ' reports the running instance's own version and edition.
                                        Case "productversion" : Return "11.0.3000.0"
                                        Case "edition" : Return "Express Edition"
                                    End Select
                                    Return DBNull.Value
                                End Function)
        fnAdd("YEAR", Function(a) If(IsDBNull(a(0)), DBNull.Value, CObj(CLng(ToDate(a(0)).Year))))
        fnAdd("MONTH", Function(a) If(IsDBNull(a(0)), DBNull.Value, CObj(CLng(ToDate(a(0)).Month))))
        fnAdd("DAY", Function(a) If(IsDBNull(a(0)), DBNull.Value, CObj(CLng(ToDate(a(0)).Day))))
        fnAdd("T_DATEPART", Function(a) If(IsDBNull(a(1)), DBNull.Value, CObj(DatePartOf(a(0), ToDate(a(1))))))
        ' DATENAME gives the part's number as text here, so a month comes back as '1' for January
        ' and a weekday as '1' for Sunday, where SQL Server gives the names 'January' and
        ' 'Sunday'.
        fnAdd("T_DATENAME", Function(a) If(IsDBNull(a(1)), DBNull.Value, CObj(DatePartOf(a(0), ToDate(a(1))).ToString(Inv))))
        fnAdd("T_DATEADD", Function(a)
                               If IsDBNull(a(1)) OrElse IsDBNull(a(2)) Then Return DBNull.Value
                               Dim d = ToDate(a(2)), n = CInt(a(1))
                               Select Case CStr(a(0))
                                   Case "YEAR", "YY", "YYYY" : d = d.AddYears(n)
                                   Case "MONTH", "MM", "M" : d = d.AddMonths(n)
                                   Case "WEEK", "WK", "WW" : d = d.AddDays(7 * n)
                                   Case "HOUR", "HH" : d = d.AddHours(n)
                                   Case "MINUTE", "MI", "N" : d = d.AddMinutes(n)
                                   Case "SECOND", "SS", "S" : d = d.AddSeconds(n)
                                   ' Any unit not matched above, such as QUARTER or MILLISECOND,
                                   ' adds whole days here, so DATEADD(QUARTER, 1, d) moves d by
                                   ' one day, where SQL Server adds three months.
                                   Case Else : d = d.AddDays(n)
                               End Select
                               Return FormatDate(d)
                           End Function)
        fnAdd("T_DATEDIFF", Function(a)
                                If IsDBNull(a(1)) OrElse IsDBNull(a(2)) Then Return DBNull.Value
                                Dim d1 = ToDate(a(1)), d2 = ToDate(a(2))
                                Select Case CStr(a(0))
                                    Case "YEAR", "YY", "YYYY" : Return CLng(d2.Year - d1.Year)
                                    Case "MONTH", "MM", "M" : Return CLng((d2.Year - d1.Year) * 12 + d2.Month - d1.Month)
                                    ' Hours, minutes and seconds count whole elapsed units,
                                    ' rounded down, where SQL Server counts the boundaries
                                    ' crossed: from 10:59 to 11:01, DATEDIFF(HOUR) is 0 here and 1
                                    ' in SQL Server.
                                    Case "HOUR", "HH" : Return CLng(Math.Floor((d2 - d1).TotalHours))
                                    Case "MINUTE", "MI", "N" : Return CLng(Math.Floor((d2 - d1).TotalMinutes))
                                    Case "SECOND", "SS", "S" : Return CLng(Math.Floor((d2 - d1).TotalSeconds))
                                End Select
                                ' Units not listed, WEEK among them, give the difference in
                                ' calendar days, so DATEDIFF(WEEK) over fourteen days gives 14
                                ' here, where SQL Server gives 2.
                                Return CLng((d2.Date - d1.Date).TotalDays)
                            End Function)
    End Sub

    Private Function DatePartOf(ByVal sPart As Object, ByVal d As Date) As Long
        Select Case CStr(sPart)
            Case "YEAR", "YY", "YYYY" : Return d.Year
            Case "MONTH", "MM", "M" : Return d.Month
            Case "HOUR", "HH" : Return d.Hour
            Case "MINUTE", "MI", "N" : Return d.Minute
            Case "SECOND", "SS", "S" : Return d.Second
            Case "WEEKDAY", "DW" : Return d.DayOfWeek + 1
            Case "DAYOFYEAR", "DY" : Return d.DayOfYear
        End Select
        Return d.Day
    End Function
#End Region

#Region " Values "
    ''' <summary>A value as T-SQL shows it as text.</summary>
    Public Function ToText(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        If TypeOf v Is String Then Return v
        If TypeOf v Is Date Then Return FormatDate(v)
        If TypeOf v Is Boolean Then Return If(v, "1", "0")
        If TypeOf v Is Byte() Then Return Encoding.Latin1.GetString(CType(v, Byte()))
        If TypeOf v Is Double OrElse TypeOf v Is Single Then Return CDbl(v).ToString("R", Inv)
        Return Convert.ToString(v, Inv)
    End Function

    ''' <summary>Dates are stored as 'yyyy-MM-dd' at midnight and 'yyyy-MM-dd HH:mm:ss.fff' otherwise.</summary>
    Public Function FormatDate(ByVal d As Date) As String
        If d.TimeOfDay = TimeSpan.Zero Then Return d.ToString("yyyy-MM-dd", Inv)
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Private Function TryDate(ByVal v As Object, ByRef d As Date) As Boolean
        If TypeOf v Is Date Then d = v : Return True
        If Not TypeOf v Is String Then Return False
        Dim s = CStr(v).Trim()
        Return Date.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, d) OrElse
            Date.TryParseExact(s, {"yyyyMMdd", "yyyyMMdd HH:mm:ss", "dd/MM/yyyy", "dd/MMM/yyyy"}, Inv, DateTimeStyles.None, d)
    End Function

    Private Function ToDate(ByVal v As Object) As Date
        Dim d As Date
        If Not TryDate(v, d) Then Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
        Return d
    End Function

    ''' <summary>Converts a value to a declared T-SQL type, as assigning it to a variable or parameter does.</summary>
    Friend Function Coerce(ByVal v As Object, ByVal sType As String) As Object
        If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
        Dim o As Object = Nothing
        Dim kind = KindOfType(sType)
        ' No declared length is applied to text, so a variable declared varchar(3) keeps all of
        ' 'abcdef', where SQL Server cuts the value to 'abc'.
        If kind = ColKind.Text Then Return ToText(v)
        If kind = ColKind.DateTime Then Return FormatDate(ToDate(v))
        If TryConvert(v, kind, o) Then
            If TypeOf o Is Boolean Then Return If(o, 1L, 0L)
            Return o
        End If
        Throw New SqlError(245, "Conversion failed when converting the value '" & ToText(v) & "' to data type " & sType & ".")
    End Function

    ''' <summary>Converts a SQLite or parameter value for a result column of the given kind.</summary>
    Private Function TryConvert(ByVal v As Object, ByVal kind As ColKind, ByRef o As Object) As Boolean
        Dim d As Double
        Dim bNum = TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single OrElse TypeOf v Is Short
        If bNum Then d = CDbl(v)
        If TypeOf v Is Boolean Then d = If(v, 1, 0) : bNum = True
        If TypeOf v Is String AndAlso kind <> ColKind.Text AndAlso kind <> ColKind.DateTime Then
            Dim s = CStr(v).Trim()
            If kind = ColKind.Bit AndAlso (s.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse s.Equals("false", StringComparison.OrdinalIgnoreCase)) Then
                o = s.Equals("true", StringComparison.OrdinalIgnoreCase) : Return True
            End If
            Dim l As Long
            If kind = ColKind.Int AndAlso Long.TryParse(s, NumberStyles.Integer, Inv, l) Then o = l : Return True
            bNum = Double.TryParse(s, NumberStyles.Float, Inv, d)
        End If
        Select Case kind
            Case ColKind.Int
                If TypeOf v Is Long Then o = v : Return True
                If Not bNum OrElse Math.Abs(d) > 9.2E+18 Then Return False
                ' A string such as '1.5' becomes 1 for an integer type here, because Long.TryParse
                ' fails, Double.TryParse succeeds and the value is truncated; SQL Server raises
                ' conversion error 245 for CAST('1.5' AS int).
                o = CLng(Math.Truncate(d)) : Return True
            Case ColKind.Bit
                If Not bNum Then Return False
                o = d <> 0 : Return True
            Case ColKind.Float
                If Not bNum Then Return False
                o = d : Return True
            Case ColKind.DateTime
                Dim dt As Date
                If Not TryDate(v, dt) Then Return False
                o = dt : Return True
            Case ColKind.Binary
                If Not TypeOf v Is Byte() Then Return False
                o = v : Return True
        End Select
        o = ToText(v) : Return True
    End Function

    ''' <summary>A value as SQLite takes it in a parameter.</summary>
    Private Function ToDb(ByVal v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is Boolean Then Return If(v, 1L, 0L)
        If TypeOf v Is Date Then Return FormatDate(v)
        If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return CDbl(v)
        If TypeOf v Is Integer OrElse TypeOf v Is Short Then Return CLng(v)
        Return v
    End Function
#End Region

#Region " Requests "
    ''' <summary>
    ''' Runs a SQL batch (lstParams Nothing) or an RPC call of sText with lstParams, and appends
    ''' the reply tokens to w. Any error ends the request with an ERROR token.
    ''' </summary>
    Public Sub RunRequest(ByVal session As TdsSession, ByVal w As TdsWriter, ByVal sText As String, ByVal lstParams As List(Of RpcParam))
        Dim ctx As New ExecContext With {.Session = session, .W = w}
        Try
            If lstParams Is Nothing Then
                RunBatch(ctx, sText, New Scope With {.Depth = 0})
                w.Done(&HFD, 0, 0, 0)
            Else
                CallProc(ctx, sText, lstParams, 1)
                ' The return status is always 0 here, where SQL Server sends the value that the
                ' procedure passed to RETURN.
                w.ReturnStatus(0)
                w.Done(&HFE, 0, 0, 0)
            End If
        Catch ex As SqlError
            w.ErrorToken(ex.Number, 16, ex.Message)
            w.Done(&HFD, 2, 0, 0)
        Catch ex As SqliteException
            Dim iNumber = 50000
            If ex.Message.Contains("no such table") Then iNumber = 208
            If ex.Message.Contains("no such column") Then iNumber = 207
            If ex.Message.Contains("UNIQUE constraint") Then iNumber = 2627
            If ex.Message.Contains("syntax error") Then iNumber = 102
            If ex.Message.Contains("already exists") Then iNumber = 2714
            w.ErrorToken(iNumber, 16, ex.Message)
            w.Done(&HFD, 2, 0, 0)
        Catch ex As Exception
            w.ErrorToken(50000, 16, ex.Message)
            w.Done(&HFD, 2, 0, 0)
        Finally
            ctx.Close()
        End Try
    End Sub

    Private Sub RunBatch(ByVal ctx As ExecContext, ByVal sText As String, ByVal scope As Scope)
        If scope.Depth > 32 Then Throw New SqlError(217, "Maximum stored procedure, function, trigger, or view nesting level exceeded (limit 32).")
        For Each st In SplitStatements(Tokenize(sText))
            ExecStatement(ctx, st, scope, sText)
            If scope.Returned Then Exit For
        Next
    End Sub

    ''' <summary>DONE at the top of a batch, DONEINPROC inside procedures and EXECUTE(@text).</summary>
    Private Sub SendDone(ByVal ctx As ExecContext, ByVal scope As Scope, ByVal iCurCmd As Integer, ByVal lCount As Long, ByVal bCount As Boolean)
        ctx.W.Done(If(scope.Depth = 0, &HFD, &HFF), 1 Or If(bCount, &H10, 0), iCurCmd, If(bCount, lCount, 0))
    End Sub

    Private Sub ExecStatement(ByVal ctx As ExecContext, ByVal st As List(Of Tok), ByVal scope As Scope, ByVal sText As String)
        Dim t0 = st(0)
        If t0.Kind <> TokKind.Word Then Throw New SqlError(102, "Incorrect syntax near '" & t0.Text & "'.")
        Select Case t0.U
            Case "CREATE", "ALTER", "DROP"
                ExecDDL(ctx, st, scope, sText)
            Case "DECLARE"
                DeclareVars(ctx, st, 1, st.Count, scope)
            Case "SET"
                If st.Count > 2 AndAlso st(1).Kind = TokKind.Var AndAlso st(2).Kind = TokKind.Op Then
                    Dim v = GetVar(scope, st(1).Text)
                    Dim oValue = Eval(ctx, scope, st, 3, st.Count)
                    Select Case st(2).Text
                        ' Non-text += and -= go through float here, so bigint values beyond 2^53
                        ' lose their low digits: 9007199254740993 += 0 leaves 9007199254740992,
                        ' where SQL Server keeps exact integer arithmetic.
                        Case "+=" : oValue = If(KindOfType(v.TypeName) = ColKind.Text, CObj(ToText(v.Value) & ToText(oValue)), CObj(CDbl(Coerce(v.Value, "float")) + CDbl(Coerce(oValue, "float"))))
                        Case "-=" : oValue = CDbl(Coerce(v.Value, "float")) - CDbl(Coerce(oValue, "float"))
                    End Select
                    v.Value = Coerce(oValue, v.TypeName)
                End If ' SET NOCOUNT, ANSI_NULLS and the like change nothing here
            Case "EXEC", "EXECUTE"
                ExecExec(ctx, st, scope)
            Case "SELECT"
                If st.Count > 2 AndAlso st(1).Kind = TokKind.Var AndAlso st(2).Text = "=" Then
                    AssignSelect(ctx, st, scope)
                Else
                    RunQuery(ctx, scope, Translate(st, 0, st.Count), st, ForcedKinds(st, 0, st.Count), &HC1)
                End If
            Case "INSERT", "UPDATE", "DELETE", "WITH"
                RunQuery(ctx, scope, Translate(st, 0, st.Count), st, Nothing, If(t0.U = "INSERT", &HC3, If(t0.U = "DELETE", &HC4, &HC5)))
            Case "TRUNCATE"
                Dim i = 2
                RunQuery(ctx, scope, "DELETE FROM " & QuoteName(ReadObjectName(st, i)), st, Nothing, &HC4)
            Case "BACKUP", "RESTORE"
                BackupRestore(ctx, st, scope)
            Case "USE"
                Dim i = 1
                Dim sName = ReadObjectName(st, i)
                Dim sDB = FindDatabase(sName)
                If sDB Is Nothing Then Throw New SqlError(911, "Database '" & sName & "' does not exist. Make sure that the name is entered correctly.")
                ctx.Close()
                ctx.W.EnvChange(1, sDB, ctx.Session.DBName)
                ctx.Session.DBName = sDB
            Case "RETURN"
                scope.Returned = True
            ' These do nothing here: ROLLBACK keeps every change already made and PRINT sends no
            ' message, where SQL Server undoes the transaction's changes and sends PRINT text as
            ' an informational message.
            Case "COMMIT", "ROLLBACK", "PRINT"
            Case "BEGIN"
                If st.Count < 2 OrElse Not st(1).IsWord("TRAN", "TRANSACTION") Then Throw New SqlError(50000, "The SQL Server stand-in does not run BEGIN ... END blocks.")
            Case Else
                Throw New SqlError(50000, "The SQL Server stand-in does not run '" & t0.Text & "' statements.")
        End Select
    End Sub

    ''' <summary>Runs translated SQL with the statement's variables bound, and sends its result sets and row counts.</summary>
    Private Sub RunQuery(ByVal ctx As ExecContext, ByVal scope As Scope, ByVal sSQL As String, ByVal st As List(Of Tok), ByVal lstForced As List(Of SelectItem), ByVal iCurCmd As Integer)
        Using cmd = NewCommand(ctx, scope, sSQL, st, 0, st.Count)
            Using rdr = cmd.ExecuteReader()
                Dim bRows = False
                Do
                    If rdr.FieldCount > 0 Then
                        bRows = True
                        ctx.RowCount = SendReader(ctx, rdr, lstForced)
                        SendDone(ctx, scope, &HC1, ctx.RowCount, True)
                    End If
                Loop While rdr.NextResult()
                If Not bRows Then
                    ctx.RowCount = Math.Max(rdr.RecordsAffected, 0)
                    If iCurCmd = &HC1 Then iCurCmd = 0
                    SendDone(ctx, scope, iCurCmd, ctx.RowCount, iCurCmd <> 0)
                End If
            End Using
        End Using
    End Sub

    ''' <summary>A command on the request's connection with the variables that toks(a..b) name bound as parameters.</summary>
    Private Function NewCommand(ByVal ctx As ExecContext, ByVal scope As Scope, ByVal sSQL As String, ByVal st As List(Of Tok), ByVal a As Integer, ByVal b As Integer) As SqliteCommand
        Dim c = ctx.Open()
        For k = a To b - 2
            If st(k).IsWord("sys") AndAlso st(k + 1).Kind = TokKind.Dot Then FillSys(ctx) : Exit For
        Next
        Dim cmd = c.CreateCommand()
        cmd.CommandText = sSQL
        Dim hsDone As New HashSet(Of String)
        For k = a To b - 1
            If st(k).Kind <> TokKind.Var OrElse st(k).Text.StartsWith("@@") OrElse Not hsDone.Add(st(k).Text) Then Continue For
            cmd.Parameters.AddWithValue(st(k).Text, ToDb(GetVar(scope, st(k).Text).Value))
        Next
        cmd.Parameters.AddWithValue("@__rowcount", ctx.RowCount)
        cmd.Parameters.AddWithValue("@__spid", CLng(ctx.Session.Spid))
        Return cmd
    End Function

    Private Function GetVar(ByVal scope As Scope, ByVal sName As String) As SqlVar
        Dim v As SqlVar = Nothing
        If Not scope.Vars.TryGetValue(sName, v) Then Throw New SqlError(137, "Must declare the scalar variable """ & sName & """.")
        Return v
    End Function

    ''' <summary>The value of the expression toks(a..b).</summary>
    Private Function Eval(ByVal ctx As ExecContext, ByVal scope As Scope, ByVal st As List(Of Tok), ByVal a As Integer, ByVal b As Integer, Optional ByVal bConcat As Boolean = False) As Object
        Using cmd = NewCommand(ctx, scope, "SELECT " & Translate(st, a, b, bConcat), st, a, b)
            Dim o = cmd.ExecuteScalar()
            Return If(o, DBNull.Value)
        End Using
    End Function

    ''' <summary>Reads every row, decides the column kinds and sends the result set. Returns the row count.</summary>
    Private Function SendReader(ByVal ctx As ExecContext, ByVal rdr As SqliteDataReader, ByVal lstForced As List(Of SelectItem)) As Integer
        Dim n = rdr.FieldCount
        Dim sNames(n - 1), sDecl(n - 1) As String
        Dim lstRows As New List(Of Object())
        For i = 0 To n - 1
            sNames(i) = rdr.GetName(i)
        Next
        Do While rdr.Read()
            Dim oRow(n - 1) As Object
            rdr.GetValues(oRow)
            If lstRows.Count = 0 Then
                For i = 0 To n - 1
                    sDecl(i) = rdr.GetDataTypeName(i)
                Next
            End If
            lstRows.Add(oRow)
        Loop
        If lstRows.Count = 0 Then
            For i = 0 To n - 1
                Try
                    sDecl(i) = rdr.GetDataTypeName(i)
                Catch ex As Exception
                    sDecl(i) = ""
                End Try
            Next
        End If
        Dim kinds(n - 1) As ColKind
        If lstForced IsNot Nothing AndAlso lstForced.Count <> n Then lstForced = Nothing
        For i = 0 To n - 1
            kinds(i) = DecideKind(sDecl(i), If(lstForced Is Nothing, Nothing, lstForced(i).Kind), lstRows, i)
            If lstForced IsNot Nothing AndAlso lstForced(i).Anonymous Then sNames(i) = ""
        Next
        ctx.W.ResultSet(sNames, kinds, lstRows)
        Return lstRows.Count
    End Function

    ''' <summary>
    ''' The declared column type decides (SQLite's own names INTEGER, REAL, TEXT, BLOB mean no
    ''' declared type); else a CAST in the select list; else the values. Values that do not fit
    ''' turn the column into text. The row values are converted in place.
    ''' </summary>
    Private Function DecideKind(ByVal sDecl As String, ByVal forced As ColKind?, ByVal lstRows As List(Of Object()), ByVal i As Integer) As ColKind
        Dim kind As ColKind
        If sDecl <> "" AndAlso Array.IndexOf({"INTEGER", "REAL", "TEXT", "BLOB"}, sDecl) < 0 Then
            kind = KindOfType(sDecl)
        ElseIf forced.HasValue Then
            kind = forced.Value
        ElseIf lstRows.Count = 0 Then
            ' without a row, SQLite's names can only be declared types (BLOB: none)
            kind = If(sDecl = "BLOB", ColKind.Text, KindOfType(sDecl))
        Else
            Dim oFirst = lstRows.Select(Function(r) r(i)).FirstOrDefault(Function(v) Not IsDBNull(v))
            kind = ColKind.Text
            If TypeOf oFirst Is Long Then kind = ColKind.Int
            If TypeOf oFirst Is Double Then kind = ColKind.Float
            If TypeOf oFirst Is Byte() Then kind = ColKind.Binary
            If TypeOf oFirst Is String AndAlso lstRows.All(Function(r) IsDBNull(r(i)) OrElse (TypeOf r(i) Is String AndAlso m_DateRegex.IsMatch(r(i)))) Then kind = ColKind.DateTime
        End If
        Dim oValues(lstRows.Count - 1) As Object
        For r = 0 To lstRows.Count - 1
            Dim v = lstRows(r)(i)
            If IsDBNull(v) Then oValues(r) = v : Continue For
            If Not TryConvert(v, kind, oValues(r)) Then
                ' integers too large for bigint come back as float, anything else that does not fit as text
                Return DecideKind(If(kind = ColKind.Int, "float", "nvarchar"), Nothing, lstRows, i)
            End If
        Next
        For r = 0 To lstRows.Count - 1
            lstRows(r)(i) = oValues(r)
        Next
        Return kind
    End Function
#End Region

#Region " Variables, EXEC and procedures "
    ''' <summary>DECLARE @a type [= value], ... (also reads sp_executesql's parameter list).</summary>
    Private Sub DeclareVars(ByVal ctx As ExecContext, ByVal st As List(Of Tok), ByVal a As Integer, ByVal b As Integer, ByVal scope As Scope)
        For Each r In SplitCommas(st, a, b)
            Dim i = r.A
            If st(i).Kind <> TokKind.Var Then Throw New SqlError(102, "Incorrect syntax near '" & st(i).Text & "'.")
            Dim sName = st(i).Text
            i += 1
            If st(i).IsWord("AS") Then i += 1
            If st(i).IsWord("TABLE", "CURSOR") Then Throw New SqlError(50000, "The SQL Server stand-in has no table variables or cursors.")
            Dim v As New SqlVar With {.TypeName = BaseType(ReadType(st, i))}
            scope.Vars(sName) = v
            If i < r.B AndAlso st(i).Text = "=" Then v.Value = Coerce(Eval(ctx, scope, st, i + 1, r.B), v.TypeName)
        Next
    End Sub

    ''' <summary>SELECT @a = expr, @b = expr [FROM ...]: the last row's values.</summary>
    Private Sub AssignSelect(ByVal ctx As ExecContext, ByVal st As List(Of Tok), ByVal scope As Scope)
        Dim iEnd = 1, iDepth = 0
        Do While iEnd < st.Count
            If st(iEnd).Kind = TokKind.LParen Then iDepth += 1
            If st(iEnd).Kind = TokKind.RParen Then iDepth -= 1
            If iDepth = 0 AndAlso st(iEnd).IsWord("FROM", "WHERE", "ORDER", "GROUP", "UNION", "HAVING") Then Exit Do
            iEnd += 1
        Loop
        Dim lstVars As New List(Of String)
        Dim lstToks As New List(Of Tok) From {st(0)}
        For Each r In SplitCommas(st, 1, iEnd)
            If st(r.A).Kind <> TokKind.Var OrElse st(r.A + 1).Text <> "=" Then Throw New SqlError(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.")
            lstVars.Add(st(r.A).Text)
            If lstToks.Count > 1 Then lstToks.Add(New Tok With {.Kind = TokKind.Comma, .Text = ",", .Value = ","})
            lstToks.AddRange(st.GetRange(r.A + 2, r.B - r.A - 2))
        Next
        lstToks.AddRange(st.GetRange(iEnd, st.Count - iEnd))
        Using cmd = NewCommand(ctx, scope, Translate(lstToks, 0, lstToks.Count), lstToks, 0, lstToks.Count)
            Using rdr = cmd.ExecuteReader()
                ctx.RowCount = 0
                Do While rdr.Read()
                    ctx.RowCount += 1
                    For k = 0 To lstVars.Count - 1
                        Dim v = GetVar(scope, lstVars(k))
                        v.Value = Coerce(rdr.GetValue(k), v.TypeName)
                    Next
                Loop
            End Using
        End Using
    End Sub

    ''' <summary>EXEC(@text), EXEC proc args, EXEC @ret = proc args, EXEC sp_executesql.</summary>
    Private Sub ExecExec(ByVal ctx As ExecContext, ByVal st As List(Of Tok), ByVal scope As Scope)
        Dim i = 1
        If i < st.Count AndAlso st(i).Kind = TokKind.LParen Then
            Dim iClose = MatchParen(st, i)
            Dim sSQL = ToText(Eval(ctx, scope, st, i + 1, iClose, True))
            RunBatch(ctx, sSQL, New Scope With {.Depth = scope.Depth + 1})
            SendDone(ctx, scope, 0, 0, False)
            Return
        End If
        Dim sRet As String = Nothing
        If i + 1 < st.Count AndAlso st(i).Kind = TokKind.Var AndAlso st(i + 1).Text = "=" Then sRet = st(i).Text : i += 2
        Dim sProc = ReadObjectName(st, i)
        Dim lstArgs As New List(Of RpcParam)
        For Each r In SplitCommas(st, i, st.Count)
            If r.B <= r.A Then Continue For
            Dim p As New RpcParam With {.Name = ""}
            Dim a = r.A, b = r.B
            If st(b - 1).IsWord("OUTPUT", "OUT") Then b -= 1
            If b - a > 2 AndAlso st(a).Kind = TokKind.Var AndAlso st(a + 1).Text = "=" Then p.Name = st(a).Text : a += 2
            If b - a = 1 AndAlso st(a).IsWord("DEFAULT") Then
                p.IsDefault = True
            ElseIf b - a = 1 AndAlso st(a).Kind = TokKind.Word AndAlso Not st(a).IsWord("NULL") Then
                p.Value = st(a).Text ' a bare word passes as a string
            Else
                p.Value = Eval(ctx, scope, st, a, b)
            End If
            lstArgs.Add(p)
        Next
        ' Arguments marked OUTPUT are passed in but never written back to the caller's variables,
        ' where SQL Server copies the procedure's final parameter values into them.
        CallProc(ctx, sProc, lstArgs, scope.Depth + 1)
        ' RETURN's value is never read, so EXEC @ret = proc always sets @ret to 0 here, where SQL
        ' Server assigns the procedure's return value.
        If sRet IsNot Nothing Then GetVar(scope, sRet).Value = 0L
        SendDone(ctx, scope, 0, 0, False)
    End Sub

    ''' <summary>Runs a stored procedure (or sp_executesql) with named and positional arguments.</summary>
    Private Sub CallProc(ByVal ctx As ExecContext, ByVal sName As String, ByVal lstArgs As List(Of RpcParam), ByVal iDepth As Integer)
        Dim toks = Tokenize(sName)
        Dim iAt = 0
        sName = ReadObjectName(toks, iAt)
        Dim scope As New Scope With {.Depth = iDepth}
        If sName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            If lstArgs.Count = 0 Then Throw New SqlError(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.")
            If lstArgs.Count > 1 AndAlso Not IsDBNull(lstArgs(1).Value) Then
                Dim sDecl = ToText(lstArgs(1).Value)
                Dim declToks = Tokenize(sDecl)
                DeclareVars(ctx, declToks, 0, declToks.Count, scope)
            End If
            For Each p In lstArgs.Skip(2)
                If p.IsDefault Then Continue For
                ' An argument without a name is looked up as the variable '@' and fails with error
                ' 137, where SQL Server matches unnamed values to the declared parameters in
                ' order.
                GetVar(scope, If(p.Name.StartsWith("@"), p.Name, "@" & p.Name)).Value = Coerce(p.Value, GetVar(scope, If(p.Name.StartsWith("@"), p.Name, "@" & p.Name)).TypeName)
            Next
            RunBatch(ctx, ToText(lstArgs(0).Value), scope)
            Return
        End If
        Dim c = ctx.Open()
        Dim lProcID As Long = 0
        Dim sBody As String = Nothing
        Using cmd = c.CreateCommand()
            cmd.CommandText = "SELECT id, body FROM __procs WHERE name = @n"
            cmd.Parameters.AddWithValue("@n", sName)
            Using rdr = cmd.ExecuteReader()
                If Not rdr.Read() Then Throw New SqlError(2812, "Could not find stored procedure '" & sName & "'.")
                lProcID = rdr.GetInt64(0) : sBody = rdr.GetString(1)
            End Using
        End Using
        Dim lstDecl As New List(Of String())
        Using cmd = c.CreateCommand()
            cmd.CommandText = "SELECT name, type, deflt FROM __procparams WHERE proc_id = @id ORDER BY ord"
            cmd.Parameters.AddWithValue("@id", lProcID)
            Using rdr = cmd.ExecuteReader()
                Do While rdr.Read()
                    lstDecl.Add({rdr.GetString(0), rdr.GetString(1), If(rdr.IsDBNull(2), Nothing, rdr.GetString(2))})
                    scope.Vars(rdr.GetString(0)) = New SqlVar With {.TypeName = rdr.GetString(1)}
                Loop
            End Using
        End Using
        Dim hsSet As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim iPos = 0
        For Each p In lstArgs
            Dim sTarget As String
            If p.Name <> "" Then
                sTarget = If(p.Name.StartsWith("@"), p.Name, "@" & p.Name)
            Else
                If iPos >= lstDecl.Count Then Throw New SqlError(8144, "Procedure or function " & sName & " has too many arguments specified.")
                sTarget = lstDecl(iPos)(0)
            End If
            iPos += 1
            If Not scope.Vars.ContainsKey(sTarget) Then Throw New SqlError(8145, sTarget & " is not a parameter for procedure " & sName & ".")
            If p.IsDefault Then Continue For
            scope.Vars(sTarget).Value = Coerce(p.Value, scope.Vars(sTarget).TypeName)
            hsSet.Add(sTarget)
        Next
        For Each d In lstDecl
            If hsSet.Contains(d(0)) Then Continue For
            If d(2) Is Nothing Then Throw New SqlError(201, "Procedure or function '" & sName & "' expects parameter '" & d(0) & "', which was not supplied.")
            Dim defToks = Tokenize(d(2))
            scope.Vars(d(0)).Value = Coerce(Eval(ctx, scope, defToks, 0, defToks.Count), d(1))
        Next
        ' an outer BEGIN ... END around the whole body is only a wrapper
        Dim bodyToks = Tokenize(sBody)
        If bodyToks.Count > 1 AndAlso bodyToks(0).IsWord("BEGIN") AndAlso bodyToks(bodyToks.Count - 1).IsWord("END") AndAlso Not bodyToks(1).IsWord("TRAN", "TRANSACTION") Then
            sBody = sBody.Substring(bodyToks(0).EndPos, bodyToks(bodyToks.Count - 1).Pos - bodyToks(0).EndPos)
        End If
        RunBatch(ctx, sBody, scope)
    End Sub

    ''' <summary>CREATE/ALTER/DROP of databases, tables, views, indexes and procedures.</summary>
    Private Sub ExecDDL(ByVal ctx As ExecContext, ByVal st As List(Of Tok), ByVal scope As Scope, ByVal sText As String)
        Dim sVerb = st(0).U
        Dim i = 1
        Dim bOrAlter = False
        If st.Count > 3 AndAlso st(1).IsWord("OR") AndAlso st(2).IsWord("ALTER") Then i = 3 : bOrAlter = True
        Dim sWhat = If(i < st.Count, st(i).U, "")
        Select Case sWhat
            Case "PROC", "PROCEDURE"
                If sVerb = "DROP" Then
                    DropProcs(ctx, st, i + 1)
                Else
                    ' Only CREATE checks for an existing name, so ALTER PROCEDURE on a procedure
                    ' that does not exist creates it here, where SQL Server raises an error for
                    ' the missing object.
                    SaveProc(ctx, st, i + 1, sText, sVerb = "CREATE" AndAlso Not bOrAlter)
                End If
            Case "DATABASE"
                Dim k = i + 1
                Dim sName = ReadObjectName(st, k)
                If sVerb = "CREATE" Then
                    If FindDatabase(sName) IsNot Nothing Then Throw New SqlError(1801, "Database '" & sName & "' already exists. Choose a different database name.")
                    Connect(DBFile(sName)).Dispose()
                ElseIf sVerb = "DROP" Then
                    Dim sDB = FindDatabase(sName)
                    If sDB Is Nothing OrElse IsSystemDB(sDB) Then Throw New SqlError(3701, "Cannot drop the database '" & sName & "', because it does not exist or you do not have permission.")
                    ctx.Close()
                    File.Delete(DBFile(sDB))
                End If
            Case "TABLE"
                Dim sSQL = ""
                If sVerb = "CREATE" Then sSQL = TranslateCreateTable(st)
                If sVerb = "ALTER" Then sSQL = TranslateAlterTable(st)
                If sVerb = "DROP" Then sSQL = Translate(st, 0, st.Count)
                If sSQL <> "" Then ExecSql(ctx.Open(), sSQL)
            Case "VIEW"
                If sVerb = "DROP" Then
                    ExecSql(ctx.Open(), Translate(st, 0, st.Count))
                Else
                    Dim sName As String = Nothing
                    Dim sSQL = TranslateCreateView(st, i + 1, sName)
                    ' ALTER VIEW on a view that does not exist creates it here, where SQL Server
                    ' raises an error for the missing object.
                    If sVerb = "ALTER" OrElse bOrAlter Then ExecSql(ctx.Open(), "DROP VIEW IF EXISTS " & QuoteName(sName))
                    ExecSql(ctx.Open(), sSQL)
                    ' SQL Server refuses a view whose SELECT names an unknown table or column; SQLite
                    ' keeps it, and every later look at the catalog fails on it.
                    Try
                        ExecSql(ctx.Open(), "SELECT * FROM " & QuoteName(sName) & " LIMIT 0")
                    Catch ex As SqliteException
                        ExecSql(ctx.Open(), "DROP VIEW IF EXISTS " & QuoteName(sName))
                        Throw
                    End Try
                End If
            Case "INDEX", "UNIQUE", "CLUSTERED", "NONCLUSTERED"
                If sVerb = "CREATE" Then ExecSql(ctx.Open(), TranslateCreateIndex(st))
                If sVerb = "DROP" Then
                    Dim k = i + 1
                    Dim sName = ReadObjectName(st, k)
                    ' IF EXISTS is always added, so dropping an index that does not exist succeeds
                    ' silently here, where SQL Server raises an error unless the statement itself
                    ' says IF EXISTS.
                    ExecSql(ctx.Open(), "DROP INDEX IF EXISTS " & QuoteName(sName))
                End If
            Case Else
                Throw New SqlError(50000, "The SQL Server stand-in does not run " & sVerb & " " & sWhat & ".")
        End Select
        SendDone(ctx, scope, 0, 0, False)
    End Sub

    ''' <summary>Keeps a procedure: its parameters (name, type, default) and its T-SQL body.</summary>
    Private Sub SaveProc(ByVal ctx As ExecContext, ByVal st As List(Of Tok), ByVal i As Integer, ByVal sText As String, ByVal bCreate As Boolean)
        Dim sName = ReadObjectName(st, i)
        If i < st.Count AndAlso st(i).Kind = TokKind.Semi Then i += 2 ' ;number
        Dim iAs = -1, iParamEnd = -1, iDepth = 0
        For k = i To st.Count - 1
            If st(k).Kind = TokKind.LParen Then iDepth += 1
            If st(k).Kind = TokKind.RParen Then iDepth -= 1
            If iDepth = 0 AndAlso iParamEnd < 0 AndAlso st(k).IsWord("WITH") Then iParamEnd = k
            If iDepth = 0 AndAlso st(k).IsWord("AS") AndAlso k > i AndAlso st(k - 1).Kind <> TokKind.Var AndAlso Not st(k - 1).IsWord("EXECUTE") Then iAs = k : Exit For
            If iDepth = 0 AndAlso st(k).IsWord("AS") AndAlso k = i Then iAs = k : Exit For
        Next
        If iAs < 0 Then Throw New SqlError(156, "Incorrect syntax near the keyword 'PROCEDURE': AS was expected.")
        If iParamEnd < 0 Then iParamEnd = iAs
        Dim a = i, b = iParamEnd
        If b > a AndAlso st(a).Kind = TokKind.LParen AndAlso MatchParen(st, a) = b - 1 Then a += 1 : b -= 1
        Dim lstParams As New List(Of Object())
        For Each r In SplitCommas(st, a, b)
            If r.B <= r.A Then Continue For
            Dim k = r.A
            Dim sParam = st(k).Text
            k += 1
            If st(k).IsWord("AS") Then k += 1
            Dim sType = BaseType(ReadType(st, k))
            If k < r.B AndAlso st(k).IsWord("VARYING") Then k += 1
            Dim sDefault As String = Nothing
            Dim bOut = False
            If k < r.B AndAlso st(k).Text = "=" Then
                Dim kEnd = r.B
                Do While kEnd - 1 > k AndAlso st(kEnd - 1).IsWord("OUTPUT", "OUT", "READONLY") : kEnd -= 1 : bOut = True : Loop
                sDefault = sText.Substring(st(k + 1).Pos, st(kEnd - 1).EndPos - st(k + 1).Pos)
            ElseIf k < r.B AndAlso st(k).IsWord("OUTPUT", "OUT") Then
                bOut = True
            End If
            lstParams.Add({sParam, sType, sDefault, If(bOut, 1L, 0L)})
        Next
        Dim sBody = If(iAs + 1 < st.Count, sText.Substring(st(iAs).EndPos, st(st.Count - 1).EndPos - st(iAs).EndPos), "")
        Dim c = ctx.Open()
        Using tx = c.BeginTransaction()
            Using cmd = c.CreateCommand()
                cmd.Transaction = tx
                cmd.Parameters.AddWithValue("@n", sName)
                If bCreate Then
                    cmd.CommandText = "SELECT COUNT(*) FROM __procs WHERE name = @n"
                    ' Only procedures are checked, so a procedure may share its name with a table
                    ' or view here, where SQL Server raises error 2714 for any object of that name
                    ' in the schema.
                    If CLng(cmd.ExecuteScalar()) > 0 Then Throw New SqlError(2714, "There is already an object named '" & sName & "' in the database.")
                End If
                cmd.CommandText = "DELETE FROM __procparams WHERE proc_id IN (SELECT id FROM __procs WHERE name = @n); DELETE FROM __procs WHERE name = @n"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO __procs(name, body) VALUES (@n, @b); SELECT last_insert_rowid()"
                cmd.Parameters.AddWithValue("@b", sBody)
                Dim lID = CLng(cmd.ExecuteScalar())
                cmd.CommandText = "INSERT INTO __procparams(proc_id, ord, name, type, deflt, is_output) VALUES (@id, @ord, @pn, @pt, @pd, @po)"
                For k = 0 To lstParams.Count - 1
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@id", lID)
                    cmd.Parameters.AddWithValue("@ord", k + 1)
                    cmd.Parameters.AddWithValue("@pn", lstParams(k)(0))
                    cmd.Parameters.AddWithValue("@pt", lstParams(k)(1))
                    cmd.Parameters.AddWithValue("@pd", If(lstParams(k)(2), DBNull.Value))
                    cmd.Parameters.AddWithValue("@po", lstParams(k)(3))
                    cmd.ExecuteNonQuery()
                Next
            End Using
            tx.Commit()
        End Using
    End Sub

    Private Sub DropProcs(ByVal ctx As ExecContext, ByVal st As List(Of Tok), ByVal i As Integer)
        Dim bIfExists = False
        If i + 1 < st.Count AndAlso st(i).IsWord("IF") AndAlso st(i + 1).IsWord("EXISTS") Then i += 2 : bIfExists = True
        For Each r In SplitCommas(st, i, st.Count)
            Dim k = r.A
            Dim sName = ReadObjectName(st, k)
            Using cmd = ctx.Open().CreateCommand()
                cmd.CommandText = "DELETE FROM __procparams WHERE proc_id IN (SELECT id FROM __procs WHERE name = @n); DELETE FROM __procs WHERE name = @n"
                cmd.Parameters.AddWithValue("@n", sName)
                If cmd.ExecuteNonQuery() = 0 AndAlso Not bIfExists Then Throw New SqlError(3701, "Cannot drop the procedure '" & sName & "', because it does not exist or you do not have permission.")
            End Using
        Next
    End Sub

    ''' <summary>BACKUP DATABASE x TO DISK = 'path' and RESTORE DATABASE x FROM DISK = 'path' copy the database file.</summary>
    Private Sub BackupRestore(ByVal ctx As ExecContext, ByVal st As List(Of Tok), ByVal scope As Scope)
        Dim bBackup = st(0).IsWord("BACKUP")
        If st.Count < 3 OrElse Not st(1).IsWord("DATABASE") Then Throw New SqlError(50000, "The SQL Server stand-in only runs BACKUP DATABASE and RESTORE DATABASE.")
        Dim fnValue = Function(t As Tok) As String
                          If t.Kind = TokKind.Var Then Return ToText(GetVar(scope, t.Text).Value)
                          Return t.Value
                      End Function
        Dim sName = fnValue(st(2))
        Dim iDisk = st.FindIndex(Function(t) t.IsWord("DISK"))
        If iDisk < 0 OrElse iDisk + 2 >= st.Count Then Throw New SqlError(102, "Incorrect syntax: DISK = 'path' was expected.")
        Dim sPath = Path.Combine(DataFolder, fnValue(st(iDisk + 2)).Replace("\"c, "/"c))
        Dim sDB = FindDatabase(sName)
        ctx.Close()
        If bBackup Then
            If sDB Is Nothing OrElse IsSystemDB(sDB) Then Throw New SqlError(911, "Database '" & sName & "' does not exist. Make sure that the name is entered correctly.")
            Directory.CreateDirectory(Path.GetDirectoryName(sPath))
            ' A backup here is a copy of the SQLite database file, not SQL Server backup media, so
            ' only this engine can restore it.
            File.Copy(DBFile(sDB), sPath, True)
        Else
            If Not File.Exists(sPath) Then Throw New SqlError(3201, "Cannot open backup device '" & sPath & "'. Operating system error 2(The system cannot find the file specified.).")
            If sDB IsNot Nothing AndAlso IsSystemDB(sDB) Then Throw New SqlError(3108, "The stand-in does not restore system databases.")
            File.Copy(sPath, DBFile(If(sDB, sName)), True)
        End If
        SendDone(ctx, scope, 0, 0, False)
    End Sub
#End Region

#Region " Catalog "
    ''' <summary>Fills sys.databases, sys.objects, sys.tables, sys.views, sys.procedures, sys.parameters, sys.types and sys.columns.</summary>
    Private Sub FillSys(ByVal ctx As ExecContext)
        Dim c = ctx.Conn
        If Not ctx.SysReady Then
            ExecSql(c, "ATTACH DATABASE ':memory:' AS sys;" &
                "CREATE TABLE sys.databases(name nvarchar COLLATE NOCASE, database_id int);" &
                "CREATE TABLE sys.objects(name nvarchar COLLATE NOCASE, object_id int, type char COLLATE RTRIM, type_desc nvarchar, schema_id int, parent_object_id int);" &
                "CREATE TABLE sys.parameters(object_id int, name nvarchar COLLATE NOCASE, parameter_id int, system_type_id int, user_type_id int, max_length int, is_output bit);" &
                "CREATE TABLE sys.types(name nvarchar COLLATE NOCASE, system_type_id int, user_type_id int);" &
                "CREATE TABLE sys.columns(object_id int, name nvarchar COLLATE NOCASE, column_id int, system_type_id int, user_type_id int, is_nullable bit, is_identity bit);" &
                "CREATE VIEW sys.tables AS SELECT * FROM sys.objects WHERE type = 'U';" &
                "CREATE VIEW sys.views AS SELECT * FROM sys.objects WHERE type = 'V';" &
                "CREATE VIEW sys.procedures AS SELECT * FROM sys.objects WHERE type = 'P'")
            For k = 0 To m_Types.Length - 1 Step 2
                ExecSql(c, "INSERT INTO sys.types VALUES ('" & m_Types(k) & "'," & m_Types(k + 1) & "," & m_Types(k + 1) & ")")
            Next
            ctx.SysReady = True
        End If
        Dim fnTypeID = Function(sType As String) As Long
                           Dim k = Array.IndexOf(m_Types, BaseType(sType))
                           Return If(k >= 0, CLng(m_Types(k + 1)), If(BaseType(sType) = "integer", 56L, 231L))
                       End Function
        Using tx = c.BeginTransaction()
            Using cmd = c.CreateCommand()
                cmd.Transaction = tx
                ' Type codes without SQL Server's trailing blank: a compared literal gets COLLATE NOCASE,
                ' which overrides the column's RTRIM, so [TYPE]='P' would not find 'P '.
                cmd.CommandText = "DELETE FROM sys.databases; DELETE FROM sys.objects; DELETE FROM sys.parameters; DELETE FROM sys.columns;" &
                    "INSERT INTO sys.objects SELECT name, id, 'P', 'SQL_STORED_PROCEDURE', 1, 0 FROM __procs;" &
                    "INSERT INTO sys.objects SELECT name, 100000 + rowid, CASE type WHEN 'view' THEN 'V' ELSE 'U' END, CASE type WHEN 'view' THEN 'VIEW' ELSE 'USER_TABLE' END, 1, 0 " &
                    "FROM main.sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite\_%' ESCAPE '\' AND name NOT LIKE '\_\_%' ESCAPE '\'"
                cmd.ExecuteNonQuery()
                ' System databases get ids 1 to 4, as in SQL Server, but user databases are
                ' numbered by name order on each fill, so adding a database can change the ids of
                ' others; SQL Server keeps a database's id.
                Dim lstDBs = m_SystemDBs.Concat(UserDatabases()).ToList()
                cmd.CommandText = "INSERT INTO sys.databases VALUES (@n, @id)"
                For k = 0 To lstDBs.Count - 1
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@n", lstDBs(k))
                    cmd.Parameters.AddWithValue("@id", k + 1)
                    cmd.ExecuteNonQuery()
                Next
                Dim lstRows As New List(Of Object())
                cmd.Parameters.Clear()
                cmd.CommandText = "SELECT p.proc_id, p.name, p.ord, p.type, p.is_output FROM __procparams p"
                Using rdr = cmd.ExecuteReader()
                    Do While rdr.Read()
                        ' max_length is always -1 here, where SQL Server stores the byte length,
                        ' such as 4 for int, and uses -1 only for max types.
                        lstRows.Add({"INSERT INTO sys.parameters VALUES (@a, @b, @c, @d, @d, -1, @e)", rdr.GetInt64(0), rdr.GetString(1), rdr.GetInt64(2), fnTypeID(rdr.GetString(3)), rdr.GetInt64(4)})
                    Loop
                End Using
                cmd.CommandText = "SELECT object_id, name FROM sys.objects WHERE type <> 'P'"
                Dim lstTables As New List(Of Object())
                Using rdr = cmd.ExecuteReader()
                    Do While rdr.Read()
                        lstTables.Add({rdr.GetInt64(0), rdr.GetString(1)})
                    Loop
                End Using
                For Each t In lstTables
                    cmd.CommandText = "PRAGMA main.table_info(" & QuoteName(t(1)) & ")"
                    Using rdr = cmd.ExecuteReader()
                        Do While rdr.Read()
                            Dim sType = rdr.GetString(2)
                            lstRows.Add({"INSERT INTO sys.columns VALUES (@a, @b, @c, @d, @d, @e, @f)", t(0), rdr.GetString(1), rdr.GetInt64(0) + 1, fnTypeID(sType),
                                         If(rdr.GetInt64(3) = 0, 1L, 0L), If(rdr.GetInt64(5) = 1 AndAlso sType = "INTEGER", 1L, 0L)})
                        Loop
                    End Using
                Next
                For Each oRow In lstRows
                    cmd.CommandText = oRow(0)
                    cmd.Parameters.Clear()
                    For k = 1 To oRow.Length - 1
                        cmd.Parameters.AddWithValue("@" & ChrW(AscW("a"c) + k - 1), oRow(k))
                    Next
                    cmd.ExecuteNonQuery()
                Next
            End Using
            tx.Commit()
        End Using
    End Sub
#End Region
End Module
