''' <summary>
''' Type names for device registers, compared as plain strings.
''' </summary>
Public Class esRegDataType
    ''' <summary>
    ''' Each field here is a Shared String rather than a Const, so any code can reassign it at run
    ''' time, and every later comparison against that field uses the new text.
    ''' </summary>
    Public Shared NA_TYPE As String = "NA"
    Public Shared CHAR_TYPE As String = "CHAR"
    Public Shared UINT8_TYPE As String = "UINT8"
    Public Shared UINT16_TYPE As String = "UINT16"
    Public Shared UINT32_TYPE As String = "UINT32"
    Public Shared INT32_Type As String = "INT32"
    Public Shared FLOAT_TYPE As String = "FLOAT"
    Public Shared IPV4_TYPE As String = "IPV4"
    Public Shared MAC_TYPE As String = "MAC"
    Public Shared TIME_TYPE As String = "TIME"
    Public Shared DAYOFWORK_TYPE As String = "DAYOFWORK"


End Class
