' Stands in for Microsoft SQL Server: the TDS 7.4 side of the stand-in. It answers PRELOGIN
' (no encryption), LOGIN7, SQL batches, RPC calls and attention the way SqlClient expects, and
' hands the SQL to Engine.
Imports System.Net.Sockets

''' <summary>
''' The kinds of result columns the stand-in sends.
''' </summary>
Public Enum ColKind
    Int     ' INTN(8): bigint
    Bit     ' BITN(1): bit
    Float   ' FLTN(8): float
    DateTime ' DATETIMN(8): datetime
    Text    ' NVARCHAR(max)
    Binary  ' VARBINARY(max)
End Enum

''' <summary>
''' One parameter of an RPC request.
''' </summary>
Public Class RpcParam
    Public Name As String
    Public Value As Object
    Public IsDefault As Boolean
End Class

''' <summary>
''' An error that goes back to the client as an ERROR token.
''' </summary>
Public Class SqlError
    Inherits Exception
    Public Number As Integer
    Public Sub New(ByVal iNumber As Integer, ByVal sMessage As String)
        MyBase.New(sMessage)
        Number = iNumber
    End Sub
End Class

''' <summary>
''' Builds the tokens of one reply; Send splits it into packets.
''' </summary>
Public Class TdsWriter
    Public Buf As New MemoryStream
    ''' <summary>
    ''' Every database and every Text column reports this one collation in this stub, whereas SQL
    ''' Server sends the collation that the database or column actually has.
    ''' </summary>
    Public Shared ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS

    Public Sub B(ByVal v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub
    Public Sub U16(ByVal v As Integer)
        B(v) : B(v >> 8)
    End Sub
    Public Sub I32(ByVal v As Integer)
        Buf.Write(BitConverter.GetBytes(v), 0, 4)
    End Sub
    Public Sub I64(ByVal v As Long)
        Buf.Write(BitConverter.GetBytes(v), 0, 8)
    End Sub
    Public Sub Bytes(ByVal b() As Byte)
        Buf.Write(b, 0, b.Length)
    End Sub
    ''' <summary>A string with a one-byte character count.</summary>
    Public Sub BVarchar(ByVal s As String)
        If s.Length > 255 Then s = s.Substring(0, 255)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    ''' <summary>A string with a two-byte character count.</summary>
    Public Sub UsVarchar(ByVal s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>ENVCHANGE with string values (database, language, packet size).</summary>
    Public Sub EnvChange(ByVal iType As Integer, ByVal sNew As String, ByVal sOld As String)
        Dim bNew = Encoding.Unicode.GetBytes(sNew), bOld = Encoding.Unicode.GetBytes(sOld)
        B(&HE3) : U16(3 + bNew.Length + bOld.Length) : B(iType)
        B(sNew.Length) : Bytes(bNew) : B(sOld.Length) : Bytes(bOld)
    End Sub
    ''' <summary>ENVCHANGE with byte values (collation, reset acknowledgement).</summary>
    Public Sub EnvChangeBytes(ByVal iType As Integer, ByVal bNew() As Byte)
        B(&HE3) : U16(3 + bNew.Length) : B(iType) : B(bNew.Length) : Bytes(bNew) : B(0)
    End Sub

    Public Sub LoginAck()
        Dim sProg = "SQL Server stand-in"
        B(&HAD) : U16(1 + 4 + 1 + sProg.Length * 2 + 4)
        B(1) : Bytes({&H74, &H0, &H0, &H4}) : BVarchar(sProg)
        Bytes({11, 0, &HB, &HB8}) ' reports version 11.0.3000
    End Sub

    Public Sub ErrorToken(ByVal iNumber As Integer, ByVal iClass As Integer, ByVal sMessage As String)
        If sMessage.Length > 4000 Then sMessage = sMessage.Substring(0, 4000)
        Dim sServer = "localhost"
        B(&HAA) : U16(4 + 1 + 1 + 2 + sMessage.Length * 2 + 1 + sServer.Length * 2 + 1 + 4)
        ' The server name is always "localhost", the procedure name empty, and the state and line
        ' number always 1 in this stub, whereas SQL Server fills these with its own name, the
        ' failing procedure and line, and a state that varies with the cause.
        I32(iNumber) : B(1) : B(iClass) : UsVarchar(sMessage) : BVarchar(sServer) : B(0) : I32(1)
    End Sub

    ''' <summary>DONE (&amp;HFD), DONEPROC (&amp;HFE) or DONEINPROC (&amp;HFF).</summary>
    Public Sub Done(ByVal iToken As Integer, ByVal iStatus As Integer, ByVal iCurCmd As Integer, ByVal lCount As Long)
        B(iToken) : U16(iStatus) : U16(iCurCmd) : I64(lCount)
    End Sub

    Public Sub ReturnStatus(ByVal iValue As Integer)
        B(&H79) : I32(iValue)
    End Sub

    ''' <summary>COLMETADATA then one ROW token per row.</summary>
    Public Sub ResultSet(ByVal sNames() As String, ByVal kinds() As ColKind, ByVal rows As List(Of Object()))
        B(&H81) : U16(sNames.Length)
        For i = 0 To sNames.Length - 1
            I32(0) : U16(&H9) ' user type, flags: nullable, updatable unknown
            Select Case kinds(i)
                Case ColKind.Int : B(&H26) : B(8)
                Case ColKind.Bit : B(&H68) : B(1)
                Case ColKind.Float : B(&H6D) : B(8)
                Case ColKind.DateTime : B(&H6F) : B(8)
                Case ColKind.Text : B(&HE7) : U16(&HFFFF) : Bytes(Collation)
                Case ColKind.Binary : B(&HA5) : U16(&HFFFF)
            End Select
            BVarchar(sNames(i))
        Next
        For Each oRow In rows
            B(&HD1)
            For i = 0 To sNames.Length - 1
                WriteValue(kinds(i), oRow(i))
            Next
        Next
    End Sub

    Private Sub WriteValue(ByVal kind As ColKind, ByVal v As Object)
        Dim bNull = v Is Nothing OrElse IsDBNull(v)
        Select Case kind
            Case ColKind.Int
                If bNull Then B(0) Else B(8) : I64(CLng(v))
            Case ColKind.Bit
                If bNull Then B(0) Else B(1) : B(If(CBool(v), 1, 0))
            Case ColKind.Float
                If bNull Then B(0) Else B(8) : Buf.Write(BitConverter.GetBytes(CDbl(v)), 0, 8)
            Case ColKind.DateTime
                If bNull Then
                    B(0)
                Else
                    Dim d As Date = v
                    Dim lTicks = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                    Dim iDays = CInt((d.Date - New Date(1900, 1, 1)).TotalDays)
                    If lTicks >= 25920000 Then lTicks = 0 : iDays += 1
                    B(8) : I32(iDays) : I32(CInt(lTicks))
                End If
            Case ColKind.Text, ColKind.Binary
                If bNull Then
                    I64(-1)
                Else
                    Dim bData() As Byte = If(kind = ColKind.Text, Encoding.Unicode.GetBytes(CStr(v)), v)
                    I64(bData.Length)
                    If bData.Length > 0 Then I32(bData.Length) : Bytes(bData)
                    I32(0)
                End If
        End Select
    End Sub
End Class

''' <summary>
''' One client connection: reads TDS messages and answers them.
''' </summary>
Public Class TdsSession
    Public Shared LoginUser As String = "sa"
    Public Shared LoginPassword As String = "elviRen"
    Private Shared m_NextSpid As Integer = 50

    Private m_Client As TcpClient
    Private m_Stream As NetworkStream
    Private m_PacketSize As Integer = 4096
    Private m_PacketID As Integer
    Private m_LoginDB As String = "master"
    Public Spid As Integer
    ''' <summary>The current database (USE and the login change it).</summary>
    Public DBName As String = "master"

    Public Sub New(ByVal client As TcpClient)
        m_Client = client
        m_Stream = client.GetStream()
        Spid = Threading.Interlocked.Increment(m_NextSpid)
    End Sub

    ''' <summary>Serves the connection until the client closes it.</summary>
    Public Sub Run()
        Try
            Do
                Dim iType, iStatus As Integer
                Dim bData = ReadMessage(iType, iStatus)
                If bData Is Nothing Then Exit Do
                Dim w As New TdsWriter
                If (iStatus And &H18) <> 0 Then ResetConnection(w)
                Select Case iType
                    Case &H12 ' PRELOGIN
                        SendPreLogin()
                        Continue Do
                    Case &H10 ' LOGIN7
                        If Not Login(bData, w) Then Send(w) : Exit Do
                    Case &H1 ' SQL batch
                        Dim iPos = SkipHeaders(bData)
                        Dim sSQL = Encoding.Unicode.GetString(bData, iPos, bData.Length - iPos)
                        Engine.RunRequest(Me, w, sSQL, Nothing)
                    Case &H3 ' RPC
                        RunRpc(bData, w)
                    Case &H6 ' attention
                        w.Done(&HFD, &H20, 0, 0)
                    Case Else ' transaction manager and the rest: plain DONE
                        ' A transaction manager request gets only a plain DONE here. SQL Server
                        ' answers a begin-transaction request with an ENVCHANGE carrying a
                        ' transaction descriptor, which this stub never sends.
                        w.Done(&HFD, 0, 0, 0)
                End Select
                Send(w)
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As Exception
            Console.Error.WriteLine("session " & Spid & ": " & ex.ToString())
        Finally
            m_Client.Close()
        End Try
    End Sub

    ''' <summary>Switches back to the login database when a pooled connection is reused.</summary>
    Private Sub ResetConnection(ByVal w As TdsWriter)
        ' For a reset request SQL Server also clears session state such as SET options, temporary
        ' tables and open transactions. This stub only restores the login database and
        ' acknowledges the reset.
        If Not String.Equals(DBName, m_LoginDB, StringComparison.OrdinalIgnoreCase) Then
            w.EnvChange(1, m_LoginDB, DBName)
            DBName = m_LoginDB
        End If
        w.EnvChangeBytes(18, New Byte() {})
    End Sub

    Private Sub ReadExact(ByVal b() As Byte, ByVal iCount As Integer)
        Dim iRead = 0
        Do While iRead < iCount
            Dim n = m_Stream.Read(b, iRead, iCount - iRead)
            If n <= 0 Then Throw New IOException("closed")
            iRead += n
        Loop
    End Sub

    ''' <summary>Reads packets until the end-of-message bit; Nothing when the client has gone.</summary>
    Private Function ReadMessage(ByRef iType As Integer, ByRef iStatus As Integer) As Byte()
        Dim msData As New MemoryStream
        Dim bHeader(7) As Byte
        Dim bFirst = True
        Do
            Try
                ReadExact(bHeader, 8)
            Catch ex As IOException
                Return Nothing
            End Try
            Dim iLen = (CInt(bHeader(2)) << 8) Or bHeader(3)
            Dim bBody(iLen - 9) As Byte
            ReadExact(bBody, iLen - 8)
            msData.Write(bBody, 0, bBody.Length)
            If bFirst Then iType = bHeader(0) : iStatus = bHeader(1) : bFirst = False
            If (bHeader(1) And 1) <> 0 Then Exit Do
        Loop
        Return msData.ToArray()
    End Function

    ''' <summary>Splits a reply into tabular-result packets.</summary>
    Private Sub Send(ByVal w As TdsWriter)
        Dim bData = w.Buf.ToArray()
        Dim iPos = 0
        Do
            Dim iChunk = Math.Min(m_PacketSize - 8, bData.Length - iPos)
            Dim bLast = iPos + iChunk >= bData.Length
            Dim bPacket(iChunk + 7) As Byte
            bPacket(0) = 4 : bPacket(1) = If(bLast, 1, 0)
            bPacket(2) = CByte((iChunk + 8) >> 8) : bPacket(3) = CByte((iChunk + 8) And &HFF)
            bPacket(4) = CByte(Spid >> 8) : bPacket(5) = CByte(Spid And &HFF)
            m_PacketID = (m_PacketID + 1) And &HFF
            bPacket(6) = CByte(m_PacketID)
            Array.Copy(bData, iPos, bPacket, 8, iChunk)
            m_Stream.Write(bPacket, 0, bPacket.Length)
            iPos += iChunk
            If bLast Then Exit Do
        Loop
    End Sub

    ''' <summary>PRELOGIN answer: version, encryption not supported, no instance, no MARS.</summary>
    Private Sub SendPreLogin()
        Dim w As New TdsWriter
        Dim bOptions()() As Byte = {New Byte() {11, 0, &HB, &HB8, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim iOffset = bOptions.Length * 5 + 1
        For i = 0 To bOptions.Length - 1
            w.B(i) : w.B(iOffset >> 8) : w.B(iOffset) : w.B(0) : w.B(bOptions(i).Length)
            iOffset += bOptions(i).Length
        Next
        w.B(&HFF)
        For Each b In bOptions
            w.Bytes(b)
        Next
        Send(w)
    End Sub

    ''' <summary>Reads LOGIN7, checks the login and the database, and answers.</summary>
    Private Function Login(ByVal b() As Byte, ByVal w As TdsWriter) As Boolean
        Dim fnString = Function(iAt As Integer) Encoding.Unicode.GetString(b, BitConverter.ToUInt16(b, iAt), BitConverter.ToUInt16(b, iAt + 2) * 2)
        ' Of the LOGIN7 fields, only user, password, database and packet size are read. The TDS
        ' version, option flags and integrated security data are ignored, and LOGINACK always
        ' claims TDS 7.4, unlike SQL Server, which settles the version from the client's request.
        Dim sUser = fnString(40)
        Dim bPwd(BitConverter.ToUInt16(b, 46) * 2 - 1) As Byte
        Dim iPwdAt = BitConverter.ToUInt16(b, 44)
        For i = 0 To bPwd.Length - 1
            Dim x = b(iPwdAt + i) Xor &HA5
            bPwd(i) = CByte(((x << 4) And &HF0) Or (x >> 4))
        Next
        Dim sPwd = Encoding.Unicode.GetString(bPwd)
        Dim sDB = fnString(68)
        Dim iPacket = BitConverter.ToInt32(b, 8)

        If Not String.Equals(sUser, LoginUser, StringComparison.OrdinalIgnoreCase) OrElse sPwd <> LoginPassword Then
            w.ErrorToken(18456, 14, "Login failed for user '" & sUser & "'.")
            w.Done(&HFD, 2, 0, 0)
            Return False
        End If
        If sDB = "" Then sDB = "master"
        Dim sFound = Engine.FindDatabase(sDB)
        If sFound Is Nothing Then
            w.ErrorToken(4060, 11, "Cannot open database """ & sDB & """ requested by the login. The login failed.")
            w.Done(&HFD, 2, 0, 0)
            Return False
        End If
        DBName = sFound : m_LoginDB = sFound
        If iPacket >= 512 AndAlso iPacket <= 32767 Then m_PacketSize = iPacket
        w.EnvChange(1, DBName, "master")
        w.EnvChangeBytes(7, TdsWriter.Collation)
        w.EnvChange(2, "us_english", "")
        w.LoginAck()
        w.EnvChange(4, m_PacketSize.ToString(), "4096")
        w.Done(&HFD, 0, 0, 0)
        Return True
    End Function

    ''' <summary>Skips ALL_HEADERS at the start of a batch or RPC request.</summary>
    Private Shared Function SkipHeaders(ByVal b() As Byte) As Integer
        If b.Length < 4 Then Return 0
        Dim iLen = BitConverter.ToInt32(b, 0)
        If iLen >= 4 AndAlso iLen <= b.Length Then Return iLen
        Return 0
    End Function

    ''' <summary>Reads an RPC request (procedure name or sp_executesql id) and its parameters.</summary>
    Private Sub RunRpc(ByVal b() As Byte, ByVal w As TdsWriter)
        Dim iPos = SkipHeaders(b)
        Dim sProc As String
        Dim iNameLen As Integer = BitConverter.ToUInt16(b, iPos) : iPos += 2
        If iNameLen = &HFFFF Then
            Dim iProcID As Integer = BitConverter.ToUInt16(b, iPos) : iPos += 2
            ' Only procedure id 10 maps to a name here. Other well-known ids that SQL Server
            ' resolves, such as those of sp_prepare or sp_execute, become "#" followed by the
            ' number.
            sProc = If(iProcID = 10, "sp_executesql", "#" & iProcID)
        Else
            sProc = Encoding.Unicode.GetString(b, iPos, iNameLen * 2) : iPos += iNameLen * 2
        End If
        iPos += 2 ' option flags
        Dim lstParams As New List(Of RpcParam)
        Try
            Do While iPos < b.Length
                If b(iPos) = &HFF OrElse b(iPos) = &H80 Then Exit Do ' a second RPC of a batch: not used
                Dim p As New RpcParam
                Dim iLen As Integer = b(iPos) : iPos += 1
                p.Name = Encoding.Unicode.GetString(b, iPos, iLen * 2) : iPos += iLen * 2
                ' Only the default-value bit of the status byte is read. The by-reference bit
                ' (&H01) is ignored, so output parameters never come back as RETURNVALUE tokens
                ' the way SQL Server sends them.
                p.IsDefault = (b(iPos) And 2) <> 0 : iPos += 1
                p.Value = ReadParamValue(b, iPos)
                lstParams.Add(p)
            Loop
        Catch ex As SqlError
            w.ErrorToken(ex.Number, 16, ex.Message)
            w.Done(&HFD, 2, 0, 0)
            Return
        End Try
        Engine.RunRequest(Me, w, sProc, lstParams)
    End Sub

    ''' <summary>Reads TYPE_INFO and the value of one parameter.</summary>
    Private Shared Function ReadParamValue(ByVal b() As Byte, ByRef iPos As Integer) As Object
        Dim iType As Integer = b(iPos) : iPos += 1
        Select Case iType
            Case &H30 : iPos += 1 : Return CLng(b(iPos - 1))                         ' INT1
            Case &H32 : iPos += 1 : Return b(iPos - 1) <> 0                          ' BIT
            Case &H34 : iPos += 2 : Return CLng(BitConverter.ToInt16(b, iPos - 2))   ' INT2
            Case &H38 : iPos += 4 : Return CLng(BitConverter.ToInt32(b, iPos - 4))   ' INT4
            Case &H7F : iPos += 8 : Return BitConverter.ToInt64(b, iPos - 8)         ' INT8
            Case &H3E : iPos += 8 : Return BitConverter.ToDouble(b, iPos - 8)        ' FLT8
            Case &H3B : iPos += 4 : Return CDbl(BitConverter.ToSingle(b, iPos - 4))  ' FLT4
            Case &H3D : iPos += 8 : Return ReadDateTime(b, iPos - 8, 8)              ' DATETIME
            Case &H26, &H68, &H6D, &H6F, &H6E, &H24 ' INTN, BITN, FLTN, DATETIMN, MONEYN, GUID
                iPos += 1
                Dim iLen As Integer = b(iPos) : iPos += 1
                If iLen = 0 Then Return DBNull.Value
                Dim iAt = iPos : iPos += iLen
                Select Case iType
                    Case &H26
                        Select Case iLen
                            Case 1 : Return CLng(b(iAt))
                            Case 2 : Return CLng(BitConverter.ToInt16(b, iAt))
                            Case 4 : Return CLng(BitConverter.ToInt32(b, iAt))
                            Case Else : Return BitConverter.ToInt64(b, iAt)
                        End Select
                    Case &H68 : Return b(iAt) <> 0
                    Case &H6D : Return If(iLen = 4, CDbl(BitConverter.ToSingle(b, iAt)), BitConverter.ToDouble(b, iAt))
                    Case &H6F : Return ReadDateTime(b, iAt, iLen)
                    Case &H6E
                        If iLen = 4 Then Return BitConverter.ToInt32(b, iAt) / 10000.0
                        Return ((CLng(BitConverter.ToInt32(b, iAt)) << 32) Or BitConverter.ToUInt32(b, iAt + 4)) / 10000.0
                    Case Else : Return New Guid(Slice(b, iAt, 16)).ToString()
                End Select
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                Dim iScale As Integer = b(iPos + 2) : iPos += 3
                Dim iLen As Integer = b(iPos) : iPos += 1
                If iLen = 0 Then Return DBNull.Value
                Dim bMag(iLen - 1) As Byte ' little-endian magnitude, then a zero byte for the sign
                Array.Copy(b, iPos + 1, bMag, 0, iLen - 1)
                ' DECIMALN and NUMERICN values become Double in this stub, so digits beyond a
                ' Double's precision are lost, while SQL Server keeps the exact value.
                Dim dValue = CDbl(New System.Numerics.BigInteger(bMag, True)) / Math.Pow(10, iScale)
                If b(iPos) = 0 Then dValue = -dValue
                iPos += iLen
                Return dValue
            Case &H28 ' DATEN
                Dim iLen As Integer = b(iPos) : iPos += 1
                If iLen = 0 Then Return DBNull.Value
                iPos += 3
                Return New Date(1, 1, 1).AddDays(b(iPos - 3) Or (CInt(b(iPos - 2)) << 8) Or (CInt(b(iPos - 1)) << 16))
            Case &H2A ' DATETIME2N
                Dim iScale As Integer = b(iPos) : iPos += 1
                Dim iLen As Integer = b(iPos) : iPos += 1
                If iLen = 0 Then Return DBNull.Value
                Dim lTime As Long = 0
                For i = iLen - 4 To 0 Step -1
                    lTime = (lTime << 8) Or b(iPos + i)
                Next
                Dim iDays = b(iPos + iLen - 3) Or (CInt(b(iPos + iLen - 2)) << 8) Or (CInt(b(iPos + iLen - 1)) << 16)
                iPos += iLen
                Return New Date(1, 1, 1).AddDays(iDays).AddTicks(CLng(lTime * Math.Pow(10, 7 - iScale)))
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD ' BIGVARCHAR, BIGCHAR, NVARCHAR, NCHAR, BIGVARBINARY, BIGBINARY
                Dim iMax As Integer = BitConverter.ToUInt16(b, iPos) : iPos += 2
                If iType <> &HA5 AndAlso iType <> &HAD Then iPos += 5 ' collation
                Dim bData() As Byte
                If iMax = &HFFFF Then
                    bData = ReadPlp(b, iPos)
                Else
                    Dim iLen As Integer = BitConverter.ToUInt16(b, iPos) : iPos += 2
                    If iLen = &HFFFF Then bData = Nothing Else bData = Slice(b, iPos, iLen) : iPos += iLen
                End If
                Return BytesToValue(iType, bData)
            Case &H22, &H23, &H63 ' IMAGE, TEXT, NTEXT
                iPos += 4
                If iType <> &H22 Then iPos += 5
                Dim iLen = BitConverter.ToInt32(b, iPos) : iPos += 4
                If iLen = -1 Then Return DBNull.Value
                Dim bData = Slice(b, iPos, iLen) : iPos += iLen
                Return BytesToValue(iType, bData)
        End Select
        ' Types without a case above, such as TIME, DATETIMEOFFSET, XML or table-valued
        ' parameters, end in this error in this stub, though SQL Server accepts them.
        Throw New SqlError(8016, "The stand-in does not take parameters of TDS type 0x" & iType.ToString("X2") & ".")
    End Function

    Private Shared Function Slice(ByVal b() As Byte, ByVal iAt As Integer, ByVal iLen As Integer) As Byte()
        Dim bOut(iLen - 1) As Byte
        Array.Copy(b, iAt, bOut, 0, iLen)
        Return bOut
    End Function

    Private Shared Function BytesToValue(ByVal iType As Integer, ByVal bData() As Byte) As Object
        If bData Is Nothing Then Return DBNull.Value
        Select Case iType
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(bData)
            ' Single-byte strings are decoded as Latin-1 whatever collation came with them,
            ' whereas SQL Server uses the code page of the parameter's collation.
            Case &HA7, &HAF, &H23 : Return Encoding.Latin1.GetString(bData)
            Case Else : Return bData
        End Select
    End Function

    ''' <summary>Reads a PLP value: total length, then chunks up to a zero-length one.</summary>
    Private Shared Function ReadPlp(ByVal b() As Byte, ByRef iPos As Integer) As Byte()
        Dim lTotal = BitConverter.ToInt64(b, iPos) : iPos += 8
        If lTotal = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim iChunk = BitConverter.ToInt32(b, iPos) : iPos += 4
            If iChunk = 0 Then Exit Do
            ms.Write(b, iPos, iChunk) : iPos += iChunk
        Loop
        Return ms.ToArray()
    End Function

    Private Shared Function ReadDateTime(ByVal b() As Byte, ByVal iAt As Integer, ByVal iLen As Integer) As Date
        If iLen = 4 Then
            Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, iAt)).AddMinutes(BitConverter.ToUInt16(b, iAt + 2))
        End If
        Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, iAt)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, iAt + 4) / 0.3))
    End Function
End Class
