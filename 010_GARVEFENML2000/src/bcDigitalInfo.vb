' Presents one data row as a typed record of a digital point: its names, unit, numeric settings
' and on/off messages. Each property reads or writes a named column of the row held in mdrSource,
' which the second constructor supplies through SourceRow. Getters turn a null column into "" for
' text or 0 for numbers. Setters save the column's previous value, store the new one, then raise
' that column's change event with the old value.
Imports MELVANEX

''' <summary>
''' The row storage (mdrSource and SourceRow) comes from cNStepEntity; this class only maps column
''' names to typed properties.
''' </summary>
Public Class bcDigitalInfo
    Inherits cNStepEntity

#Region " EntityDef "


#Region "Reg_name change event"
    ''' <summary>
    ''' The change events are Private, so only code inside this class can attach handlers; each
    ''' receives the column's previous raw value, which may be DBNull.
    ''' </summary>
    Private Event Reg_name_Changed(ByVal xOldValue As Object)
#End Region
#Region "Name change event"
    Private Event Name_Changed(ByVal xOldValue As Object)
#End Region
#Region "Unit change event"
    Private Event Unit_Changed(ByVal xOldValue As Object)
#End Region
#Region "Point change event"
    Private Event Point_Changed(ByVal xOldValue As Object)
#End Region
#Region "Type change event"
    Private Event Type_Changed(ByVal xOldValue As Object)
#End Region
#Region "Control change event"
    Private Event Control_Changed(ByVal xOldValue As Object)
#End Region
#Region "Sum change event"
    Private Event Sum_Changed(ByVal xOldValue As Object)
#End Region
#Region "Multiply change event"
    Private Event Multiply_Changed(ByVal xOldValue As Object)
#End Region
#Region "Message_On change event"
    Private Event Message_On_Changed(ByVal xOldValue As Object)
#End Region
#Region "Message_Off change event"
    Private Event Message_Off_Changed(ByVal xOldValue As Object)
#End Region
#Region "Reserved2 change event"
    Private Event Reserved2_Changed(ByVal xOldValue As Object)
#End Region
#End Region ' EntityDef
#Region "constructors"

    ''' <summary>
    ''' This constructor sets no row itself, so a row must be in place before any property is read
    ''' or written.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByRef xdr As DataRow)
        MyBase.New()
        ' The row is passed to the inherited SourceRow rather than stored here; every property
        ' below goes through mdrSource.
        SourceRow = xdr
    End Sub

#End Region ' constructors
#Region " Property Reg_name As String "
    ''' <summary>
    ''' Text getters return "" for a null column, so callers cannot tell a null from an empty
    ''' string.
    ''' </summary>
    Public Property Reg_name() As String
        Get
            ' This null check must come first, because DirectCast of DBNull to String would throw.
            If mdrSource.IsNull("Reg_name") Then
                Reg_name = ""
            Else
                Reg_name = DirectCast(mdrSource("Reg_name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            ' The old value is read before the overwrite so the event can report what was
            ' replaced.
            Dim xOldValue As Object = mdrSource("Reg_name")
            mdrSource("Reg_name") = Value
            ' The event is raised only after the row is updated, so a handler reading the property
            ' sees the new value.
            RaiseEvent Reg_name_Changed(xOldValue)
        End Set
    End Property
#End Region
#Region " Property Name As String "
    Public Property Name() As String
        Get
            If mdrSource.IsNull("Name") Then
                Name = ""
            Else
                Name = DirectCast(mdrSource("Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object = mdrSource("Name")
            mdrSource("Name") = Value
            RaiseEvent Name_Changed(xOldValue)
        End Set
    End Property
#End Region
#Region " Property Unit As String "
    Public Property Unit() As String
        Get
            If mdrSource.IsNull("Unit") Then
                Unit = ""
            Else
                Unit = DirectCast(mdrSource("Unit"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object = mdrSource("Unit")
            mdrSource("Unit") = Value
            RaiseEvent Unit_Changed(xOldValue)
        End Set
    End Property
#End Region
#Region " Property Point As Short "
    ''' <summary>
    ''' Numeric getters return 0 for a null column, so a stored 0 and a missing value look the same.
    ''' </summary>
    Public Property Point() As Short
        Get
            If mdrSource.IsNull("Point") Then
                Point = 0
            Else
                ' DirectCast requires the boxed value to be exactly a Short. If the column holds
                ' an Integer 5, this line throws InvalidCastException instead of converting the
                ' value.
                Point = DirectCast(mdrSource("Point"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            ' The Short is boxed into the row. The DataRow, not this code, checks it against the
            ' column's declared type.
            Dim xOldValue As Object = mdrSource("Point")
            mdrSource("Point") = Value
            RaiseEvent Point_Changed(xOldValue)
        End Set
    End Property
#End Region
#Region " Property Type As Short "
    ''' <summary>
    ''' Brackets let the property use the keyword Type as its name; callers write obj.Type as usual.
    ''' </summary>
    Public Property [Type]() As Short
        Get
            If mdrSource.IsNull("Type") Then
                [Type] = 0
            Else
                [Type] = DirectCast(mdrSource("Type"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim xOldValue As Object = mdrSource("Type")
            mdrSource("Type") = Value
            RaiseEvent Type_Changed(xOldValue)
        End Set
    End Property
#End Region
#Region " Property Control As Short "
    Public Property Control() As Short
        Get
            If mdrSource.IsNull("Control") Then
                Control = 0
            Else
                Control = DirectCast(mdrSource("Control"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim xOldValue As Object = mdrSource("Control")
            mdrSource("Control") = Value
            RaiseEvent Control_Changed(xOldValue)
        End Set
    End Property
#End Region
#Region " Property Sum As Short "
    Public Property Sum() As Short
        Get
            If mdrSource.IsNull("Sum") Then
                Sum = 0
            Else
                Sum = DirectCast(mdrSource("Sum"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim xOldValue As Object = mdrSource("Sum")
            mdrSource("Sum") = Value
            RaiseEvent Sum_Changed(xOldValue)
        End Set
    End Property
#End Region
#Region " Property Multiply As Single "
    ''' <summary>
    ''' Multiply is the only Single property; a null column reads as 0.0.
    ''' </summary>
    Public Property Multiply() As Single
        Get
            If mdrSource.IsNull("Multiply") Then
                Multiply = 0
            Else
                ' The column must store a Single. A Double value such as 1.5 fails DirectCast here
                ' even though it would fit.
                Multiply = DirectCast(mdrSource("Multiply"), Single)
            End If
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Multiply")
            mdrSource("Multiply") = Value
            RaiseEvent Multiply_Changed(xOldValue)
        End Set
    End Property
#End Region
#Region " Property Message_On As String "
    Public Property Message_On() As String
        Get
            If mdrSource.IsNull("Message_On") Then
                Message_On = ""
            Else
                Message_On = DirectCast(mdrSource("Message_On"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object = mdrSource("Message_On")
            mdrSource("Message_On") = Value
            RaiseEvent Message_On_Changed(xOldValue)
        End Set
    End Property
#End Region
#Region " Property Message_Off As String "
    Public Property Message_Off() As String
        Get
            If mdrSource.IsNull("Message_Off") Then
                Message_Off = ""
            Else
                Message_Off = DirectCast(mdrSource("Message_Off"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object = mdrSource("Message_Off")
            mdrSource("Message_Off") = Value
            RaiseEvent Message_Off_Changed(xOldValue)
        End Set
    End Property
#End Region
#Region " Property Reserved2 As Short "
    ''' <summary>
    ''' Reserved2 follows the same Short pattern, with 0 returned for a null column and a change
    ''' event raised on every set.
    ''' </summary>
    Public Property Reserved2() As Short
        Get
            If mdrSource.IsNull("Reserved2") Then
                Reserved2 = 0
            Else
                Reserved2 = DirectCast(mdrSource("Reserved2"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim xOldValue As Object = mdrSource("Reserved2")
            mdrSource("Reserved2") = Value
            RaiseEvent Reserved2_Changed(xOldValue)
        End Set
    End Property
#End Region
End Class
