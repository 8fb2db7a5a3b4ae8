' Wraps a DataRow as typed properties: a name string, start and stop hour/minute pairs as Int16,
' and Interval and Average as UInt16. Getters read the column and fall back to an empty string or
' 0 when it is DBNull. Setters store the new value and then raise a per-property event with the
' replaced value. Rows are attached through the base class's SourceRow, and each property reads
' and writes the base's mdrSource row. Nothing here checks that the start time precedes the stop
' time or that hours and minutes fall in any range.
Imports MELVANEX.mdlFunctions

Public Class bcUploadITV
    Inherits MELVANEX.cNStepEntity

    Public Property Reg_name() As String
        Get
            If mdrSource.IsNull("Reg_name") Then
                ' A null name comes back as an empty string, so a null column and a stored empty
                ' string look the same to callers.
                Return ""
            Else
                Return DirectCast(mdrSource("Reg_name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object
            xOldValue = mdrSource("Reg_name")
            mdrSource("Reg_name") = Value
            RaiseEvent Reg_name_Changed(xOldValue)
        End Set
    End Property
    Public Property Start_Minute() As Int16
        Get
            If mdrSource.IsNull("Start_Minute") Then
                Return 0
            Else
                ' DirectCast requires the column to hold a boxed Int16 exactly; a value stored as
                ' Int32 throws InvalidCastException instead of converting.
                Return DirectCast(mdrSource("Start_Minute"), Int16)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object
            ' The old value is read before the assignment so the event can pass it along; a first
            ' write to a null column reports DBNull.Value, and the event fires even when the value
            ' is unchanged.
            xOldValue = mdrSource("Start_Minute")
            mdrSource("Start_Minute") = Value
            RaiseEvent Start_Minute_Changed(xOldValue)
        End Set
    End Property
    Public Property Start_Hour() As Int16
        Get
            If mdrSource.IsNull("Start_Hour") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Start_Hour"), Int16)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource("Start_Hour")
            mdrSource("Start_Hour") = Value
            RaiseEvent Start_Hour_Changed(xOldValue)
        End Set
    End Property
    Public Property Stop_Minute() As Int16
        Get
            If mdrSource.IsNull("Stop_Minute") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Stop_Minute"), Int16)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource("Stop_Minute")
            mdrSource("Stop_Minute") = Value
            RaiseEvent Stop_Minute_Changed(xOldValue)
        End Set
    End Property
    Public Property Stop_Hour() As Int16
        Get
            If mdrSource.IsNull("Stop_Hour") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Stop_Hour"), Int16)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource("Stop_Hour")
            mdrSource("Stop_Hour") = Value
            RaiseEvent Stop_Hour_Changed(xOldValue)
        End Set
    End Property
    Public Property Interval() As UInt16
        Get
            If mdrSource.IsNull("Interval") Then
                Return 0
            Else
                ' CType converts instead of unboxing, so a column holding an Int32 of 30 returns
                ' 30, while a negative or too-large stored value (above 65535) raises an overflow
                ' instead of wrapping.
                Return CType(mdrSource("Interval"), UInt16)
            End If
        End Get
        Set(ByVal Value As UInt16)
            Dim xOldValue As Object
            xOldValue = mdrSource("Interval")
            mdrSource("Interval") = Value
            RaiseEvent Interval_Changed(xOldValue)
        End Set
    End Property
    Public Property Average() As UInt16
        Get
            If mdrSource.IsNull("Average") Then
                Return 0
            Else
                Return CType(mdrSource("Average"), UInt16)
            End If
        End Get
        Set(ByVal Value As UInt16)
            Dim xOldValue As Object
            xOldValue = mdrSource("Average")
            mdrSource("Average") = Value
            RaiseEvent Average_Changed(xOldValue)
        End Set
    End Property

#Region "Interface de Eventos - Upload_ITV"
    ''' <summary>
    ''' Declared Private, so only handlers inside this class can subscribe to these change events.
    ''' </summary>
    Private Event Reg_name_Changed(ByVal xOldValue As Object)
    Private Event Start_Minute_Changed(ByVal xOldValue As Object)
    Private Event Start_Hour_Changed(ByVal xOldValue As Object)
    Private Event Stop_Minute_Changed(ByVal xOldValue As Object)
    Private Event Stop_Hour_Changed(ByVal xOldValue As Object)
    Private Event Interval_Changed(ByVal xOldValue As Object)
    Private Event Average_Changed(ByVal xOldValue As Object)
#End Region
#Region "Constructores"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Passes the row to the base class; ByRef has no effect here because the parameter is only
    ''' read.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.New()
        MyBase.SourceRow = xdr
    End Sub

#End Region
End Class 'bcUpload_ITV
