' Exposes five fields of a bound DataRow as typed properties: four Int16 values and one UInt32.
' Each getter reads the column directly and substitutes 0 when it holds DBNull. Each setter
' overwrites the column and then raises a per-property event that carries the value it replaced.
' The row-taking constructor hands the row to the base class through SourceRow, and every property
' works against the base's mdrSource row.
Imports MELVANEX.mdlFunctions

Public Class bcUploadCtrl
    Inherits MELVANEX.cNStepEntity

    Public Property Upload_Mode() As Int16
        Get
            ' A DBNull column reads as 0, so callers cannot tell an unset value from a stored
            ' zero.
            If mdrSource.IsNull("Upload_Mode") Then
                Return 0
            Else
                ' DirectCast only unboxes an exact Int16, so a column holding any other numeric
                ' type (for example Int32) throws InvalidCastException here rather than
                ' converting.
                Return DirectCast(mdrSource("Upload_Mode"), Int16)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object
            ' The previous content is captured before the overwrite so the event can report it;
            ' for a previously null column the event receives DBNull.Value, and the event fires
            ' even when the new value equals the old one.
            xOldValue = mdrSource("Upload_Mode")
            mdrSource("Upload_Mode") = Value
            RaiseEvent Upload_Mode_Changed(xOldValue)
        End Set
    End Property
    Public Property Upload_Day_Week() As Int16
        Get
            If mdrSource.IsNull("Upload_Day_Week") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Upload_Day_Week"), Int16)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource("Upload_Day_Week")
            mdrSource("Upload_Day_Week") = Value
            RaiseEvent Upload_Day_Week_Changed(xOldValue)
        End Set
    End Property
    Public Property Upload_Total() As Int16
        Get
            If mdrSource.IsNull("Upload_Total") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Upload_Total"), Int16)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource("Upload_Total")
            mdrSource("Upload_Total") = Value
            RaiseEvent Upload_Total_Changed(xOldValue)
        End Set
    End Property
    Public Property Upload_Reserved1() As Int16
        Get
            If mdrSource.IsNull("Upload_Reserved1") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Upload_Reserved1"), Int16)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource("Upload_Reserved1")
            mdrSource("Upload_Reserved1") = Value
            RaiseEvent Upload_Reserved1_Changed(xOldValue)
        End Set
    End Property
    Public Property Upload_Hour_Day() As UInt32
        Get
            If mdrSource.IsNull("Upload_Hour_Day") Then
                Return 0
            Else
                ' Unlike the Int16 getters, CType converts rather than unboxes, so an Int32 column
                ' holding 5 yields 5, while a negative stored value fails with an overflow instead
                ' of wrapping.
                Return CType(mdrSource("Upload_Hour_Day"), UInt32)
            End If
        End Get
        Set(ByVal Value As UInt32)
            Dim xOldValue As Object
            xOldValue = mdrSource("Upload_Hour_Day")
            mdrSource("Upload_Hour_Day") = Value
            RaiseEvent Upload_Hour_Day_Changed(xOldValue)
        End Set
    End Property

#Region "Interface de Eventos - Upload_Ctrl"
    ''' <summary>
    ''' These events are Private, so only code inside this class can attach handlers to them.
    ''' </summary>
    Private Event Upload_Mode_Changed(ByVal xOldValue As Object)
    Private Event Upload_Day_Week_Changed(ByVal xOldValue As Object)
    Private Event Upload_Total_Changed(ByVal xOldValue As Object)
    Private Event Upload_Reserved1_Changed(ByVal xOldValue As Object)
    Private Event Upload_Hour_Day_Changed(ByVal xOldValue As Object)
#End Region
#Region "Constructores"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The row is only read from the parameter, so ByRef leaves the caller's variable untouched.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.New()
        MyBase.SourceRow = xdr
    End Sub

#End Region
End Class 'bcUpload_Ctrl
