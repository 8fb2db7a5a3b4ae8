' Wraps one DataRow as a typed record describing a named upload interval: a start time, a stop
' time, an interval and an average count. Each property reads or writes its column by name through
' mdrSource. Getters substitute a default for DBNull: an empty string for the name and zero for
' the numbers. Setters store the value and raise a private event with the replaced value. The
' DataRow constructor attaches the row via SourceRow; after the parameterless constructor, a row
' must be assigned before any property is touched.
Imports MELVANEX

Public Class bcUploadITV
       Inherits MELVANEX.cNStepEntity

       Public Sub New()
       End Sub
       Public Sub New(ByRef  xdr As DataRow)
           SourceRow = xdr
       End Sub
       Public Property Reg_name() As String
           Get
               ' A null name comes back as an empty string, so a null column and an empty one read
               ' the same.
               If mdrSource.IsNull("Reg_name") Then
                   Return ""
               Else
                   ' DirectCast to String throws InvalidCastException if the column holds anything
                   ' other than a string.
                   Return DirectCast(mdrSource("Reg_name"), String)
               End If
           End Get
           Set(ByVal Value As String)
               Dim xOldValue As Object = mdrSource("Reg_name")
               mdrSource("Reg_name") = Value
               RaiseEvent Reg_name_Changed(xOldValue)
           End Set
       End Property
       ''' <summary>
       ''' Minutes and hours are stored exactly as given; nothing in this class bounds them to a
       ''' clock range, so callers must supply valid values.
       ''' </summary>
       Public Property Start_Minute() As Short
           Get
               If mdrSource.IsNull("Start_Minute") Then
                   Return Nothing
               Else
                   ' As with the other Short fields, a null column reads as 0, which is
                   ' indistinguishable from midnight or minute zero.
                   Return DirectCast(mdrSource("Start_Minute"), Short)
               End If
           End Get
           Set(ByVal Value As Short)
               Dim xOldValue As Object = mdrSource("Start_Minute")
               mdrSource("Start_Minute") = Value
               RaiseEvent Start_Minute_Changed(xOldValue)
           End Set
       End Property
       Public Property Start_Hour() As Short
           Get
               If mdrSource.IsNull("Start_Hour") Then
                   Return Nothing
               Else
                   Return DirectCast(mdrSource("Start_Hour"), Short)
               End If
           End Get
           Set(ByVal Value As Short)
               Dim xOldValue As Object = mdrSource("Start_Hour")
               mdrSource("Start_Hour") = Value
               RaiseEvent Start_Hour_Changed(xOldValue)
           End Set
       End Property
       Public Property Stop_Minute() As Short
           Get
               If mdrSource.IsNull("Stop_Minute") Then
                   Return Nothing
               Else
                   Return DirectCast(mdrSource("Stop_Minute"), Short)
               End If
           End Get
           Set(ByVal Value As Short)
               Dim xOldValue As Object = mdrSource("Stop_Minute")
               mdrSource("Stop_Minute") = Value
               RaiseEvent Stop_Minute_Changed(xOldValue)
           End Set
       End Property
       Public Property Stop_Hour() As Short
           Get
               If mdrSource.IsNull("Stop_Hour") Then
                   Return Nothing
               Else
                   Return DirectCast(mdrSource("Stop_Hour"), Short)
               End If
           End Get
           Set(ByVal Value As Short)
               Dim xOldValue As Object = mdrSource("Stop_Hour")
               mdrSource("Stop_Hour") = Value
               RaiseEvent Stop_Hour_Changed(xOldValue)
           End Set
       End Property
       Public Property Interval() As UInt16
           Get
               ' Null yields 0 here, the same as a stored zero interval.
               If mdrSource.IsNull("Interval") Then
                   Return Nothing
               Else
                   ' CUShort converts any numeric column type; a stored 300 returns 300, while -1
                   ' or 70000 throws OverflowException.
                   Return CUShort(mdrSource("Interval"))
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
                   Return Nothing
               Else
                   ' Same conversion as Interval: an out-of-range stored number throws rather than
                   ' wrapping.
                   Return CUShort(mdrSource("Average"))
               End If
           End Get
           Set(ByVal Value As UInt16)
               Dim xOldValue As Object = mdrSource("Average")
               ' The replaced value, possibly DBNull, is passed to the event after the new value
               ' is already in the row.
               mdrSource("Average") = Value
               RaiseEvent Average_Changed(xOldValue)
           End Set
       End Property

       ''' <summary>
       ''' Each event carries the pre-set column value as Object so DBNull can be passed through
       ''' unchanged.
       ''' </summary>
       Private Event Reg_name_Changed(ByVal xOldValue As Object)
       Private Event Start_Minute_Changed(ByVal xOldValue As Object)
       Private Event Start_Hour_Changed(ByVal xOldValue As Object)
       Private Event Stop_Minute_Changed(ByVal xOldValue As Object)
       Private Event Stop_Hour_Changed(ByVal xOldValue As Object)
       Private Event Interval_Changed(ByVal xOldValue As Object)
       Private Event Average_Changed(ByVal xOldValue As Object)
   End Class
