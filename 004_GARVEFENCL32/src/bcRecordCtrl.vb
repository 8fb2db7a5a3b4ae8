''' <summary>
''' Exposes five numeric columns of a DataRow as typed properties that read and write the row in
''' place, with no copies kept in fields. Each getter turns a database null into 0. Each setter
''' writes the row first, then raises a private change event that carries the column's previous
''' value.
''' </summary>
Public Class bcRecordCtrl
    Inherits MELVANEX.cNStepEntity

    Public Sub New() : End Sub
    ''' <summary>
    ''' Passes the row to the inherited SourceRow member; every property below then reads and writes
    ''' through the inherited mdrSource.
    ''' </summary>
    Public Sub New(ByRef xdr As System.Data.DataRow)
        SourceRow = xdr
    End Sub


    Public Property Record_Mode As Short
        Get
            ' A null column reads as 0, so callers cannot tell a null apart from a stored 0.
            If mdrSource.IsNull("Record_Mode") Then
                Record_Mode = 0
            Else
                ' DirectCast needs the boxed value to be exactly Short: a column holding Int32 5
                ' throws InvalidCastException instead of returning 5.
                Record_Mode = DirectCast(mdrSource("Record_Mode"), Short)
            End If
        End Get
        Set(value As Short)
            ' The old value is read before the write so the event can carry it; it is DBNull.Value
            ' when the column was null.
            Dim oldval = mdrSource("Record_Mode")
            mdrSource("Record_Mode") = value
            RaiseEvent Record_Mode_Changed(oldval)
        End Set
    End Property

    Public Property Record_Day_Week As Short
        Get
            If mdrSource.IsNull("Record_Day_Week") Then
                Record_Day_Week = 0
            Else
                Record_Day_Week = DirectCast(mdrSource("Record_Day_Week"), Short)
            End If
        End Get
        Set(value As Short)
            Dim oldval = mdrSource("Record_Day_Week")
            mdrSource("Record_Day_Week") = value
            RaiseEvent Record_Day_Week_Changed(oldval)
        End Set
    End Property

    Public Property Record_Total As Short
        Get
            If mdrSource.IsNull("Record_Total") Then
                Record_Total = 0
            Else
                Record_Total = DirectCast(mdrSource("Record_Total"), Short)
            End If
        End Get
        Set(value As Short)
            Dim oldval = mdrSource("Record_Total")
            mdrSource("Record_Total") = value
            RaiseEvent Record_Total_Changed(oldval)
        End Set
    End Property

    Public Property Record_Reserved1 As Short
        Get
            If mdrSource.IsNull("Record_Reserved1") Then
                Record_Reserved1 = 0
            Else
                Record_Reserved1 = DirectCast(mdrSource("Record_Reserved1"), Short)
            End If
        End Get
        Set(value As Short)
            Dim oldval = mdrSource("Record_Reserved1")
            mdrSource("Record_Reserved1") = value
            RaiseEvent Record_Reserved1_Changed(oldval)
        End Set
    End Property

    Public Property Record_Hour_Day As UInt32
        Get
            If mdrSource.IsNull("Record_Hour_Day") Then
                Record_Hour_Day = 0
            Else
                ' Unlike the Short properties, CType converts other numeric types, so a stored
                ' Int64 7 yields 7, while a negative or too-large value throws OverflowException.
                Record_Hour_Day = CType(mdrSource("Record_Hour_Day"), UInt32)
            End If
        End Get
        Set(value As UInt32)
            Dim oldval = mdrSource("Record_Hour_Day")
            mdrSource("Record_Hour_Day") = value
            RaiseEvent Record_Hour_Day_Changed(oldval)
        End Set
    End Property

    ''' <summary>
    ''' These private events are raised only by the matching setters, each passing the column's raw
    ''' prior value as Object.
    ''' </summary>
    Private Event Record_Mode_Changed(xOldValue As Object)
    Private Event Record_Day_Week_Changed(xOldValue As Object)
    Private Event Record_Total_Changed(xOldValue As Object)
    Private Event Record_Reserved1_Changed(xOldValue As Object)
    Private Event Record_Hour_Day_Changed(xOldValue As Object)

End Class
