' Exposes the columns of a data row as typed properties, with each getter reading mdrSource and
' each setter writing to it. A getter returns an empty string, 0 or 0S when the column is null. A
' setter saves the old raw value, stores the new one and raises a private change event with that
' old value. The event fires even when the new value equals the old one.
Partial Public Class bcRegProg
    Inherits cNStepEntity

#Region "Data Struct"
    Public Property PID() As String
        Get
            ' A null column returns "" because DirectCast cannot convert DBNull; a stored value
            ' that is not a String would throw InvalidCastException.
            Return If(mdrSource.IsNull("PID"), "", DirectCast(mdrSource("PID"), String))
        End Get
        Set(Value As String)
            ' The old value is read before the write so the event receives the earlier raw value,
            ' which may be DBNull.
            Dim vOldValue = mdrSource("PID")
            mdrSource("PID") = Value
            RaiseEvent PID_Changed(vOldValue)
        End Set
    End Property
    Public Property CmdName() As String
        Get
            Return If(mdrSource.IsNull("CmdName"), "", DirectCast(mdrSource("CmdName"), String))
        End Get
        Set(Value As String)
            Dim vOldValue = mdrSource("CmdName")
            mdrSource("CmdName") = Value
            RaiseEvent CmdName_Changed(vOldValue)
        End Set
    End Property
    Public Property StartAddr() As Integer
        Get
            ' DirectCast needs the column to hold a boxed Integer, not any other numeric type.
            Return If(mdrSource.IsNull("StartAddr"), 0, DirectCast(mdrSource("StartAddr"), Integer))
        End Get
        Set(Value As Integer)
            Dim vOldValue = mdrSource("StartAddr")
            mdrSource("StartAddr") = Value
            RaiseEvent StartAddr_Changed(vOldValue)
        End Set
    End Property
    Public Property ByteLength() As Short
        Get
            ' The 0S literal makes the null default a Short, matching the DirectCast result.
            Return If(mdrSource.IsNull("ByteLength"), 0S, DirectCast(mdrSource("ByteLength"), Short))
        End Get
        Set(Value As Short)
            Dim vOldValue = mdrSource("ByteLength")
            mdrSource("ByteLength") = Value
            RaiseEvent ByteLength_Changed(vOldValue)
        End Set
    End Property
    Public Property WriteValue() As String
        Get
            Return If(mdrSource.IsNull("WriteValue"), "", DirectCast(mdrSource("WriteValue"), String))
        End Get
        Set(Value As String)
            Dim vOldValue = mdrSource("WriteValue")
            mdrSource("WriteValue") = Value
            RaiseEvent WriteValue_Changed(vOldValue)
        End Set
    End Property
    Public Property Remark() As String
        Get
            Return If(mdrSource.IsNull("Remark"), "", DirectCast(mdrSource("Remark"), String))
        End Get
        Set(Value As String)
            Dim vOldValue = mdrSource("Remark")
            mdrSource("Remark") = Value
            RaiseEvent Remark_Changed(vOldValue)
        End Set
    End Property
#End Region

#Region "Event"

    ''' <summary>
    ''' These events are Private, so only code inside this class can handle them.
    ''' </summary>
    Private Event PID_Changed(ByVal xOldValue As Object)
    Private Event CmdName_Changed(ByVal xOldValue As Object)
    Private Event StartAddr_Changed(ByVal xOldValue As Object)
    Private Event ByteLength_Changed(ByVal xOldValue As Object)
    Private Event WriteValue_Changed(ByVal xOldValue As Object)
    Private Event Remark_Changed(ByVal xOldValue As Object)
#End Region


    Public Sub New()
    End Sub

    ''' <summary>
    ''' The constructor only assigns the row through the inherited SourceRow, so ByRef does not
    ''' change the caller's variable here.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        SourceRow = xdr
    End Sub

End Class
