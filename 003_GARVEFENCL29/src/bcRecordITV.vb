' Exposes one DataRow as a typed record with a name, start and stop hour and minute fields, and
' two unsigned counts, on top of cNStepEntity. Rows arrive through the constructor that assigns
' SourceRow, and all properties go straight to the mdrSource field, so reading or writing before a
' row is attached fails. Null cells read as an empty string or 0 rather than Nothing. Each setter
' writes the new value, then raises a private change event with the value it replaced.
Imports MELVANEX


Public Class bcRecordITV
    Inherits cNStepEntity

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Hands the row to SourceRow after the base constructor has run implicitly.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        Me.SourceRow = xdr
    End Sub
#End Region

#Region "Properties"
    Public Property Reg_name() As String
        Get
            If mdrSource.IsNull("Reg_name") Then
                ' A null name becomes an empty string, so callers never receive Nothing, but an
                ' empty stored name and a missing one look identical.
                Reg_name = ""
            Else
                Reg_name = DirectCast(mdrSource("Reg_name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim mOldValue = mdrSource("Reg_name")
            mdrSource("Reg_name") = Value
            RaiseEvent Reg_name_Changed(mOldValue)
        End Set
    End Property

    Public Property Start_Minute() As Short
        Get
            ' Null reads as 0, so a stored start value of 0 cannot be told apart from an unset
            ' one.
            If mdrSource.IsNull("Start_Minute") Then
                Start_Minute = Nothing
            Else
                ' DirectCast requires the boxed value to be exactly Short; a wider integer column
                ' type throws InvalidCastException.
                Start_Minute = DirectCast(mdrSource("Start_Minute"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            ' Reading the old value first lets the event report what was overwritten, DBNull.Value
            ' included.
            Dim mOldValue = mdrSource("Start_Minute")
            mdrSource("Start_Minute") = Value
            RaiseEvent Start_Minute_Changed(mOldValue)
        End Set
    End Property

    Public Property Start_Hour() As Short
        Get
            If mdrSource.IsNull("Start_Hour") Then
                Start_Hour = Nothing
            Else
                Start_Hour = DirectCast(mdrSource("Start_Hour"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim mOldValue = mdrSource("Start_Hour")
            mdrSource("Start_Hour") = Value
            RaiseEvent Start_Hour_Changed(mOldValue)
        End Set
    End Property

    Public Property Stop_Minute() As Short
        Get
            If mdrSource.IsNull("Stop_Minute") Then
                Stop_Minute = Nothing
            Else
                Stop_Minute = DirectCast(mdrSource("Stop_Minute"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim mOldValue = mdrSource("Stop_Minute")
            mdrSource("Stop_Minute") = Value
            RaiseEvent Stop_Minute_Changed(mOldValue)
        End Set
    End Property

    Public Property Stop_Hour() As Short
        Get
            If mdrSource.IsNull("Stop_Hour") Then
                Stop_Hour = Nothing
            Else
                Stop_Hour = DirectCast(mdrSource("Stop_Hour"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim mOldValue = mdrSource("Stop_Hour")
            mdrSource("Stop_Hour") = Value
            RaiseEvent Stop_Hour_Changed(mOldValue)
        End Set
    End Property

    Public Property Interval() As UShort
        Get
            If mdrSource.IsNull("Interval") Then
                Interval = Nothing
            Else
                ' Late-bound conversion to UShort accepts any numeric column type: 300 converts,
                ' but -1 or 70000 throw OverflowException.
                Interval = mdrSource("Interval")
            End If
        End Get
        Set(ByVal Value As UShort)
            Dim mOldValue = mdrSource("Interval")
            ' The DataRow converts the boxed UShort to the column's DataType on assignment and
            ' throws if it cannot.
            mdrSource("Interval") = Value
            RaiseEvent Interval_Changed(mOldValue)
        End Set
    End Property

    Public Property Average() As UShort
        Get
            If mdrSource.IsNull("Average") Then
                Average = Nothing
            Else
                Average = mdrSource("Average")
            End If
        End Get
        Set(ByVal Value As UShort)
            Dim mOldValue = mdrSource("Average")
            mdrSource("Average") = Value
            RaiseEvent Average_Changed(mOldValue)
        End Set
    End Property

#End Region


#Region "Private methods"

#End Region

#Region "Public Methods"

#End Region

#Region "Events"

    ''' <summary>
    ''' All change events are Private and carry the replaced cell value as Object, since it may be
    ''' DBNull.
    ''' </summary>
    Private Event Reg_name_Changed(ByVal xOldValue As Object)

    Private Event Start_Minute_Changed(ByVal xOldValue As Object)

    Private Event Start_Hour_Changed(ByVal xOldValue As Object)

    Private Event Stop_Minute_Changed(ByVal xOldValue As Object)

    Private Event Stop_Hour_Changed(ByVal xOldValue As Object)

    Private Event Interval_Changed(ByVal xOldValue As Object)

    Private Event Average_Changed(ByVal xOldValue As Object)

#End Region

End Class
