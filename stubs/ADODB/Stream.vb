' Stand-in for ADODB.Stream of the ADODB COM interop assembly (ActiveX Data Objects).
' A binary stream kept in memory: LoadFromFile reads a file into it, Read and Write move bytes
' in and out at the current position, SaveToFile writes the whole stream to a file.

''' <summary>
''' A binary stream in memory, read from and written to files (modGlobal's Data2Binary and Binary2Data).
''' </summary>
Public Class Stream
    Private m_Stream As MemoryStream
    Private m_Type As StreamTypeEnum

    ''' <summary>
    ''' The kind of data the stream holds; callers set adTypeBinary before Open.
    ''' </summary>
    Public Property Type() As StreamTypeEnum
        Get
            Return m_Type
        End Get
        Set(ByVal value As StreamTypeEnum)
            m_Type = value
        End Set
    End Property

    ''' <summary>
    ''' Opens a new, empty stream.
    ''' </summary>
    Public Sub Open()
        m_Stream = New MemoryStream
    End Sub

    ''' <summary>
    ''' Replaces the contents of the open stream with the bytes of the file; the position goes back to the start.
    ''' </summary>
    Public Sub LoadFromFile(ByVal FileName As String)
        Dim bytData() As Byte = File.ReadAllBytes(FileName)

        m_Stream.SetLength(0)
        m_Stream.Write(bytData, 0, bytData.Length)
        m_Stream.Position = 0
    End Sub

    ''' <summary>
    ''' Reads NumBytes bytes from the current position (-1: all the rest) and returns them as a Byte array.
    ''' </summary>
    Public Function Read(Optional ByVal NumBytes As Integer = -1) As Object
        Dim lCount As Long = m_Stream.Length - m_Stream.Position

        If NumBytes >= 0 AndAlso NumBytes < lCount Then lCount = NumBytes
        Dim bytData(CInt(lCount) - 1) As Byte
        m_Stream.Read(bytData, 0, bytData.Length)
        Return bytData
    End Function

    ''' <summary>
    ''' Writes the bytes of Buffer (a Byte array) at the current position.
    ''' </summary>
    Public Sub Write(ByVal Buffer As Object)
        Dim bytData() As Byte = CType(Buffer, Byte())

        m_Stream.Write(bytData, 0, bytData.Length)
    End Sub

    ''' <summary>
    ''' Writes the whole stream to the file. Options 2 (adSaveCreateOverWrite) replaces an existing
    ''' file; 1 (adSaveCreateNotExist) fails when the file exists, as ADO does.
    ''' </summary>
    Public Sub SaveToFile(ByVal FileName As String, Optional ByVal Options As Integer = 1)
        Using objFile As New FileStream(FileName, IIf(Options = 2, FileMode.Create, FileMode.CreateNew))
            m_Stream.WriteTo(objFile)
        End Using
    End Sub

    ''' <summary>
    ''' Closes the stream and drops its contents.
    ''' </summary>
    Public Sub Close()
        m_Stream.Dispose()
        m_Stream = Nothing
    End Sub
End Class
