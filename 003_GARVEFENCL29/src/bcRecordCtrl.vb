' Wraps a single DataRow as typed Short and UInteger properties, with its entity plumbing
' inherited from cNStepEntity. The row comes in through the constructor that assigns SourceRow,
' and every property reads and writes the mdrSource field directly. That means the row must be
' attached before any property is touched. Getters map a database null to 0, and setters store the
' new value and then raise a matching private change event carrying the previous cell content.
Imports MELVANEX


Public Class bcRecordCtrl
    Inherits cNStepEntity

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Assigns the row through SourceRow; VB still runs the parameterless base constructor
    ''' implicitly before this line.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        Me.SourceRow = xdr
    End Sub
#End Region

#Region "Properties"
    Public Property Record_Mode() As Short
        Get
            ' A null cell yields Nothing, which for Short is 0, so a stored 0 and a missing value
            ' read back the same.
            If mdrSource.IsNull("Record_Mode") Then
                Record_Mode = Nothing
            Else
                ' DirectCast only unboxes an exact Short, so a column holding, for example, an
                ' Int32 throws InvalidCastException here instead of converting.
                Record_Mode = DirectCast(mdrSource("Record_Mode"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            ' The old value is captured before the write so the event receives the prior content,
            ' which is DBNull.Value when the cell was empty.
            Dim mOldValue = mdrSource("Record_Mode")
            mdrSource("Record_Mode") = Value
            RaiseEvent Record_Mode_Changed(mOldValue)
        End Set
    End Property

    Public Property Record_Day_Week() As Short
        Get
            If mdrSource.IsNull("Record_Day_Week") Then
                Record_Day_Week = Nothing
            Else
                Record_Day_Week = DirectCast(mdrSource("Record_Day_Week"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim mOldValue = mdrSource("Record_Day_Week")
            mdrSource("Record_Day_Week") = Value
            RaiseEvent Record_Day_Week_Changed(mOldValue)
        End Set
    End Property

    Public Property Record_Total() As Short
        Get
            If mdrSource.IsNull("Record_Total") Then
                Record_Total = Nothing
            Else
                Record_Total = DirectCast(mdrSource("Record_Total"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim mOldValue = mdrSource("Record_Total")
            mdrSource("Record_Total") = Value
            RaiseEvent Record_Total_Changed(mOldValue)
        End Set
    End Property

    Public Property Record_Reserved1() As Short
        Get
            If mdrSource.IsNull("Record_Reserved1") Then
                Record_Reserved1 = Nothing
            Else
                Record_Reserved1 = DirectCast(mdrSource("Record_Reserved1"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim mOldValue = mdrSource("Record_Reserved1")
            mdrSource("Record_Reserved1") = Value
            RaiseEvent Record_Reserved1_Changed(mOldValue)
        End Set
    End Property

    Public Property Record_Hour_Day() As UInteger
        Get
            If mdrSource.IsNull("Record_Hour_Day") Then
                Record_Hour_Day = Nothing
            Else
                ' Unlike the Short getters, this uses a late-bound conversion, so any numeric
                ' column type is accepted, but a negative value such as -1 raises
                ' OverflowException.
                Record_Hour_Day = mdrSource("Record_Hour_Day")
            End If
        End Get
        Set(ByVal Value As UInteger)
            Dim mOldValue = mdrSource("Record_Hour_Day")
            mdrSource("Record_Hour_Day") = Value
            RaiseEvent Record_Hour_Day_Changed(mOldValue)
        End Set
    End Property


#End Region


#Region "Private methods"

#End Region

#Region "Public Methods"

#End Region

#Region "Events"

    ''' <summary>
    ''' Each event passes the previous cell value as Object because it may be DBNull rather than a
    ''' number.
    ''' </summary>
    Private Event Record_Mode_Changed(ByVal xOldValue As Object)

    Private Event Record_Day_Week_Changed(ByVal xOldValue As Object)

    Private Event Record_Total_Changed(ByVal xOldValue As Object)

    Private Event Record_Reserved1_Changed(ByVal xOldValue As Object)

    Private Event Record_Hour_Day_Changed(ByVal xOldValue As Object)

#End Region
End Class
