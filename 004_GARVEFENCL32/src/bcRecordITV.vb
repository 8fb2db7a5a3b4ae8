''' <summary>
''' Exposes a DataRow's name, start and stop hour and minute, interval and average columns as typed
''' properties that read and write the row in place. Getters map a database null to an empty string
''' or to 0. Setters store the new value and then raise a private event with the column's previous
''' raw value. The Short properties use DirectCast, so they need values stored exactly as Short,
''' while Interval and Average convert with CType.
''' </summary>
Public Class bcRecordITV
    Inherits MELVANEX.cNStepEntity

    Public Sub New() : End Sub
    ''' <summary>
    ''' Hands the row to the inherited SourceRow member; every property below works through the
    ''' inherited mdrSource.
    ''' </summary>
    Public Sub New(ByRef xdr As System.Data.DataRow)
        SourceRow = xdr
    End Sub

    Public Property Reg_name As String
        Get
            If mdrSource.IsNull("Reg_name") Then
                ' Null reads as an empty string, so a null name and a stored empty name look the
                ' same to callers.
                Reg_name = ""
            Else
                Reg_name = DirectCast(mdrSource("Reg_name"), String)
            End If
        End Get
        Set(value As String)
            ' The prior value is taken before the write so the event receives it; it is
            ' DBNull.Value if the column was null.
            Dim oldval = mdrSource("Reg_name")
            mdrSource("Reg_name") = value
            RaiseEvent Reg_name_Changed(oldval)
        End Set
    End Property

    Public Property Start_Minute As Short
        Get
            If mdrSource.IsNull("Start_Minute") Then
                Start_Minute = 0
            Else
                ' DirectCast requires a boxed Short: a stored Int32 30 throws InvalidCastException
                ' rather than returning 30.
                Start_Minute = DirectCast(mdrSource("Start_Minute"), Short)
            End If
        End Get
        Set(value As Short)
            Dim oldval = mdrSource("Start_Minute")
            ' No range check is made, so values such as 75 or -1 are stored exactly as given.
            mdrSource("Start_Minute") = value
            RaiseEvent Start_Minute_Changed(oldval)
        End Set
    End Property

    Public Property Start_Hour As Short
        Get
            If mdrSource.IsNull("Start_Hour") Then
                Start_Hour = 0
            Else
                Start_Hour = DirectCast(mdrSource("Start_Hour"), Short)
            End If
        End Get
        Set(value As Short)
            Dim oldval = mdrSource("Start_Hour")
            mdrSource("Start_Hour") = value
            RaiseEvent Start_Hour_Changed(oldval)
        End Set
    End Property

    Public Property Stop_Minute As Short
        Get
            If mdrSource.IsNull("Stop_Minute") Then
                Stop_Minute = 0
            Else
                Stop_Minute = DirectCast(mdrSource("Stop_Minute"), Short)
            End If
        End Get
        Set(value As Short)
            Dim oldval = mdrSource("Stop_Minute")
            mdrSource("Stop_Minute") = value
            RaiseEvent Stop_Minute_Changed(oldval)
        End Set
    End Property

    Public Property Stop_Hour As Short
        Get
            If mdrSource.IsNull("Stop_Hour") Then
                Stop_Hour = 0
            Else
                Stop_Hour = DirectCast(mdrSource("Stop_Hour"), Short)
            End If
        End Get
        Set(value As Short)
            Dim oldval = mdrSource("Stop_Hour")
            mdrSource("Stop_Hour") = value
            RaiseEvent Stop_Hour_Changed(oldval)
        End Set
    End Property

    Public Property Interval As UInt16
        Get
            If mdrSource.IsNull("Interval") Then
                Interval = 0
            Else
                ' CType converts any numeric type in range, so a stored Int32 15 becomes 15, but
                ' 70000 or -1 throws OverflowException.
                Interval = CType(mdrSource("Interval"), UInt16)
            End If
        End Get
        Set(value As UInt16)
            Dim oldval = mdrSource("Interval")
            mdrSource("Interval") = value
            RaiseEvent Interval_Changed(oldval)
        End Set
    End Property

    Public Property Average As UInt16
        Get
            If mdrSource.IsNull("Average") Then
                Average = 0
            Else
                Average = CType(mdrSource("Average"), UInt16)
            End If
        End Get
        Set(value As UInt16)
            Dim oldval = mdrSource("Average")
            mdrSource("Average") = value
            RaiseEvent Average_Changed(oldval)
        End Set
    End Property

    ''' <summary>
    ''' These private events are raised only by the setters above, each carrying the column's old
    ''' raw value as Object.
    ''' </summary>
    Private Event Reg_name_Changed(xOldValue As Object)
    Private Event Start_Minute_Changed(xOldValue As Object)
    Private Event Start_Hour_Changed(xOldValue As Object)
    Private Event Stop_Minute_Changed(xOldValue As Object)
    Private Event Stop_Hour_Changed(xOldValue As Object)
    Private Event Interval_Changed(xOldValue As Object)
    Private Event Average_Changed(xOldValue As Object)

End Class
