' Exposes the columns of one data row as typed properties, each reading and writing the column of
' the same name on the inherited mdrSource row. Getters turn a database null into an empty string
' for text columns or zero for numeric ones, so callers never receive DBNull. Each setter saves
' the column's previous value, stores the new one, then raises a matching private event carrying
' the previous value. A row must be in place before any property is used, because every accessor
' indexes mdrSource directly.
Imports MELVANEX
Imports VB = Microsoft.VisualBasic

Public Class bcDigitalInfo
    Inherits MELVANEX.cNStepEntity

#Region " Constructor"
    ''' <summary>
    ''' Assigns no row, so a row has to be supplied through the inherited SourceRow before any
    ''' property is read or written.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByRef xdr As DataRow)
        ' The accessors never use xdr directly; they reach the row only through the inherited
        ' SourceRow and mdrSource members.
        SourceRow = xdr
    End Sub
#End Region

#Region " Attributes "
    '****
    Public Property Reg_name() As String
        Get
            ' The null check comes first because DBNull cannot be converted to String. A null
            ' reads as "", the same as a stored empty string, so writing the value back stores ""
            ' instead of the null.
            If mdrSource.IsNull("Reg_name") Then
                Reg_name = ""
            Else
                Reg_name = mdrSource("Reg_name")
            End If
        End Get
        Set(ByVal Value As String)
            Dim oValue As Object
            ' The old value is read before the write so the event gets the prior content. It may
            ' be DBNull.Value, which is why the event argument is typed Object.
            oValue = mdrSource("Reg_name")
            mdrSource("Reg_name") = Value
            RaiseEvent Reg_name_Changed(oValue)
        End Set
    End Property
    ''' <summary>
    ''' Declared Private, so only code inside this class can handle it.
    ''' </summary>
    Private Event Reg_name_Changed(ByVal xOldValue As Object)
    '****
    Public Property Name() As String
        Get
            If mdrSource.IsNull("Name") Then
                Name = ""
            Else
                Name = mdrSource("Name")
            End If
        End Get
        Set(ByVal Value As String)
            Dim oValue As Object
            oValue = mdrSource("Name")
            mdrSource("Name") = Value
            RaiseEvent Name_Changed(oValue)
        End Set
    End Property
    Private Event Name_Changed(ByVal xOldValue As Object)
    '****
    Public Property Unit() As String
        Get
            If mdrSource.IsNull("Unit") Then
                Unit = ""
            Else
                Unit = mdrSource("Unit")
            End If
        End Get
        Set(ByVal Value As String)
            Dim oValue As Object
            oValue = mdrSource("Unit")
            mdrSource("Unit") = Value
            RaiseEvent Unit_Changed(oValue)
        End Set
    End Property
    Private Event Unit_Changed(ByVal xOldValue As Object)
    '****
    Public Property Point() As Short
        Get
            If mdrSource.IsNull("Point") Then
                Point = 0
            Else
                ' The stored value is converted implicitly to Short. For example, 300 returns 300,
                ' 2.5 rounds to 2, and 40000 raises an OverflowException.
                Point = mdrSource("Point")
            End If
        End Get
        Set(ByVal Value As Short)
            Dim oValue As Object
            oValue = mdrSource("Point")
            mdrSource("Point") = Value
            RaiseEvent Point_Changed(oValue)
        End Set
    End Property
    Private Event Point_Changed(ByVal xOldValue As Object)
    '****
    Public Property Type() As Short
        Get
            If mdrSource.IsNull("Type") Then
                Type = 0
            Else
                Type = mdrSource("Type")
            End If
        End Get
        Set(ByVal Value As Short)
            Dim oValue As Object
            oValue = mdrSource("Type")
            mdrSource("Type") = Value
            RaiseEvent Type_Changed(oValue)
        End Set
    End Property
    Private Event Type_Changed(ByVal xOldValue As Object)
    '****
    Public Property Control() As Short
        Get
            If mdrSource.IsNull("Control") Then
                Control = 0
            Else
                Control = mdrSource("Control")
            End If
        End Get
        Set(ByVal Value As Short)
            Dim oValue As Object
            oValue = mdrSource("Control")
            mdrSource("Control") = Value
            RaiseEvent Control_Changed(oValue)
        End Set
    End Property
    Private Event Control_Changed(ByVal xOldValue As Object)
    '****
    Public Property Reserved1() As Short
        Get
            If mdrSource.IsNull("Reserved1") Then
                Reserved1 = 0
            Else
                Reserved1 = mdrSource("Reserved1")
            End If
        End Get
        Set(ByVal Value As Short)
            Dim oValue As Object
            oValue = mdrSource("Reserved1")
            mdrSource("Reserved1") = Value
            RaiseEvent Reserved1_Changed(oValue)
        End Set
    End Property
    Private Event Reserved1_Changed(ByVal xOldValue As Object)
    '****
    Public Property Multiply() As Single
        Get
            If mdrSource.IsNull("Multiply") Then
                Multiply = 0
            Else
                ' A null Multiply reads as 0, the same as a stored 0, so this property cannot tell
                ' the two apart.
                Multiply = mdrSource("Multiply")
            End If
        End Get
        Set(ByVal Value As Single)
            Dim oValue As Object
            oValue = mdrSource("Multiply")
            ' Writing to the DataRow fires the table's ColumnChanging and ColumnChanged events
            ' before this class raises its own event.
            mdrSource("Multiply") = Value
            RaiseEvent Multiply_Changed(oValue)
        End Set
    End Property
    Private Event Multiply_Changed(ByVal xOldValue As Object)
    '****
    Public Property Message_On() As String
        Get
            If mdrSource.IsNull("Message_On") Then
                Message_On = ""
            Else
                Message_On = mdrSource("Message_On")
            End If
        End Get
        Set(ByVal Value As String)
            Dim oValue As Object
            oValue = mdrSource("Message_On")
            mdrSource("Message_On") = Value
            RaiseEvent Message_On_Changed(oValue)
        End Set
    End Property
    Private Event Message_On_Changed(ByVal xOldValue As Object)
    '****
    Public Property Message_Off() As String
        Get
            If mdrSource.IsNull("Message_Off") Then
                Message_Off = ""
            Else
                Message_Off = mdrSource("Message_Off")
            End If
        End Get
        Set(ByVal Value As String)
            Dim oValue As Object
            oValue = mdrSource("Message_Off")
            mdrSource("Message_Off") = Value
            RaiseEvent Message_Off_Changed(oValue)
        End Set
    End Property
    Private Event Message_Off_Changed(ByVal xOldValue As Object)
    '****
    Public Property Reserved2() As Short
        Get
            If mdrSource.IsNull("Reserved2") Then
                Reserved2 = 0
            Else
                Reserved2 = mdrSource("Reserved2")
            End If
        End Get
        Set(ByVal Value As Short)
            Dim oValue As Object
            oValue = mdrSource("Reserved2")
            mdrSource("Reserved2") = Value
            ' The event is raised only after the row has accepted the value. If the assignment
            ' throws, for example on a read-only column, no event is raised and the old value
            ' stays in the row.
            RaiseEvent Reserved2_Changed(oValue)
        End Set
    End Property
    Private Event Reserved2_Changed(ByVal xOldValue As Object)
#End Region

End Class
