' Wraps one DataRow as a typed record of five upload-control columns, reading and writing each
' column by name through mdrSource. Getters map a DBNull column to the type's default instead of
' letting the cast fail. Setters write straight into the row, then raise a private change event
' carrying the column's prior value. The DataRow constructor attaches the row through SourceRow;
' the parameterless constructor attaches none, so a row must be set before any property is used.
Imports MELVANEX

Public Class bcUploadCtrl
       Inherits MELVANEX.cNStepEntity

       Public Sub New()
       End Sub
       Public Sub New(ByRef  xdr As DataRow)
           SourceRow = xdr
       End Sub
       Public Property Upload_Mode() As Short
           Get
               ' Return Nothing in a Short property yields 0, so callers cannot tell a null column
               ' from a stored 0.
               If mdrSource.IsNull("Upload_Mode") Then
                   Return Nothing
               Else
                   ' DirectCast needs the column to hold a boxed Short exactly; an Int32 or
                   ' Decimal column throws InvalidCastException here, unlike the converting CUInt
                   ' used for Upload_Hour_Day.
                   Return DirectCast(mdrSource("Upload_Mode"), Short)
               End If
           End Get
           Set(ByVal Value As Short)
               ' The old value is read before the write so the event can report what was replaced;
               ' it may be DBNull, and the event fires even when the new value equals the old.
               Dim xOldValue As Object = mdrSource("Upload_Mode")
               mdrSource("Upload_Mode") = Value
               RaiseEvent Upload_Mode_Changed(xOldValue)
           End Set
       End Property
       Public Property Upload_Day_Week() As Short
           Get
               If mdrSource.IsNull("Upload_Day_Week") Then
                   Return Nothing
               Else
                   Return DirectCast(mdrSource("Upload_Day_Week"), Short)
               End If
           End Get
           Set(ByVal Value As Short)
               Dim xOldValue As Object = mdrSource("Upload_Day_Week")
               mdrSource("Upload_Day_Week") = Value
               RaiseEvent Upload_Day_Week_Changed(xOldValue)
           End Set
       End Property
       Public Property Upload_Total() As Short
           Get
               If mdrSource.IsNull("Upload_Total") Then
                   Return Nothing
               Else
                   Return DirectCast(mdrSource("Upload_Total"), Short)
               End If
           End Get
           Set(ByVal Value As Short)
               Dim xOldValue As Object = mdrSource("Upload_Total")
               mdrSource("Upload_Total") = Value
               RaiseEvent Upload_Total_Changed(xOldValue)
           End Set
       End Property
       Public Property Upload_Reserved1() As Short
           Get
               If mdrSource.IsNull("Upload_Reserved1") Then
                   Return Nothing
               Else
                   Return DirectCast(mdrSource("Upload_Reserved1"), Short)
               End If
           End Get
           Set(ByVal Value As Short)
               Dim xOldValue As Object = mdrSource("Upload_Reserved1")
               mdrSource("Upload_Reserved1") = Value
               RaiseEvent Upload_Reserved1_Changed(xOldValue)
           End Set
       End Property
       Public Property Upload_Hour_Day() As UInteger
           Get
               If mdrSource.IsNull("Upload_Hour_Day") Then
                   Return Nothing
               Else
                   ' CUInt converts rather than casts, so any numeric column type is accepted; a
                   ' stored 3600 returns 3600, while a negative value throws OverflowException.
                   Return CUInt(mdrSource("Upload_Hour_Day"))
               End If
           End Get
           Set(ByVal Value As UInteger)
               Dim xOldValue As Object = mdrSource("Upload_Hour_Day")
               mdrSource("Upload_Hour_Day") = Value
               RaiseEvent Upload_Hour_Day_Changed(xOldValue)
           End Set
       End Property

       ''' <summary>
       ''' Each event argument is typed Object so it can carry DBNull as well as the previous
       ''' number.
       ''' </summary>
       Private Event Upload_Mode_Changed(ByVal xOldValue As Object)
       Private Event Upload_Day_Week_Changed(ByVal xOldValue As Object)
       Private Event Upload_Total_Changed(ByVal xOldValue As Object)
       Private Event Upload_Reserved1_Changed(ByVal xOldValue As Object)
       Private Event Upload_Hour_Day_Changed(ByVal xOldValue As Object)
   End Class
