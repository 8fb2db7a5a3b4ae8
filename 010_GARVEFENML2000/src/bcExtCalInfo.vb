' Bound Classes using the WISCONDOM15 DataObjectTemplates
Imports System.Data
Imports System.Data.SqlClient
Imports GARVEFEN.DB.DROOT


Public Class bcExtCalInfo
    Inherits MELVANEX.cNStepEntity

    ' these Sub New needed for inheritance
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the given row as SourceRow. The properties below all read and write mdrSource, so a
    ''' row must be in place before any of them is used.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.New()
        Me.SourceRow = xdr
    End Sub

    'These properties provide safe value access to the underlying 
    'data row...you can always access them directly if you 
    ' need field values of the wrong type.

    Public Property Reg_name() As String
        Get
            ' A DBNull field reads as an empty string, so callers cannot tell a null name from a
            ' blank one.
            If mdrSource.IsNull("Reg_name") Then Return ""
            ' DirectCast only unboxes a value that is exactly a String. Any other stored type
            ' throws InvalidCastException instead of being converted.
            Return DirectCast(mdrSource("Reg_name"), String)
        End Get
        Set(ByVal Value As String)
            ' The old value is read before the write so the change event can carry it. If the
            ' field was null, it is DBNull.Value.
            Dim xoldvalue As Object = mdrSource("Reg_name")
            mdrSource("Reg_name") = Value
            RaiseEvent Reg_name_Changed(xoldvalue)
        End Set
    End Property

    Public Property Current_Execute() As Single
        Get
            ' A null field reads as 0, so a stored zero and a missing value look the same to
            ' callers.
            If mdrSource.IsNull("Current_Execute") Then Return 0
            ' DirectCast unboxes only a Single. If the column held, for example, a Double 1.5,
            ' this line would throw rather than convert.
            Return DirectCast(mdrSource("Current_Execute"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldvalue As Object = mdrSource("Current_Execute")
            mdrSource("Current_Execute") = Value
            RaiseEvent Current_Execute_Changed(xoldvalue)
        End Set
    End Property

    Public Property Resistor_Offset() As Single
        Get
            If mdrSource.IsNull("Resistor_Offset") Then Return 0
            Return DirectCast(mdrSource("Resistor_Offset"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldvalue As Object = mdrSource("Resistor_Offset")
            mdrSource("Resistor_Offset") = Value
            RaiseEvent Resistor_Offset_Changed(xoldvalue)
        End Set
    End Property

    Public Property Zero() As Single
        Get
            ' Zero and Span keep the same rules: null reads as 0, and only a stored Single is
            ' accepted.
            If mdrSource.IsNull("Zero") Then Return 0
            Return DirectCast(mdrSource("Zero"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldvalue As Object = mdrSource("Zero")
            mdrSource("Zero") = Value
            RaiseEvent Zero_Changed(xoldvalue)
        End Set
    End Property

    Public Property Span() As Single
        Get
            If mdrSource.IsNull("Span") Then Return 0
            Return DirectCast(mdrSource("Span"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldvalue As Object = mdrSource("Span")
            mdrSource("Span") = Value
            RaiseEvent Span_Changed(xoldvalue)
        End Set
    End Property


    ''' <summary>
    ''' These events are Private, so only code inside this class can handle them. Each one receives
    ''' the field's value from before the assignment.
    ''' </summary>
    Private Event Reg_name_Changed(ByVal xOldValue As Object)
    Private Event Current_Execute_Changed(ByVal xOldValue As Object)
    Private Event Resistor_Offset_Changed(ByVal xOldValue As Object)
    Private Event Zero_Changed(ByVal xOldValue As Object)
    Private Event Span_Changed(ByVal xOldValue As Object)


End Class
