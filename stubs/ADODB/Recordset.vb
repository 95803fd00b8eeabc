' Stand-in for ADODB.Recordset, ADODB.Fields and ADODB.Field of the ADODB COM interop assembly
' (ActiveX Data Objects): a disconnected recordset whose fields are appended by the caller,
' whose records are added with AddNew/Update and which Save writes to a file.
'
' File format written by Save (plain XML, UTF-8), in place of ADO's binary ADTG format:
'   <Recordset>
'     <Fields>
'       <Field Name="F1" Type="200" Size="255" Attributes="32" />   (one per appended field)
'     </Fields>
'     <Rows>
'       <Row F1="value" F2="value" ... />                          (one per record; a Null value
'     </Rows>                                                        leaves its attribute out)
'   </Recordset>

''' <summary>
''' A disconnected recordset: Fields.Append, Open, AddNew, Fields(name).Value, Update, Save, Close.
''' </summary>
Public Class Recordset
    Private m_Fields As New Fields
    Private m_Rows As New List(Of Object())

    ''' <summary>
    ''' The fields of the recordset; before Open, Append adds new ones.
    ''' </summary>
    Public ReadOnly Property Fields() As Fields
        Get
            Return m_Fields
        End Get
    End Property

    ''' <summary>
    ''' Opens the recordset with no source: an empty recordset of the appended fields.
    ''' </summary>
    Public Sub Open()
        m_Rows.Clear()
    End Sub

    ''' <summary>
    ''' Starts a new record: every field's value goes back to Null until Update.
    ''' </summary>
    Public Sub AddNew()
        For Each objField As Field In m_Fields.m_List
            objField.Value = DBNull.Value
        Next
    End Sub

    ''' <summary>
    ''' Stores the new record with the values given to its fields.
    ''' </summary>
    Public Sub Update()
        Dim objValues(m_Fields.m_List.Count - 1) As Object
        Dim i As Integer

        For i = 0 To m_Fields.m_List.Count - 1
            objValues(i) = m_Fields.m_List(i).Value
        Next
        m_Rows.Add(objValues)
    End Sub

    ''' <summary>
    ''' Writes the fields and records to the file (format in the header of this file). As in ADO,
    ''' the file must not exist yet.
    ''' </summary>
    Public Sub Save(ByVal FileName As String)
        Dim objSettings As New XmlWriterSettings
        Dim i As Integer

        objSettings.Indent = True
        Using objFile As New FileStream(FileName, FileMode.CreateNew)
            Using objWriter As XmlWriter = XmlWriter.Create(objFile, objSettings)
                objWriter.WriteStartElement("Recordset")
                objWriter.WriteStartElement("Fields")
                For Each objField As Field In m_Fields.m_List
                    objWriter.WriteStartElement("Field")
                    objWriter.WriteAttributeString("Name", objField.Name)
                    objWriter.WriteAttributeString("Type", CInt(objField.Type).ToString)
                    objWriter.WriteAttributeString("Size", objField.DefinedSize.ToString)
                    objWriter.WriteAttributeString("Attributes", CInt(objField.Attributes).ToString)
                    objWriter.WriteEndElement()
                Next
                objWriter.WriteEndElement()
                objWriter.WriteStartElement("Rows")
                For Each objValues As Object() In m_Rows
                    objWriter.WriteStartElement("Row")
                    For i = 0 To m_Fields.m_List.Count - 1
                        If Not IsDBNull(objValues(i)) Then
                            objWriter.WriteAttributeString(m_Fields.m_List(i).Name, objValues(i).ToString)
                        End If
                    Next
                    objWriter.WriteEndElement()
                Next
                objWriter.WriteEndElement()
                objWriter.WriteEndElement()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Closes the recordset and drops its records.
    ''' </summary>
    Public Sub Close()
        m_Rows.Clear()
    End Sub
End Class

''' <summary>
''' The fields of a Recordset, found by name.
''' </summary>
Public Class Fields
    Friend m_List As New List(Of Field)

    ''' <summary>
    ''' Adds a field to a recordset that is not open yet.
    ''' </summary>
    Public Sub Append(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal DefinedSize As Integer, ByVal Attrib As FieldAttributeEnum)
        m_List.Add(New Field(Name, Type, DefinedSize, Attrib))
    End Sub

    ''' <summary>
    ''' The field of that name (names compare without case, as in ADO).
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Name As String) As Field
        Get
            For Each objField As Field In m_List
                If String.Compare(objField.Name, Name, True) = 0 Then Return objField
            Next
            Throw New ArgumentException("Item cannot be found in the collection corresponding to the requested name or ordinal.", "Name")
        End Get
    End Property
End Class

''' <summary>
''' One field of a Recordset: its definition and the value of the record being added.
''' </summary>
Public Class Field
    Private m_Name As String
    Private m_Type As DataTypeEnum
    Private m_DefinedSize As Integer
    Private m_Attributes As FieldAttributeEnum
    Private m_Value As Object = DBNull.Value

    Friend Sub New(ByVal sName As String, ByVal Type As DataTypeEnum, ByVal iDefinedSize As Integer, ByVal Attrib As FieldAttributeEnum)
        m_Name = sName
        m_Type = Type
        m_DefinedSize = iDefinedSize
        m_Attributes = Attrib
    End Sub

    ''' <summary>
    ''' The field's name.
    ''' </summary>
    Friend ReadOnly Property Name() As String
        Get
            Return m_Name
        End Get
    End Property

    ''' <summary>
    ''' The field's data type.
    ''' </summary>
    Friend ReadOnly Property Type() As DataTypeEnum
        Get
            Return m_Type
        End Get
    End Property

    ''' <summary>
    ''' The field's size in characters.
    ''' </summary>
    Friend ReadOnly Property DefinedSize() As Integer
        Get
            Return m_DefinedSize
        End Get
    End Property

    ''' <summary>
    ''' The field's attributes.
    ''' </summary>
    Friend ReadOnly Property Attributes() As FieldAttributeEnum
        Get
            Return m_Attributes
        End Get
    End Property

    ''' <summary>
    ''' The value of the field in the record being added.
    ''' </summary>
    Public Property Value() As Object
        Get
            Return m_Value
        End Get
        Set(ByVal value As Object)
            m_Value = value
        End Set
    End Property
End Class
