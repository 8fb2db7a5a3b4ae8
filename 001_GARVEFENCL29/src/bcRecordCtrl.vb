' Exposes one DataRow of recording settings as typed properties, mapping a null column to 0 on
' read. Setters keep the column's previous value, store the new one and raise a private per-column
' event with that old value. The row arrives through the DataRow constructor and is given to the
' base class through SourceRow.
Imports MELVANEX

Public Class bcRecordCtrl
    Inherits MELVANEX.cNStepEntity


    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Only passes the row to the base through SourceRow after MyBase.New(). The parameterless
    ''' constructor leaves mdrSource to be filled before any property is used.
    ''' </summary>
    Sub New(ByRef xdr As DataRow)
        MyBase.New()
        MyBase.SourceRow = xdr
    End Sub

    ''' <summary>
    ''' DirectCast requires the column to hold a boxed Short (Int16) exactly. For example, a boxed
    ''' Integer 2 throws InvalidCastException instead of returning 2. Null returns 0, the same as a
    ''' stored 0.
    ''' </summary>
    Public Property Record_Mode() As Short
        Get
            If mdrSource.IsNull("Record_Mode") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Record_Mode"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            ' Read before the write so the event can report the prior value, which is DBNull.Value
            ' if the column was null.
            Dim loOldValue As Object = mdrSource("Record_Mode")
            mdrSource("Record_Mode") = Value
            RaiseEvent Record_Mode_Changed(loOldValue)
        End Set
    End Property

    Public Property Record_Day_Week() As Short
        Get
            If mdrSource.IsNull("Record_Day_Week") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Record_Day_Week"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim loOldValue As Object = mdrSource("Record_Day_Week")
            mdrSource("Record_Day_Week") = Value
            RaiseEvent Record_Day_Week_Changed(loOldValue)
        End Set
    End Property

    Public Property Record_Total() As Short
        Get
            If mdrSource.IsNull("Record_Total") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Record_Total"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim loOldValue As Object = mdrSource("Record_Total")
            mdrSource("Record_Total") = Value
            RaiseEvent Record_Total_Changed(loOldValue)
        End Set
    End Property

    Public Property Record_Reserved1() As Short
        Get
            If mdrSource.IsNull("Record_Reserved1") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Record_Reserved1"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim loOldValue As Object = mdrSource("Record_Reserved1")
            mdrSource("Record_Reserved1") = Value
            RaiseEvent Record_Reserved1_Changed(loOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the Short properties, CUInt converts any numeric value, so a boxed Long 3600 returns
    ''' 3600. A negative value or one above 4294967295 throws OverflowException.
    ''' </summary>
    Public Property Record_Hour_Day() As UInteger
        Get
            If mdrSource.IsNull("Record_Hour_Day") Then
                Return 0
            Else
                Return CUInt(mdrSource("Record_Hour_Day"))
            End If
        End Get
        Set(ByVal Value As UInteger)
            Dim loOldValue As Object = mdrSource("Record_Hour_Day")
            mdrSource("Record_Hour_Day") = Value
            RaiseEvent Record_Hour_Day_Changed(loOldValue)
        End Set
    End Property


    ''' <summary>
    ''' Private events can be handled only inside this class. Each one passes just the old value;
    ''' the new one is read back through its property.
    ''' </summary>
    Private Event Record_Mode_Changed(ByVal xOldValue As Object)
    Private Event Record_Day_Week_Changed(ByVal xOldValue As Object)
    Private Event Record_Total_Changed(ByVal xOldValue As Object)
    Private Event Record_Reserved1_Changed(ByVal xOldValue As Object)
    Private Event Record_Hour_Day_Changed(ByVal xOldValue As Object)
End Class
