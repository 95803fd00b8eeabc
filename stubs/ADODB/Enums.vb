' Stand-in for the enumerations of the ADODB COM interop assembly (ActiveX Data Objects):
' only the values elviRen uses, with ADO's own numbers.

''' <summary>
''' Kind of data an ADODB.Stream holds (ADO's StreamTypeEnum).
''' </summary>
Public Enum StreamTypeEnum
    adTypeBinary = 1
End Enum

''' <summary>
''' Field data types (ADO's DataTypeEnum); elviRen appends adVarChar fields only.
''' </summary>
Public Enum DataTypeEnum
    adVarChar = 200
End Enum

''' <summary>
''' Field attributes (ADO's FieldAttributeEnum); elviRen appends nullable fields only.
''' </summary>
Public Enum FieldAttributeEnum
    adFldIsNullable = 32
End Enum
