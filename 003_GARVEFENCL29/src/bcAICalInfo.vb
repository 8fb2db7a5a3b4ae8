' Wraps one DataRow as a typed record of eight Single values, four Zero and four Span, plus one
' server name string. Each property reads and writes the column of the same name in mdrSource, the
' row held through the base entity. The row is the only storage, so any other holder of that row
' sees writes at once. Reads turn a null cell into 0 or an empty string. Writes capture the
' previous cell value and raise that column's changed event with it.
Imports System.Math
Public Class bcAICalInfo
    Inherits MELVANEX.cNStepEntity
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Hands the given row to the base's SourceRow property, while the parameterless constructor
    ''' assigns no row at all.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        Me.SourceRow = xdr
    End Sub
#Region "Defined Properties"

    ''' <summary>
    ''' All eight Single getters follow this pattern. IsNull is checked first because DirectCast on
    ''' DBNull would throw. DirectCast also requires the boxed cell value to be exactly Single, so a
    ''' Double stored in the column raises InvalidCastException instead of converting. For example,
    ''' a null cell returns 0 and a cell holding 1.5F returns 1.5.
    ''' </summary>
    Public Property Zero1_1() As Single
        Get
            If mdrSource.IsNull("Zero1_1") Then Return 0
            Return DirectCast(mdrSource("Zero1_1"), Single)
        End Get
        Set(ByVal Value As Single)
            ' The old value is read before the assignment and kept as Object so that a DBNull can
            ' pass through unchanged. Swapping these two steps would give the event the new value
            ' instead.
            Dim xOldValue As Object = mdrSource("Zero1_1")
            mdrSource("Zero1_1") = Value
            RaiseEvent Zero1_1_Changed(xOldValue)
        End Set
    End Property
    Public Property Zero1_2() As Single
        Get
            If mdrSource.IsNull("Zero1_2") Then Return 0
            Return DirectCast(mdrSource("Zero1_2"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Zero1_2")
            mdrSource("Zero1_2") = Value
            RaiseEvent Zero1_2_Changed(xOldValue)
        End Set
    End Property
    Public Property Zero1_3() As Single
        Get
            If mdrSource.IsNull("Zero1_3") Then Return 0
            Return DirectCast(mdrSource("Zero1_3"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Zero1_3")
            mdrSource("Zero1_3") = Value
            RaiseEvent Zero1_3_Changed(xOldValue)
        End Set
    End Property
    Public Property Zero1_4() As Single
        Get
            If mdrSource.IsNull("Zero1_4") Then Return 0
            Return DirectCast(mdrSource("Zero1_4"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Zero1_4")
            mdrSource("Zero1_4") = Value
            RaiseEvent Zero1_4_Changed(xOldValue)
        End Set
    End Property
    Public Property Span1_1() As Single
        Get
            If mdrSource.IsNull("Span1_1") Then Return 0
            Return DirectCast(mdrSource("Span1_1"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Span1_1")
            mdrSource("Span1_1") = Value
            RaiseEvent Span1_1_Changed(xOldValue)
        End Set
    End Property
    Public Property Span1_2() As Single
        Get
            If mdrSource.IsNull("Span1_2") Then Return 0
            Return DirectCast(mdrSource("Span1_2"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Span1_2")
            mdrSource("Span1_2") = Value
            RaiseEvent Span1_2_Changed(xOldValue)
        End Set
    End Property
    Public Property Span1_3() As Single
        Get
            If mdrSource.IsNull("Span1_3") Then Return 0
            Return DirectCast(mdrSource("Span1_3"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Span1_3")
            mdrSource("Span1_3") = Value
            RaiseEvent Span1_3_Changed(xOldValue)
        End Set
    End Property
    Public Property Span1_4() As Single
        Get
            If mdrSource.IsNull("Span1_4") Then Return 0
            Return DirectCast(mdrSource("Span1_4"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Span1_4")
            mdrSource("Span1_4") = Value
            RaiseEvent Span1_4_Changed(xOldValue)
        End Set
    End Property
    ''' <summary>
    ''' A null cell reads as an empty string rather than failing the String cast, so callers can
    ''' treat "no server set" and "" the same way.
    ''' </summary>
    Public Property NTP_Server() As String
        Get
            If mdrSource.IsNull("NTP_Server") Then Return ""
            Return DirectCast(mdrSource("NTP_Server"), String)
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object = mdrSource("NTP_Server")
            mdrSource("NTP_Server") = Value
            RaiseEvent NTP_Server_Changed(xOldValue)
        End Set
    End Property
#End Region

#Region "Defined Events"

    ''' <summary>
    ''' Each event carries only the value before the change; a handler reads the new value back
    ''' through the matching property.
    ''' </summary>
    Private Event Zero1_1_Changed(ByVal xOldValue As Object)
    Private Event Zero1_2_Changed(ByVal xOldValue As Object)
    Private Event Zero1_3_Changed(ByVal xOldValue As Object)
    Private Event Zero1_4_Changed(ByVal xOldValue As Object)
    Private Event Span1_1_Changed(ByVal xOldValue As Object)
    Private Event Span1_2_Changed(ByVal xOldValue As Object)
    Private Event Span1_3_Changed(ByVal xOldValue As Object)
    Private Event Span1_4_Changed(ByVal xOldValue As Object)
    Private Event NTP_Server_Changed(ByVal xOldValue As Object)
#End Region

End Class
