' Exposes thirteen named columns of one DataRow as typed properties, from Page_Name through
' Reg_Value. Each getter reads its column by name and turns a database null into an empty string
' or zero, so callers never receive DBNull. Each setter first captures the column's previous
' content, writes the new value into the row, and then raises a matching private change event
' carrying that previous content. All accessors work through mdrSource, so it must refer to a row
' before any property is used.
Partial Public Class bcRegAddrMap
    Inherits cNStepEntity

    ''' <summary>
    ''' Each event is Private, so only code inside this class can handle it. The argument is the
    ''' column content before the write, typed Object because it may be DBNull.Value. With no
    ''' handler attached, RaiseEvent does nothing.
    ''' </summary>
    Private Event Page_Name_Changed(ByVal xOldValue As Object)
    Private Event Reg_Name_Changed(ByVal xOldValue As Object)
    Private Event Reg_HexAddr_Changed(ByVal xOldValue As Object)
    Private Event Reg_FromAddr_Changed(ByVal xOldValue As Object)
    Private Event Reg_ToAddr_Changed(ByVal xOldValue As Object)
    Private Event Reg_ByteLength_Changed(ByVal xOldValue As Object)
    Private Event Reg_DataType_Changed(ByVal xOldValue As Object)
    Private Event Reg_Accessible_Changed(ByVal xOldValue As Object)
    Private Event Reg_EnumName_Changed(ByVal xOldValue As Object)
    Private Event Reg_Min_Changed(ByVal xOldValue As Object)
    Private Event Reg_Max_Changed(ByVal xOldValue As Object)
    Private Event Reg_Remark_Changed(ByVal xOldValue As Object)
    Private Event Reg_Value_Changed(ByVal xOldValue As Object)

    ''' <summary>
    ''' No row is assigned here, so mdrSource must refer to a row before any property is touched,
    ''' since every accessor indexes it.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByRef xdr As DataRow)
        ' Despite ByRef, the caller's variable is never reassigned; the row is only handed to the
        ' inherited SourceRow property.
        SourceRow = xdr
    End Sub

    Public Property Page_Name As String
        Get
            ' A DBNull column reads as an empty string, so a null and a stored "" cannot be told
            ' apart through this getter.
            If mdrSource.IsNull("Page_Name") Then Return ""
            ' DirectCast requires the column to hold exactly a String; any other stored type
            ' throws InvalidCastException instead of converting.
            Return DirectCast(mdrSource("Page_Name"), String)
        End Get
        Set(ByVal vNewValue As String)
            Dim vOldValue As Object

            ' The previous content is read before the write so the event can report it; it is
            ' DBNull.Value when the column was empty.
            vOldValue = mdrSource("Page_Name")
            mdrSource("Page_Name") = vNewValue
            ' The event fires after the row already holds the new value, and it fires even when
            ' the new value equals the old one.
            RaiseEvent Page_Name_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_Name As String
        Get
            If mdrSource.IsNull("Reg_Name") Then Return ""
            Return DirectCast(mdrSource("Reg_Name"), String)
        End Get
        Set(ByVal vNewValue As String)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_Name")
            mdrSource("Reg_Name") = vNewValue
            RaiseEvent Reg_Name_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_HexAddr As String
        Get
            If mdrSource.IsNull("Reg_HexAddr") Then Return ""
            Return DirectCast(mdrSource("Reg_HexAddr"), String)
        End Get
        Set(ByVal vNewValue As String)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_HexAddr")
            mdrSource("Reg_HexAddr") = vNewValue
            RaiseEvent Reg_HexAddr_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_FromAddr As Integer
        Get
            ' Null reads as 0, so an unset start address and address 0 look the same to callers.
            If mdrSource.IsNull("Reg_FromAddr") Then Return 0
            ' DirectCast unboxes only an Int32: a boxed Integer 16 returns 16, but a boxed Long 16
            ' throws InvalidCastException.
            Return DirectCast(mdrSource("Reg_FromAddr"), Integer)
        End Get
        Set(ByVal vNewValue As Integer)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_FromAddr")
            mdrSource("Reg_FromAddr") = vNewValue
            RaiseEvent Reg_FromAddr_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_ToAddr As Integer
        Get
            If mdrSource.IsNull("Reg_ToAddr") Then Return 0
            ' The same Int32 requirement and null-to-0 mapping apply as for Reg_FromAddr.
            Return DirectCast(mdrSource("Reg_ToAddr"), Integer)
        End Get
        Set(ByVal vNewValue As Integer)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_ToAddr")
            mdrSource("Reg_ToAddr") = vNewValue
            RaiseEvent Reg_ToAddr_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_ByteLength As Short
        Get
            If mdrSource.IsNull("Reg_ByteLength") Then Return 0
            ' The column must hold an Int16; a boxed Integer 4 would throw InvalidCastException
            ' even though 4 fits in a Short.
            Return DirectCast(mdrSource("Reg_ByteLength"), Short)
        End Get
        Set(ByVal vNewValue As Short)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_ByteLength")
            ' The Short is boxed when stored, and the row accepts it only if the column's DataType
            ' can take it.
            mdrSource("Reg_ByteLength") = vNewValue
            RaiseEvent Reg_ByteLength_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_DataType As String
        Get
            If mdrSource.IsNull("Reg_DataType") Then Return ""
            Return DirectCast(mdrSource("Reg_DataType"), String)
        End Get
        Set(ByVal vNewValue As String)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_DataType")
            mdrSource("Reg_DataType") = vNewValue
            RaiseEvent Reg_DataType_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_Accessible As String
        Get
            If mdrSource.IsNull("Reg_Accessible") Then Return ""
            Return DirectCast(mdrSource("Reg_Accessible"), String)
        End Get
        Set(ByVal vNewValue As String)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_Accessible")
            mdrSource("Reg_Accessible") = vNewValue
            RaiseEvent Reg_Accessible_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_EnumName As String
        Get
            If mdrSource.IsNull("Reg_EnumName") Then Return ""
            Return DirectCast(mdrSource("Reg_EnumName"), String)
        End Get
        Set(ByVal vNewValue As String)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_EnumName")
            mdrSource("Reg_EnumName") = vNewValue
            RaiseEvent Reg_EnumName_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_Min As Double
        Get
            ' Null reads as 0.0 for both limits, so a row with neither limit set reports Reg_Min =
            ' Reg_Max = 0.
            If mdrSource.IsNull("Reg_Min") Then Return 0
            ' The column must hold a Double; a boxed Single or Decimal throws here.
            Return DirectCast(mdrSource("Reg_Min"), Double)
        End Get
        Set(ByVal vNewValue As Double)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_Min")
            mdrSource("Reg_Min") = vNewValue
            RaiseEvent Reg_Min_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_Max As Double
        Get
            If mdrSource.IsNull("Reg_Max") Then Return 0
            Return DirectCast(mdrSource("Reg_Max"), Double)
        End Get
        Set(ByVal vNewValue As Double)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_Max")
            mdrSource("Reg_Max") = vNewValue
            RaiseEvent Reg_Max_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_Remark As String
        Get
            If mdrSource.IsNull("Reg_Remark") Then Return ""
            Return DirectCast(mdrSource("Reg_Remark"), String)
        End Get
        Set(ByVal vNewValue As String)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_Remark")
            mdrSource("Reg_Remark") = vNewValue
            RaiseEvent Reg_Remark_Changed(vOldValue)
        End Set
    End Property

    Public Property Reg_Value As String
        Get
            If mdrSource.IsNull("Reg_Value") Then Return ""
            ' No check against Reg_Min or Reg_Max happens here; the value is stored and returned
            ' as text.
            Return DirectCast(mdrSource("Reg_Value"), String)
        End Get
        Set(ByVal vNewValue As String)
            Dim vOldValue As Object

            vOldValue = mdrSource("Reg_Value")
            ' Writing "" stores an empty string, not DBNull, although the getter maps both cases
            ' to "".
            mdrSource("Reg_Value") = vNewValue
            RaiseEvent Reg_Value_Changed(vOldValue)
        End Set
    End Property

End Class
