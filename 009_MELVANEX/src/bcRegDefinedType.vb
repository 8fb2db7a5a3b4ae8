' Wraps a single DataRow and exposes its columns as typed read/write properties that describe one
' register entry. Each getter reads its same-named column from the inherited mdrSource and returns
' an empty string or zero when the column holds DBNull, so callers never receive DBNull from a
' getter. Each setter writes the column first and then raises a private per-property event whose
' argument is the value the column held before the write. The DataRow constructor passes its row
' to the inherited SourceRow property.
Partial Public Class bcRegDefinedType
    Inherits cNStepEntity
    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByRef xdr As DataRow)
        MyBase.New()
        ' ByRef behaves like ByVal here because xdr is never reassigned; the row is handed
        ' straight to the inherited SourceRow property.
        SourceRow = xdr
    End Sub
#Region "Property Functions"

    Public Property Page_Name() As String
        Get
            ' A DBNull column reads as an empty string, so a null name and a stored empty name
            ' look the same; the column must exist in the row's table, otherwise IsNull throws.
            If mdrSource.IsNull("Page_Name") = True Then Return ""
            ' The column value comes back as Object and is converted to String implicitly, which
            ' depends on Option Strict being off.
            Return mdrSource("Page_Name")
        End Get
        Set(ByVal Value As String)
            ' Captured before the write so the event can report the previous value; if the column
            ' was null this is DBNull, not an empty string.
            Dim xOldValue = mdrSource("Page_Name")
            mdrSource("Page_Name") = Value
            ' Raised after the row already holds the new value, so a handler that reads the column
            ' sees the new value and gets the old one as its argument.
            RaiseEvent Page_Name_Changed(xOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Private, so only handlers inside this class, including its other partial parts, can
    ''' subscribe.
    ''' </summary>
    Private Event Page_Name_Changed(ByVal xOldValue As Object)
    Public Property Reg_Name() As String
        Get
            If mdrSource.IsNull("Reg_Name") = True Then Return ""
            Return mdrSource("Reg_Name")
        End Get
        Set(ByVal Value As String)
            Dim xOldValue = mdrSource("Reg_Name")
            mdrSource("Reg_Name") = Value
            RaiseEvent Reg_Name_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_Name_Changed(ByVal xOldValue As Object)
    Public Property Reg_HexAddr() As String
        Get
            If mdrSource.IsNull("Reg_HexAddr") = True Then Return ""
            Return mdrSource("Reg_HexAddr")
        End Get
        Set(ByVal Value As String)
            Dim xOldValue = mdrSource("Reg_HexAddr")
            mdrSource("Reg_HexAddr") = Value
            RaiseEvent Reg_HexAddr_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_HexAddr_Changed(ByVal xOldValue As Object)
    Public Property Reg_FromAddr() As Integer
        Get
            ' A null address reads as 0, so an unset range reads as 0 to 0 and cannot be told
            ' apart from a stored address of 0.
            If mdrSource.IsNull("Reg_FromAddr") = True Then Return 0
            Return mdrSource("Reg_FromAddr")
        End Get
        Set(ByVal Value As Integer)
            ' The old value is kept untyped, so a previously null address reaches the event as
            ' DBNull rather than 0.
            Dim xOldValue = mdrSource("Reg_FromAddr")
            mdrSource("Reg_FromAddr") = Value
            RaiseEvent Reg_FromAddr_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_FromAddr_Changed(ByVal xOldValue As Object)
    Public Property Reg_ToAddr() As Integer
        Get
            If mdrSource.IsNull("Reg_ToAddr") = True Then Return 0
            Return mdrSource("Reg_ToAddr")
        End Get
        Set(ByVal Value As Integer)
            Dim xOldValue = mdrSource("Reg_ToAddr")
            mdrSource("Reg_ToAddr") = Value
            RaiseEvent Reg_ToAddr_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_ToAddr_Changed(ByVal xOldValue As Object)
    Public Property Reg_ByteLength() As Short
        Get
            If mdrSource.IsNull("Reg_ByteLength") = True Then Return 0
            ' The stored value is narrowed to Short implicitly; a column value above 32767 would
            ' throw OverflowException here.
            Return mdrSource("Reg_ByteLength")
        End Get
        Set(ByVal Value As Short)
            Dim xOldValue = mdrSource("Reg_ByteLength")
            mdrSource("Reg_ByteLength") = Value
            RaiseEvent Reg_ByteLength_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_ByteLength_Changed(ByVal xOldValue As Object)
    Public Property Reg_DataType() As String
        Get
            If mdrSource.IsNull("Reg_DataType") = True Then Return ""
            Return mdrSource("Reg_DataType")
        End Get
        Set(ByVal Value As String)
            Dim xOldValue = mdrSource("Reg_DataType")
            mdrSource("Reg_DataType") = Value
            RaiseEvent Reg_DataType_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_DataType_Changed(ByVal xOldValue As Object)
    Public Property Reg_Accessible() As String
        Get
            If mdrSource.IsNull("Reg_Accessible") = True Then Return ""
            Return mdrSource("Reg_Accessible")
        End Get
        Set(ByVal Value As String)
            Dim xOldValue = mdrSource("Reg_Accessible")
            mdrSource("Reg_Accessible") = Value
            RaiseEvent Reg_Accessible_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_Accessible_Changed(ByVal xOldValue As Object)
    Public Property Reg_EnumName() As String
        Get
            If mdrSource.IsNull("Reg_EnumName") = True Then Return ""
            Return mdrSource("Reg_EnumName")
        End Get
        Set(ByVal Value As String)
            Dim xOldValue = mdrSource("Reg_EnumName")
            mdrSource("Reg_EnumName") = Value
            RaiseEvent Reg_EnumName_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_EnumName_Changed(ByVal xOldValue As Object)
    Public Property Reg_Min() As Double
        Get
            ' 0.0# is a Double literal; with both Reg_Min and Reg_Max null the limits read as the
            ' range 0.0 to 0.0.
            If mdrSource.IsNull("Reg_Min") = True Then Return 0.0#
            Return mdrSource("Reg_Min")
        End Get
        Set(ByVal Value As Double)
            Dim xOldValue = mdrSource("Reg_Min")
            mdrSource("Reg_Min") = Value
            RaiseEvent Reg_Min_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_Min_Changed(ByVal xOldValue As Object)
    Public Property Reg_Max() As Double
        Get
            ' Nothing here checks Reg_Max against Reg_Min, so a maximum below the minimum is
            ' stored and returned as is.
            If mdrSource.IsNull("Reg_Max") = True Then Return 0.0#
            Return mdrSource("Reg_Max")
        End Get
        Set(ByVal Value As Double)
            Dim xOldValue = mdrSource("Reg_Max")
            mdrSource("Reg_Max") = Value
            RaiseEvent Reg_Max_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_Max_Changed(ByVal xOldValue As Object)
    Public Property Reg_Remark() As String
        Get
            If mdrSource.IsNull("Reg_Remark") = True Then Return ""
            Return mdrSource("Reg_Remark")
        End Get
        Set(ByVal Value As String)
            Dim xOldValue = mdrSource("Reg_Remark")
            mdrSource("Reg_Remark") = Value
            RaiseEvent Reg_Remark_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_Remark_Changed(ByVal xOldValue As Object)
    Public Property Reg_Value() As String
        Get
            If mdrSource.IsNull("Reg_Value") = True Then Return ""
            ' The value is held as text whatever Reg_DataType says; no parsing or range check
            ' against Reg_Min and Reg_Max happens in this property.
            Return mdrSource("Reg_Value")
        End Get
        Set(ByVal Value As String)
            Dim xOldValue = mdrSource("Reg_Value")
            mdrSource("Reg_Value") = Value
            ' Assigning the same text again still raises the event, with the unchanged value as
            ' the old value.
            RaiseEvent Reg_Value_Changed(xOldValue)
        End Set
    End Property

    Private Event Reg_Value_Changed(ByVal xOldValue As Object)
#End Region
End Class
