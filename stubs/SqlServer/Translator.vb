' Stands in for Microsoft SQL Server: reads T-SQL (tokens, statements) and turns it into the
' SQL that SQLite runs: [names], dbo. prefixes, TOP, T-SQL functions, CAST types, the table DDL.

Public Enum TokKind
    Word
    Quoted  ' [name] or "name"
    Str     ' 'text' or N'text'
    Num
    Hex     ' 0x0A0B
    Var     ' @name or @@name
    Op
    LParen
    RParen
    Comma
    Semi
    Dot
End Enum

''' <summary>
''' One T-SQL token; Pos and EndPos point into the text it came from.
''' </summary>
Public Class Tok
    Public Kind As TokKind
    Public Text As String
    Public Value As String
    Public Pos As Integer
    Public EndPos As Integer

    ''' <summary>The token upper-cased (words and variables).</summary>
    Public ReadOnly Property U As String
        Get
            Return Text.ToUpperInvariant()
        End Get
    End Property

    ''' <summary>True when the token is an unquoted word equal to one of sWords.</summary>
    Public Function IsWord(ByVal ParamArray sWords() As String) As Boolean
        If Kind <> TokKind.Word Then Return False
        For Each s In sWords
            If String.Equals(Text, s, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>True for a word or a quoted name.</summary>
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TokKind.Word OrElse Kind = TokKind.Quoted
        End Get
    End Property
End Class

''' <summary>
''' A range of tokens, From inclusive, To exclusive.
''' </summary>
Public Structure TokRange
    Public A As Integer
    Public B As Integer
End Structure

''' <summary>
''' What a SELECT's column item tells about the result column.
''' </summary>
Public Class SelectItem
    Public Kind As ColKind?
    Public Anonymous As Boolean
End Class

Public Module Translator
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public Const NowSql As String = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"

#Region " Tokens and statements "
    ''' <summary>Splits T-SQL text into tokens, leaving out blanks and comments.</summary>
    Public Function Tokenize(ByVal s As String) As List(Of Tok)
        Dim lst As New List(Of Tok)
        Dim i = 0, n = s.Length
        Do While i < n
            Dim c = s(i)
            If Char.IsWhiteSpace(c) Then i += 1 : Continue Do
            If c = "-"c AndAlso i + 1 < n AndAlso s(i + 1) = "-"c Then
                Do While i < n AndAlso s(i) <> ControlChars.Lf : i += 1 : Loop
                Continue Do
            End If
            If c = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then
                Dim iNest = 0
                Do While i < n
                    If s(i) = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then iNest += 1 : i += 2 : Continue Do
                    If s(i) = "*"c AndAlso i + 1 < n AndAlso s(i + 1) = "/"c Then
                        iNest -= 1 : i += 2
                        If iNest = 0 Then Exit Do
                        Continue Do
                    End If
                    i += 1
                Loop
                Continue Do
            End If
            Dim t As New Tok With {.Pos = i}
            If c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso s(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                t.Kind = TokKind.Str
                t.Value = ReadQuoted(s, i, "'"c)
            ElseIf c = "["c OrElse c = """"c Then
                t.Kind = TokKind.Quoted
                t.Value = ReadQuoted(s, i, If(c = "["c, "]"c, """"c))
            ElseIf c = "@"c Then
                i += 1
                Do While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse "_@#$".IndexOf(s(i)) >= 0) : i += 1 : Loop
                t.Kind = TokKind.Var
            ElseIf c = "0"c AndAlso i + 1 < n AndAlso (s(i + 1) = "x"c OrElse s(i + 1) = "X"c) Then
                i += 2
                Do While i < n AndAlso Uri.IsHexDigit(s(i)) : i += 1 : Loop
                t.Kind = TokKind.Hex
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(s(i + 1))) Then
                Do While i < n AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : i += 1 : Loop
                If i < n AndAlso (s(i) = "e"c OrElse s(i) = "E"c) Then
                    i += 1
                    If i < n AndAlso (s(i) = "+"c OrElse s(i) = "-"c) Then i += 1
                    Do While i < n AndAlso Char.IsDigit(s(i)) : i += 1 : Loop
                End If
                t.Kind = TokKind.Num
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Do While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse "_#$".IndexOf(s(i)) >= 0) : i += 1 : Loop
                t.Kind = TokKind.Word
            Else
                i += 1
                Select Case c
                    Case "("c : t.Kind = TokKind.LParen
                    Case ")"c : t.Kind = TokKind.RParen
                    Case ","c : t.Kind = TokKind.Comma
                    Case ";"c : t.Kind = TokKind.Semi
                    Case "."c : t.Kind = TokKind.Dot
                    Case Else
                        t.Kind = TokKind.Op
                        If i < n AndAlso Array.IndexOf({"<>", "<=", ">=", "!=", "!<", "!>", "+=", "-=", "*=", "/=", "||"}, c & s(i)) >= 0 Then i += 1
                End Select
            End If
            t.EndPos = i
            t.Text = s.Substring(t.Pos, i - t.Pos)
            If t.Value Is Nothing Then t.Value = t.Text
            lst.Add(t)
        Loop
        Return lst
    End Function

    ''' <summary>Reads a quoted string or name from its opening character; a doubled closing character stands for itself.</summary>
    Private Function ReadQuoted(ByVal s As String, ByRef i As Integer, ByVal cClose As Char) As String
        Dim sb As New StringBuilder
        i += 1
        Do
            If i >= s.Length Then Throw New SqlError(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
            If s(i) = cClose Then
                If i + 1 < s.Length AndAlso s(i + 1) = cClose Then sb.Append(cClose) : i += 2 : Continue Do
                i += 1
                Return sb.ToString()
            End If
            sb.Append(s(i)) : i += 1
        Loop
    End Function

    ''' <summary>
    ''' Splits a batch into statements: at ';' and where a keyword starts a new statement (T-SQL
    ''' needs no separator). CREATE/ALTER PROCEDURE and VIEW take the rest of the batch.
    ''' </summary>
    Public Function SplitStatements(ByVal toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim lst As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim iDepth = 0
        For i = 0 To toks.Count - 1
            Dim t = toks(i)
            If iDepth = 0 Then
                If t.Kind = TokKind.Semi Then
                    If cur.Count > 0 Then lst.Add(cur) : cur = New List(Of Tok)
                    Continue For
                End If
                If cur.Count > 0 AndAlso StartsStatement(cur, toks, i) Then lst.Add(cur) : cur = New List(Of Tok)
                If cur.Count = 0 AndAlso IsModuleStart(toks, i) Then
                    Dim iEnd = toks.Count
                    Do While iEnd > i AndAlso toks(iEnd - 1).Kind = TokKind.Semi : iEnd -= 1 : Loop
                    lst.Add(toks.GetRange(i, iEnd - i))
                    Return lst
                End If
            End If
            If t.Kind = TokKind.LParen Then iDepth += 1
            If t.Kind = TokKind.RParen AndAlso iDepth > 0 Then iDepth -= 1
            cur.Add(t)
        Next
        If cur.Count > 0 Then lst.Add(cur)
        Return lst
    End Function

    Private Function IsModuleStart(ByVal toks As List(Of Tok), ByVal i As Integer) As Boolean
        If Not toks(i).IsWord("CREATE", "ALTER") Then Return False
        Dim k = i + 1
        If k + 1 < toks.Count AndAlso toks(k).IsWord("OR") AndAlso toks(k + 1).IsWord("ALTER") Then k += 2
        Return k < toks.Count AndAlso toks(k).IsWord("PROC", "PROCEDURE", "VIEW", "FUNCTION", "TRIGGER")
    End Function

    Private Function StartsStatement(ByVal cur As List(Of Tok), ByVal toks As List(Of Tok), ByVal i As Integer) As Boolean
        Dim t = toks(i)
        If t.Kind <> TokKind.Word Then Return False
        Dim sFirst = cur(0).U
        Dim sPrev = cur(cur.Count - 1).U
        Dim tNext = If(i + 1 < toks.Count, toks(i + 1), Nothing)
        ' WITH cte AS (...) SELECT/INSERT/UPDATE/DELETE: the first such word outside parentheses belongs to it
        If sFirst = "WITH" AndAlso t.IsWord("SELECT", "INSERT", "UPDATE", "DELETE") Then
            Dim iDepth = 0
            For Each x In cur
                If x.Kind = TokKind.LParen Then iDepth += 1
                If x.Kind = TokKind.RParen Then iDepth -= 1
                If iDepth = 0 AndAlso x.IsWord("SELECT", "INSERT", "UPDATE", "DELETE") Then Exit For
                If x Is cur(cur.Count - 1) Then Return False
            Next
        End If
        Select Case t.U
            Case "CREATE", "DECLARE", "USE", "PRINT", "RETURN", "IF", "WHILE", "GO", "BACKUP", "RESTORE", "TRUNCATE", "COMMIT", "ROLLBACK", "BEGIN", "INSERT"
                Return True
            Case "ALTER", "DROP"
                Return tNext IsNot Nothing AndAlso tNext.IsWord("TABLE", "PROC", "PROCEDURE", "VIEW", "DATABASE", "INDEX", "FUNCTION", "TRIGGER")
            Case "DELETE", "UPDATE"
                Return sPrev <> "ON" AndAlso sPrev <> "FOR" AndAlso sPrev <> "OF" AndAlso sPrev <> ","
            Case "EXEC", "EXECUTE"
                Return sPrev <> "WITH"
            Case "SET"
                If sPrev = "DELETE" OrElse sPrev = "UPDATE" Then Return False
                If sFirst = "UPDATE" AndAlso Not cur.Any(Function(x) x.IsWord("SET")) Then Return False
                Return True
            Case "SELECT"
                If Array.IndexOf({"UNION", "ALL", "EXCEPT", "INTERSECT", "AS", "FOR"}, sPrev) >= 0 Then Return False
                If sFirst = "INSERT" AndAlso Not cur.Any(Function(x) x.IsWord("VALUES", "SELECT")) Then Return False
                Return True
        End Select
        Return False
    End Function

    ''' <summary>The index of the ')' that closes the '(' at i.</summary>
    Public Function MatchParen(ByVal toks As List(Of Tok), ByVal i As Integer) As Integer
        Dim iDepth = 0
        For k = i To toks.Count - 1
            If toks(k).Kind = TokKind.LParen Then iDepth += 1
            If toks(k).Kind = TokKind.RParen Then
                iDepth -= 1
                If iDepth = 0 Then Return k
            End If
        Next
        Throw New SqlError(102, "Incorrect syntax near '('.")
    End Function

    ''' <summary>Splits toks(a..b) at the commas outside parentheses.</summary>
    Public Function SplitCommas(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer) As List(Of TokRange)
        Dim lst As New List(Of TokRange)
        If a >= b Then Return lst
        Dim iDepth = 0, iStart = a
        For k = a To b - 1
            If toks(k).Kind = TokKind.LParen Then iDepth += 1
            If toks(k).Kind = TokKind.RParen Then iDepth -= 1
            If iDepth = 0 AndAlso toks(k).Kind = TokKind.Comma Then
                lst.Add(New TokRange With {.A = iStart, .B = k}) : iStart = k + 1
            End If
        Next
        lst.Add(New TokRange With {.A = iStart, .B = b})
        Return lst
    End Function

    ''' <summary>Reads a possibly qualified name ([db].[dbo].[x]) and returns its last part.</summary>
    Public Function ReadObjectName(ByVal toks As List(Of Tok), ByRef i As Integer) As String
        Dim sName = ""
        Do While i < toks.Count
            If toks(i).IsName Then sName = toks(i).Value : i += 1 Else Exit Do
            If i < toks.Count AndAlso toks(i).Kind = TokKind.Dot Then i += 1 Else Exit Do
            Do While i < toks.Count AndAlso toks(i).Kind = TokKind.Dot : i += 1 : Loop
        Loop
        If sName = "" Then Throw New SqlError(102, "Incorrect syntax: a name was expected.")
        Return sName
    End Function

    ''' <summary>Double-quotes a name for SQLite.</summary>
    Public Function QuoteName(ByVal s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function
#End Region

#Region " Expressions and queries "
    ''' <summary>
    ''' Translates toks(a..b) to SQLite. bConcat turns '+' into '||' (EXEC('...' + @v)).
    ''' </summary>
    Public Function Translate(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer, Optional ByVal bConcat As Boolean = False) As String
        Dim sb As New StringBuilder
        Dim dicLimits As New Dictionary(Of Integer, String)
        Dim iDepth = 0
        Dim i = a
        Do While i < b
            Dim t = toks(i)
            Dim tNext = If(i + 1 < b, toks(i + 1), Nothing)
            Dim bCall = tNext IsNot Nothing AndAlso tNext.Kind = TokKind.LParen
            ' database and schema prefixes: [db].[dbo].x, dbo.x, db..x
            If t.IsName AndAlso tNext IsNot Nothing AndAlso tNext.Kind = TokKind.Dot Then
                If String.Equals(t.Value, "dbo", StringComparison.OrdinalIgnoreCase) Then i += 2 : Continue Do
                If i + 2 < b AndAlso toks(i + 2).Kind = TokKind.Dot Then i += 3 : Continue Do
                If i + 3 < b AndAlso toks(i + 2).IsName AndAlso String.Equals(toks(i + 2).Value, "dbo", StringComparison.OrdinalIgnoreCase) AndAlso toks(i + 3).Kind = TokKind.Dot Then i += 4 : Continue Do
            End If
            Select Case t.Kind
                Case TokKind.Quoted : Emit(sb, QuoteName(t.Value))
                Case TokKind.Str
                    Emit(sb, "'" & t.Value.Replace("'", "''") & "'")
                    ' compared with a variable or an expression, text still ignores case
                    If IsComparison(If(i > a, toks(i - 1), Nothing)) OrElse IsComparison(tNext) Then Emit(sb, "COLLATE NOCASE")
                Case TokKind.Hex
                    Dim sHex = t.Text.Substring(2)
                    Emit(sb, "X'" & If(sHex.Length Mod 2 = 1, "0", "") & sHex & "'")
                Case TokKind.Var
                    Select Case t.U
                        Case "@@IDENTITY" : Emit(sb, "last_insert_rowid()")
                        Case "@@ROWCOUNT" : Emit(sb, "@__rowcount")
                        Case "@@SPID" : Emit(sb, "@__spid")
                        ' @@ERROR and @@TRANCOUNT always give 0 here, unlike SQL Server, where
                        ' @@ERROR holds the error number of the last statement and @@TRANCOUNT the
                        ' number of open transactions.
                        Case "@@ERROR", "@@TRANCOUNT" : Emit(sb, "0")
                        ' @@VERSION and @@SERVERNAME give fixed text here, unlike SQL Server,
                        ' which reports its own build and the name of the server instance.
                        Case "@@VERSION" : Emit(sb, "'SQL Server stand-in 11.0 on SQLite'")
                        Case "@@SERVERNAME" : Emit(sb, "'localhost'")
                        Case Else
                            ' Only the @@ names listed above are known here, and any other raises
                            ' error 137, unlike SQL Server, which also answers names such as
                            ' @@FETCH_STATUS.
                            If t.Text.StartsWith("@@") Then Throw New SqlError(137, "The stand-in does not know " & t.Text & ".")
                            Emit(sb, t.Text)
                    End Select
                Case TokKind.LParen
                    iDepth += 1 : Emit(sb, "(")
                Case TokKind.RParen
                    If dicLimits.ContainsKey(iDepth) Then Emit(sb, "LIMIT " & dicLimits(iDepth)) : dicLimits.Remove(iDepth)
                    iDepth -= 1 : Emit(sb, ")")
                Case TokKind.Op
                    Emit(sb, If(bConcat AndAlso t.Text = "+", "||", t.Text))
                Case TokKind.Word
                    Select Case t.U
                        Case "SELECT"
                            Emit(sb, "SELECT")
                            If i + 1 < b AndAlso toks(i + 1).IsWord("DISTINCT", "ALL") Then i += 1 : Emit(sb, toks(i).U)
                            If i + 1 < b AndAlso toks(i + 1).IsWord("TOP") Then
                                i += 2
                                Dim sLimit As String
                                If toks(i).Kind = TokKind.LParen Then
                                    Dim iClose = MatchParen(toks, i)
                                    sLimit = Translate(toks, i, iClose + 1) : i = iClose
                                Else
                                    sLimit = toks(i).Text
                                End If
                                ' TOP n PERCENT sets no LIMIT here, so every row comes back,
                                ' unlike SQL Server, which returns only that share of the rows.
                                If i + 1 < b AndAlso toks(i + 1).IsWord("PERCENT") Then
                                    i += 1 : sLimit = Nothing
                                End If
                                ' WITH TIES is skipped here, so the LIMIT cuts at exactly n rows,
                                ' unlike SQL Server, which also returns the rows that tie with the
                                ' last one.
                                If i + 2 < b AndAlso toks(i + 1).IsWord("WITH") AndAlso toks(i + 2).IsWord("TIES") Then i += 2
                                If sLimit IsNot Nothing Then dicLimits(iDepth) = sLimit
                            End If
                        Case "GETDATE", "SYSDATETIME", "GETUTCDATE", "CURRENT_TIMESTAMP"
                            If bCall AndAlso i + 2 < b AndAlso toks(i + 2).Kind = TokKind.RParen Then i += 2
                            ' GETUTCDATE gives the same local time as GETDATE here, unlike SQL
                            ' Server, which returns the current time in UTC.
                            Emit(sb, NowSql)
                        Case "NEWID"
                            If bCall Then i += 2
                            ' NEWID gives 32 lower-case hex digits without hyphens here, unlike
                            ' SQL Server, where a uniqueidentifier shown as text has 36 characters
                            ' in hyphenated groups.
                            Emit(sb, "lower(hex(randomblob(16)))")
                        Case "CAST", "CONVERT"
                            If Not bCall Then Emit(sb, t.Text) : Exit Select
                            Dim iClose = MatchParen(toks, i + 1)
                            Dim sExpr As String, sType As String
                            If t.U = "CAST" Then
                                Dim iAs = -1, d = 0
                                For k = i + 1 To iClose
                                    If toks(k).Kind = TokKind.LParen Then d += 1
                                    If toks(k).Kind = TokKind.RParen Then d -= 1
                                    If d = 1 AndAlso toks(k).IsWord("AS") Then iAs = k
                                Next
                                If iAs < 0 Then Throw New SqlError(102, "Incorrect syntax near 'CAST'.")
                                sExpr = Translate(toks, i + 2, iAs, bConcat)
                                Dim k2 = iAs + 1
                                sType = ReadType(toks, k2)
                            Else
                                Dim lstArgs = SplitCommas(toks, i + 2, iClose)
                                Dim k2 = lstArgs(0).A
                                sType = ReadType(toks, k2)
                                sExpr = Translate(toks, lstArgs(1).A, lstArgs(1).B, bConcat)
                            End If
                            Emit(sb, CastSql(sExpr, sType))
                            i = iClose
                        Case "DATEADD", "DATEDIFF", "DATEPART", "DATENAME"
                            ' the date part is a bare word: pass it as a string
                            Emit(sb, "T_" & t.U)
                            If bCall AndAlso i + 2 < b AndAlso toks(i + 2).Kind = TokKind.Word Then
                                Emit(sb, "(") : Emit(sb, "'" & toks(i + 2).U & "'")
                                i += 2 : iDepth += 1
                            End If
                        Case "COLLATE"
                            ' The COLLATE keyword and the collation name after it are both dropped
                            ' here, so the comparison uses the column's own collation, unlike SQL
                            ' Server, which applies the named collation.
                            i += 1
                        Case "WITH"
                            ' table hints such as WITH (NOLOCK)
                            If bCall AndAlso i + 2 < b AndAlso toks(i + 2).IsWord("NOLOCK", "READUNCOMMITTED", "ROWLOCK", "UPDLOCK", "HOLDLOCK") Then
                                ' Table hints such as NOLOCK are removed here with no effect,
                                ' unlike SQL Server, where they change the locking of the read.
                                i = MatchParen(toks, i + 1)
                            Else
                                Emit(sb, t.Text)
                            End If
                        Case Else
                            Dim sFunc As String = Nothing
                            If bCall Then
                                Select Case t.U
                                    Case "ISNULL" : sFunc = "ifnull"
                                    Case "LEN" : sFunc = "T_LEN"
                                    Case "LEFT" : sFunc = "T_LEFT"
                                    Case "RIGHT" : sFunc = "T_RIGHT"
                                    Case "CHARINDEX" : sFunc = "T_CHARINDEX"
                                    Case "SUBSTRING" : sFunc = "substr"
                                    ' DATALENGTH maps to SQLite length, which counts characters
                                    ' for text. SQL Server counts bytes, so an nvarchar value of 3
                                    ' characters gives 6 there and 3 here.
                                    Case "DATALENGTH" : sFunc = "length"
                                    ' IDENT_CURRENT('t') ignores its table here and gives the
                                    ' connection's last inserted rowid, unlike SQL Server, which
                                    ' returns the last identity value of that table from any
                                    ' session.
                                    Case "SCOPE_IDENTITY", "IDENT_CURRENT" : sFunc = "last_insert_rowid"
                                    Case "CEILING" : sFunc = "ceil"
                                End Select
                            End If
                            If sFunc = "last_insert_rowid" Then
                                Emit(sb, "last_insert_rowid()") : i = MatchParen(toks, i + 1)
                            Else
                                Emit(sb, If(sFunc, t.Text))
                            End If
                    End Select
                Case Else
                    Emit(sb, t.Text)
            End Select
            i += 1
        Loop
        If dicLimits.ContainsKey(0) Then Emit(sb, "LIMIT " & dicLimits(0))
        Return sb.ToString()
    End Function

    Private Function IsComparison(ByVal t As Tok) As Boolean
        Return t IsNot Nothing AndAlso t.Kind = TokKind.Op AndAlso Array.IndexOf({"=", "<>", "!=", "<", ">", "<=", ">="}, t.Text) >= 0
    End Function

    ''' <summary>Appends a piece with a blank where SQL needs one.</summary>
    Private Sub Emit(ByVal sb As StringBuilder, ByVal s As String)
        If sb.Length > 0 Then
            Dim cLast = sb(sb.Length - 1)
            If cLast <> "("c AndAlso cLast <> "."c AndAlso s <> ")" AndAlso s <> "," AndAlso s <> "." Then sb.Append(" "c)
        End If
        sb.Append(s)
    End Sub

    ''' <summary>Reads a type name with its arguments at i: "varchar(10)", "decimal(38,20)"; (max) is left out.</summary>
    Public Function ReadType(ByVal toks As List(Of Tok), ByRef i As Integer) As String
        If i >= toks.Count OrElse Not toks(i).IsName Then Throw New SqlError(102, "Incorrect syntax: a type was expected.")
        Dim sType = toks(i).Value.ToLowerInvariant()
        i += 1
        If sType = "double" AndAlso i < toks.Count AndAlso toks(i).IsWord("PRECISION") Then i += 1 : sType = "float"
        If i < toks.Count AndAlso toks(i).Kind = TokKind.LParen Then
            Dim iClose = MatchParen(toks, i)
            If Not toks(i + 1).IsWord("MAX") Then
                sType &= "(" & String.Join(",", toks.GetRange(i + 1, iClose - i - 1).Where(Function(x) x.Kind = TokKind.Num).Select(Function(x) x.Text)) & ")"
            End If
            i = iClose + 1
        End If
        Return sType
    End Function

    ''' <summary>The type name without its arguments.</summary>
    Public Function BaseType(ByVal sType As String) As String
        Dim iAt = sType.IndexOf("("c)
        Return If(iAt < 0, sType, sType.Substring(0, iAt)).Trim().ToLowerInvariant()
    End Function

    ''' <summary>The numbers in a type's parentheses.</summary>
    Private Function TypeArgs(ByVal sType As String) As String()
        Dim iAt = sType.IndexOf("("c)
        If iAt < 0 Then Return New String() {}
        Return sType.Substring(iAt + 1).TrimEnd(")"c).Split(","c)
    End Function

    ''' <summary>The kind of result column (and of variable value) a T-SQL or declared type stands for.</summary>
    Public Function KindOfType(ByVal sType As String) As ColKind
        Select Case BaseType(sType)
            Case "bit" : Return ColKind.Bit
            Case "datetime", "date", "smalldatetime", "datetime2", "datetimeoffset" : Return ColKind.DateTime
            Case "bigint", "int", "integer", "smallint", "tinyint" : Return ColKind.Int
            Case "decimal", "numeric", "float", "real", "money", "smallmoney", "double" : Return ColKind.Float
            Case "image", "varbinary", "binary", "blob", "timestamp", "rowversion" : Return ColKind.Binary
        End Select
        Return ColKind.Text
    End Function

    Public Function IsTextType(ByVal sType As String) As Boolean
        Return Array.IndexOf({"char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname", "uniqueidentifier", "xml"}, BaseType(sType)) >= 0
    End Function

    ''' <summary>CAST/CONVERT to a T-SQL type, in SQLite terms.</summary>
    Private Function CastSql(ByVal sExpr As String, ByVal sType As String) As String
        Dim sArgs = TypeArgs(sType)
        Select Case BaseType(sType)
            Case "bigint", "int", "smallint", "tinyint" : Return "CAST(" & sExpr & " AS INTEGER)"
            Case "bit" : Return "T_BIT(" & sExpr & ")"
            ' DECIMAL and NUMERIC become a rounded floating-point REAL here, unlike SQL Server's
            ' exact decimal, so large or very precise values can lose digits.
            Case "decimal", "numeric" : Return "ROUND(CAST(" & sExpr & " AS REAL)," & If(sArgs.Length > 1, sArgs(1), "0") & ")"
            Case "float", "real", "money", "smallmoney" : Return "CAST(" & sExpr & " AS REAL)"
            Case "date" : Return "date(T_DATETIME(" & sExpr & "))"
            Case "datetime", "smalldatetime", "datetime2", "datetimeoffset" : Return "T_DATETIME(" & sExpr & ")"
            Case "varbinary", "binary", "image" : Return "CAST(" & sExpr & " AS BLOB)"
        End Select
        If IsTextType(sType) Then
            ' A text type without a length is not cut here, unlike SQL Server, where CAST or
            ' CONVERT to varchar without a length uses 30 characters.
            If sArgs.Length > 0 AndAlso sArgs(0) <> "" Then Return "substr(T_STR(" & sExpr & "),1," & sArgs(0) & ")"
            Return "T_STR(" & sExpr & ")"
        End If
        Throw New SqlError(243, "Type " & sType & " is not a defined system type.")
    End Function

    ''' <summary>
    ''' For a SELECT, per column: the kind its CAST/CONVERT/GETDATE() fixes (Nothing for the
    ''' others), so that e.g. CAST(1 AS BIT) comes back as bit; and whether it is an expression
    ''' without an alias, which SQL Server sends without a name.
    ''' </summary>
    Public Function ForcedKinds(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer) As List(Of SelectItem)
        If a >= b OrElse Not toks(a).IsWord("SELECT") Then Return Nothing
        Dim i = a + 1
        If i < b AndAlso toks(i).IsWord("DISTINCT", "ALL") Then i += 1
        If i < b AndAlso toks(i).IsWord("TOP") Then
            i += 1
            If toks(i).Kind = TokKind.LParen Then i = MatchParen(toks, i)
            i += 1
            If i < b AndAlso toks(i).IsWord("PERCENT") Then i += 1
        End If
        Dim iEnd = i, iDepth = 0
        Do While iEnd < b
            If toks(iEnd).Kind = TokKind.LParen Then iDepth += 1
            If toks(iEnd).Kind = TokKind.RParen Then iDepth -= 1
            If iDepth = 0 AndAlso toks(iEnd).IsWord("FROM", "INTO", "WHERE", "UNION", "ORDER", "GROUP", "HAVING", "EXCEPT", "INTERSECT") Then Exit Do
            iEnd += 1
        Loop
        Dim lst As New List(Of SelectItem)
        For Each r In SplitCommas(toks, i, iEnd)
            If r.B <= r.A Then Return Nothing
            If toks(r.B - 1).Text = "*" Then Return Nothing
            Dim t = toks(r.A)
            Dim k As ColKind? = Nothing
            If t.IsWord("CAST", "CONVERT") AndAlso r.A + 1 < r.B AndAlso toks(r.A + 1).Kind = TokKind.LParen Then
                Dim iClose = MatchParen(toks, r.A + 1)
                If r.B - iClose <= 3 Then
                    Dim iType As Integer
                    If t.IsWord("CONVERT") Then
                        iType = r.A + 2
                    Else
                        For iType = iClose - 1 To r.A Step -1
                            If toks(iType).IsWord("AS") Then Exit For
                        Next
                        iType += 1
                    End If
                    k = KindOfType(ReadType(toks, iType))
                End If
            ElseIf t.IsWord("GETDATE", "SYSDATETIME", "CURRENT_TIMESTAMP") AndAlso r.B - r.A <= 5 Then
                k = ColKind.DateTime
            End If
            Dim tLast = toks(r.B - 1)
            Dim bNamed = (tLast.IsName AndAlso Not tLast.IsWord("END", "NULL") AndAlso (r.B - r.A = 1 OrElse toks(r.B - 2).Kind <> TokKind.Op)) OrElse
                (tLast.Kind = TokKind.Str AndAlso r.B - r.A > 1 AndAlso toks(r.B - 2).Kind <> TokKind.Op AndAlso toks(r.B - 2).Kind <> TokKind.LParen)
            lst.Add(New SelectItem With {.Kind = k, .Anonymous = Not bNamed})
        Next
        Return lst
    End Function
#End Region

#Region " DDL "
    ''' <summary>CREATE TABLE: IDENTITY becomes INTEGER PRIMARY KEY AUTOINCREMENT, text columns COLLATE NOCASE, ON [PRIMARY] goes.</summary>
    Public Function TranslateCreateTable(ByVal toks As List(Of Tok)) As String
        Dim i = 2
        Dim sName = QuoteName(ReadObjectName(toks, i))
        If i >= toks.Count OrElse toks(i).Kind <> TokKind.LParen Then Throw New SqlError(102, "Incorrect syntax near 'CREATE TABLE'.")
        Dim iClose = MatchParen(toks, i)
        Dim lstElems = SplitCommas(toks, i + 1, iClose)
        Dim sIdentity As String = Nothing
        For Each r In lstElems
            For k = r.A To r.B - 1
                If toks(k).IsWord("IDENTITY") Then sIdentity = toks(r.A).Value
            Next
        Next
        Dim lstOut As New List(Of String)
        For Each r In lstElems
            If r.B <= r.A Then Continue For
            If toks(r.A).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX") Then
                Dim s = TableConstraint(toks, r.A, r.B, sIdentity)
                If s <> "" Then lstOut.Add(s)
            Else
                lstOut.Add(ColumnDef(toks, r.A, r.B, sIdentity IsNot Nothing))
            End If
        Next
        Return "CREATE TABLE " & sName & " (" & String.Join(", ", lstOut) & ")"
    End Function

    ''' <summary>One column definition of CREATE TABLE or ALTER TABLE ADD.</summary>
    Public Function ColumnDef(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer, ByVal bTableHasIdentity As Boolean) As String
        Dim sCol = QuoteName(toks(a).Value)
        Dim i = a + 1
        Dim sType = ReadType(toks, i)
        Dim bIdentity = False, bPK = False
        Dim lstRest As New List(Of String)
        Do While i < b
            Dim t = toks(i)
            If t.IsWord("IDENTITY") Then
                bIdentity = True : i += 1
                ' The IDENTITY seed and increment are skipped here. SQLite AUTOINCREMENT then
                ' numbers the rows 1, 2, 3, unlike SQL Server, where IDENTITY(100,10) starts at
                ' 100 and steps by 10.
                If i < b AndAlso toks(i).Kind = TokKind.LParen Then i = MatchParen(toks, i) + 1
            ElseIf t.IsWord("PRIMARY") Then
                bPK = True : i += 2
            ElseIf t.IsWord("CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL", "SPARSE") Then
                i += 1
            ElseIf t.IsWord("CONSTRAINT", "COLLATE") Then
                i += 2
            ElseIf t.IsWord("DEFAULT") Then
                i += 1
                Dim iEnd = i + 1
                If toks(i).Kind = TokKind.LParen Then
                    iEnd = MatchParen(toks, i) + 1
                ElseIf toks(i).Kind = TokKind.Op Then
                    iEnd = i + 2
                ElseIf i + 1 < b AndAlso toks(i + 1).Kind = TokKind.LParen Then
                    iEnd = MatchParen(toks, i + 1) + 1
                End If
                lstRest.Add("DEFAULT (" & Translate(toks, i, iEnd) & ")")
                i = iEnd
            ElseIf t.IsWord("NOT") AndAlso i + 1 < b AndAlso toks(i + 1).IsWord("NULL") Then
                lstRest.Add("NOT NULL") : i += 2
            ElseIf t.IsWord("NULL") Then
                i += 1
            ElseIf t.IsWord("UNIQUE") Then
                lstRest.Add("UNIQUE") : i += 1
            Else
                lstRest.Add(Translate(toks, i, b)) : i = b
            End If
        Loop
        If bIdentity Then Return sCol & " INTEGER PRIMARY KEY AUTOINCREMENT"
        Dim sOut = sCol & " " & sType
        If IsTextType(sType) Then sOut &= " COLLATE NOCASE"
        ' With an IDENTITY column in the table, a column marked PRIMARY KEY is only made UNIQUE
        ' here, because the IDENTITY column already holds SQLite's INTEGER PRIMARY KEY.
        If bPK Then sOut &= If(bTableHasIdentity, " UNIQUE", " PRIMARY KEY")
        If lstRest.Count > 0 Then sOut &= " " & String.Join(" ", lstRest)
        Return sOut
    End Function

    Private Function TableConstraint(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer, ByVal sIdentity As String) As String
        Dim i = a
        If toks(i).IsWord("CONSTRAINT") Then i += 2
        If toks(i).IsWord("PRIMARY", "UNIQUE") Then
            Dim bPK = toks(i).IsWord("PRIMARY")
            i += If(bPK, 2, 1)
            Do While i < b AndAlso toks(i).Kind <> TokKind.LParen : i += 1 : Loop
            If i >= b Then Return ""
            Dim iClose = MatchParen(toks, i)
            Dim lstCols = toks.GetRange(i + 1, iClose - i - 1).Where(Function(x) x.IsName AndAlso Not x.IsWord("ASC", "DESC")).Select(Function(x) x.Value).ToList()
            Dim sCols = String.Join(", ", lstCols.Select(Function(x) QuoteName(x)))
            If bPK AndAlso sIdentity IsNot Nothing Then
                If lstCols.Count = 1 AndAlso String.Equals(lstCols(0), sIdentity, StringComparison.OrdinalIgnoreCase) Then Return ""
                Return "UNIQUE (" & sCols & ")"
            End If
            Return If(bPK, "PRIMARY KEY (", "UNIQUE (") & sCols & ")"
        End If
        ' An INDEX declared inside CREATE TABLE is dropped here, unlike SQL Server, which creates
        ' it.
        If toks(i).IsWord("INDEX") Then Return ""
        Return Translate(toks, i, b)
    End Function

    ''' <summary>ALTER TABLE: ADD becomes ADD COLUMN; ALTER COLUMN and constraints change nothing (SQLite keeps any type). "" when there is nothing to run.</summary>
    Public Function TranslateAlterTable(ByVal toks As List(Of Tok)) As String
        Dim i = 2
        Dim sName = QuoteName(ReadObjectName(toks, i))
        If i >= toks.Count Then Return ""
        If toks(i).IsWord("ADD") Then
            i += 1
            If i < toks.Count AndAlso toks(i).IsWord("COLUMN") Then i += 1
            ' ALTER TABLE ADD of a CONSTRAINT, PRIMARY KEY, UNIQUE, FOREIGN KEY, CHECK or DEFAULT
            ' returns nothing to run here, unlike SQL Server, which adds the constraint and
            ' enforces it.
            If i >= toks.Count OrElse toks(i).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "DEFAULT") Then Return ""
            Dim lst As New List(Of String)
            For Each r In SplitCommas(toks, i, toks.Count)
                lst.Add("ALTER TABLE " & sName & " ADD COLUMN " & ColumnDef(toks, r.A, r.B, True))
            Next
            Return String.Join("; ", lst)
        End If
        If toks(i).IsWord("DROP") AndAlso i + 2 < toks.Count AndAlso toks(i + 1).IsWord("COLUMN") Then
            Return "ALTER TABLE " & sName & " DROP COLUMN " & QuoteName(toks(i + 2).Value)
        End If
        ' ALTER COLUMN and any other ALTER TABLE form do nothing here, unlike SQL Server, which
        ' changes the column's type or nullability and checks the existing rows.
        Return ""
    End Function

    ''' <summary>CREATE [UNIQUE] [NONCLUSTERED] INDEX name ON table (cols), options left out.</summary>
    Public Function TranslateCreateIndex(ByVal toks As List(Of Tok)) As String
        Dim i = 1
        Dim bUnique = False
        Do While i < toks.Count AndAlso Not toks(i).IsWord("INDEX")
            If toks(i).IsWord("UNIQUE") Then bUnique = True
            i += 1
        Loop
        i += 1
        Dim sIndex = ReadObjectName(toks, i)
        i += 1 ' ON
        Dim sTable = ReadObjectName(toks, i)
        Dim iClose = MatchParen(toks, i)
        Return "CREATE " & If(bUnique, "UNIQUE ", "") & "INDEX " & QuoteName(sIndex) & " ON " & QuoteName(sTable) & " " & Translate(toks, i, iClose + 1)
    End Function

    ''' <summary>CREATE/ALTER VIEW name [(cols)] [WITH ...] AS select.</summary>
    Public Function TranslateCreateView(ByVal toks As List(Of Tok), ByVal i As Integer, ByRef sName As String) As String
        sName = ReadObjectName(toks, i)
        Dim sCols = ""
        If i < toks.Count AndAlso toks(i).Kind = TokKind.LParen Then
            Dim iClose = MatchParen(toks, i)
            sCols = " " & Translate(toks, i, iClose + 1)
            i = iClose + 1
        End If
        Do While i < toks.Count AndAlso Not toks(i).IsWord("AS") : i += 1 : Loop
        Return "CREATE VIEW " & QuoteName(sName) & sCols & " AS " & Translate(toks, i + 1, toks.Count)
    End Function
#End Region
End Module
