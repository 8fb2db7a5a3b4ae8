' Bound Classes using the WISCONDOM15 DataObjectTemplates
Imports System.Data
Imports System.Data.SqlClient
Imports GARVEFEN.DB.DROOT


Public Class bcUploadCtrl
    Inherits MELVANEX.cNStepEntity

    ' these Sub New needed for inheritance
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the given row as SourceRow. Every property below works on mdrSource, so a row must
    ''' be attached before any of them is read or set.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.New()
        Me.SourceRow = xdr
    End Sub

    'These properties provide safe value access to the underlying 
    'data row...you can always access them directly if you 
    ' need field values of the wrong type.

    Public Property Upload_Mode() As Int16
        Get
            ' A null field reads as 0, which callers cannot tell apart from a stored 0.
            If mdrSource.IsNull("Upload_Mode") Then Return 0
            ' DirectCast requires the boxed value to be exactly Int16. For example, an Int32
            ' holding 3 would throw InvalidCastException here.
            Return DirectCast(mdrSource("Upload_Mode"), Int16)
        End Get
        Set(ByVal Value As Int16)
            ' The previous value, possibly DBNull.Value, is captured before the write so the event
            ' can report it.
            Dim xoldvalue As Object = mdrSource("Upload_Mode")
            mdrSource("Upload_Mode") = Value
            RaiseEvent Upload_Mode_Changed(xoldvalue)
        End Set
    End Property

    Public Property Upload_Day_Week() As Int16
        Get
            If mdrSource.IsNull("Upload_Day_Week") Then Return 0
            Return DirectCast(mdrSource("Upload_Day_Week"), Int16)
        End Get
        Set(ByVal Value As Int16)
            Dim xoldvalue As Object = mdrSource("Upload_Day_Week")
            mdrSource("Upload_Day_Week") = Value
            RaiseEvent Upload_Day_Week_Changed(xoldvalue)
        End Set
    End Property

    Public Property Upload_Total() As Int16
        Get
            If mdrSource.IsNull("Upload_Total") Then Return 0
            Return DirectCast(mdrSource("Upload_Total"), Int16)
        End Get
        Set(ByVal Value As Int16)
            Dim xoldvalue As Object = mdrSource("Upload_Total")
            mdrSource("Upload_Total") = Value
            RaiseEvent Upload_Total_Changed(xoldvalue)
        End Set
    End Property

    Public Property Upload_Reserved1() As Int16
        Get
            If mdrSource.IsNull("Upload_Reserved1") Then Return 0
            Return DirectCast(mdrSource("Upload_Reserved1"), Int16)
        End Get
        Set(ByVal Value As Int16)
            Dim xoldvalue As Object = mdrSource("Upload_Reserved1")
            mdrSource("Upload_Reserved1") = Value
            RaiseEvent Upload_Reserved1_Changed(xoldvalue)
        End Set
    End Property

    ''' <summary>
    ''' A null field reads as 0, so a missing hour value and a stored 0 look alike.
    ''' </summary>
    Public Property Upload_Hour_Day() As UInt32
        Get
            If mdrSource.IsNull("Upload_Hour_Day") Then Return 0
            ' This getter converts with CUInt rather than DirectCast, so any numeric stored type
            ' is accepted. An Int32 of 7 returns 7, a Double of 2.5 rounds to 2 by banker's
            ' rounding, and a negative value such as -1 throws OverflowException.
            Return CUInt(mdrSource("Upload_Hour_Day"))
        End Get
        Set(ByVal Value As UInt32)
            Dim xoldvalue As Object = mdrSource("Upload_Hour_Day")
            ' The boxed UInt32 is handed to the row as is. The old value was read first so the
            ' event below can pass it on.
            mdrSource("Upload_Hour_Day") = Value
            RaiseEvent Upload_Hour_Day_Changed(xoldvalue)
        End Set
    End Property

    ''' <summary>
    ''' These events are Private, so only handlers inside this class can receive them. Each handler
    ''' gets the value that was in the field before the setter ran.
    ''' </summary>
    Private Event Upload_Mode_Changed(ByVal xOldValue As Object)
    Private Event Upload_Day_Week_Changed(ByVal xOldValue As Object)
    Private Event Upload_Total_Changed(ByVal xOldValue As Object)
    Private Event Upload_Reserved1_Changed(ByVal xOldValue As Object)
    Private Event Upload_Hour_Day_Changed(ByVal xOldValue As Object)


End Class
