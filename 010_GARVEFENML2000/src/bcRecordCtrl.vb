''' <summary>
''' Wraps one DataRow as a typed entity derived from MELVANEX.cNStepEntity and exposes nine of its
''' columns as integer properties. Every getter reads the named column of mdrSource, returns 0 when
''' the column is null, and otherwise turns the stored value into the property's type. Every setter
''' saves the current column value, writes the new value into the row, and then raises a private
''' event for that column with the saved old value. The properties all go through mdrSource, so a
''' row must be in place before any of them is used.
''' </summary>
Public Class bcRecordCtrl
    Inherits MELVANEX.cNStepEntity

    ''' <summary>
    ''' Creates the entity without a row, so mdrSource must refer to a row before any property is
    ''' read or written.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Hands the row to the base class through SourceRow. The parameter is never reassigned, so
    ''' ByRef leaves the caller's variable as it was.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.SourceRow = xdr
    End Sub

    Public Property Record_Mode() As Int16
        Get
            ' A DBNull column reads as 0, so a caller cannot tell a null from a stored zero. Each
            ' property below follows the same rule.
            If mdrSource.IsNull("Record_Mode") Then
                [Record_Mode] = 0
            Else
                ' DirectCast only unboxes an exact Int16, so a column holding Int32 or any other
                ' type throws InvalidCastException here instead of converting. Record_Day_Week,
                ' Record_Total, Record_Reserved1 and Roll_Over read their columns the same way.
                [Record_Mode] = DirectCast(mdrSource("Record_Mode"), Short)
            End If
        End Get
        Set(ByVal Value As Int16)
            ' The old value is read before the write so the event gets the previous content, which
            ' may be DBNull.Value when the column was null.
            Dim xOldValue As Object = mdrSource("Record_Mode")
            mdrSource("Record_Mode") = Value
            ' The event is raised only after the row holds the new value, so a handler sees the
            ' new value in the row and the old one in the argument.
            RaiseEvent Record_Mode_Changed(xOldValue)
        End Set
    End Property

    Public Property Record_Day_Week() As Int16
        Get
            If mdrSource.IsNull("Record_Day_Week") Then
                [Record_Day_Week] = 0
            Else
                [Record_Day_Week] = DirectCast(mdrSource("Record_Day_Week"), Short)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object = mdrSource("Record_Day_Week")
            mdrSource("Record_Day_Week") = Value
            RaiseEvent Record_Day_Week_Changed(xOldValue)
        End Set
    End Property

    Public Property Record_Total() As Int16
        Get
            If mdrSource.IsNull("Record_Total") Then
                [Record_Total] = 0
            Else
                [Record_Total] = DirectCast(mdrSource("Record_Total"), Short)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object = mdrSource("Record_Total")
            mdrSource("Record_Total") = Value
            RaiseEvent Record_Total_Changed(xOldValue)
        End Set
    End Property

    Public Property Record_Reserved1() As Int16
        Get
            If mdrSource.IsNull("Record_Reserved1") Then
                [Record_Reserved1] = 0
            Else
                [Record_Reserved1] = DirectCast(mdrSource("Record_Reserved1"), Short)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object = mdrSource("Record_Reserved1")
            mdrSource("Record_Reserved1") = Value
            RaiseEvent Record_Reserved1_Changed(xOldValue)
        End Set
    End Property

    Public Property Record_Hour_Day() As UInt32
        Get
            If mdrSource.IsNull("Record_Hour_Day") Then
                [Record_Hour_Day] = 0
            Else
                ' CUInt converts rather than unboxes, so any numeric column type is accepted, but
                ' a negative or too-large value throws OverflowException. Delay, Interval and
                ' Average use CUShort in the same way, with a range of 0 to 65535.
                [Record_Hour_Day] = CUInt(mdrSource("Record_Hour_Day"))
            End If
        End Get
        Set(ByVal Value As UInt32)
            Dim xOldValue As Object = mdrSource("Record_Hour_Day")
            mdrSource("Record_Hour_Day") = Value
            RaiseEvent Record_Hour_Day_Changed(xOldValue)
        End Set
    End Property

    Public Property Delay() As UInt16
        Get
            If mdrSource.IsNull("Delay") Then
                [Delay] = 0
            Else
                [Delay] = CUShort(mdrSource("Delay"))
            End If
        End Get
        Set(ByVal Value As UInt16)
            Dim xOldValue As Object = mdrSource("Delay")
            mdrSource("Delay") = Value
            RaiseEvent Delay_Changed(xOldValue)
        End Set
    End Property

    Public Property Interval() As UInt16
        Get
            If mdrSource.IsNull("Interval") Then
                [Interval] = 0
            Else
                [Interval] = CUShort(mdrSource("Interval"))
            End If
        End Get
        Set(ByVal Value As UInt16)
            Dim xOldValue As Object = mdrSource("Interval")
            mdrSource("Interval") = Value
            RaiseEvent Interval_Changed(xOldValue)
        End Set
    End Property

    Public Property Average() As UInt16
        Get
            If mdrSource.IsNull("Average") Then
                [Average] = 0
            Else
                [Average] = CUShort(mdrSource("Average"))
            End If
        End Get
        Set(ByVal Value As UInt16)
            Dim xOldValue As Object = mdrSource("Average")
            mdrSource("Average") = Value
            RaiseEvent Average_Changed(xOldValue)
        End Set
    End Property

    Public Property Roll_Over() As Int16
        Get
            If mdrSource.IsNull("Roll_Over") Then
                [Roll_Over] = 0
            Else
                [Roll_Over] = DirectCast(mdrSource("Roll_Over"), Short)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object = mdrSource("Roll_Over")
            mdrSource("Roll_Over") = Value
            RaiseEvent Roll_Over_Changed(xOldValue)
        End Set
    End Property

    ''' <summary>
    ''' These change events are Private, so only code inside this class can attach handlers to them.
    ''' </summary>
    Private Event Record_Mode_Changed(ByVal xOldValue As Object)
    Private Event Record_Day_Week_Changed(ByVal xOldValue As Object)
    Private Event Record_Total_Changed(ByVal xOldValue As Object)
    Private Event Record_Reserved1_Changed(ByVal xOldValue As Object)
    Private Event Record_Hour_Day_Changed(ByVal xOldValue As Object)
    Private Event Delay_Changed(ByVal xOldValue As Object)
    Private Event Interval_Changed(ByVal xOldValue As Object)
    Private Event Average_Changed(ByVal xOldValue As Object)
    Private Event Roll_Over_Changed(ByVal xOldValue As Object)

End Class
