' Exposes one data row's calibration-style values as typed properties: four Zero and four Span
' singles plus an NTP server string, each mapped to the column of the same name. Every getter
' turns a database null into a default instead of returning DBNull, and every setter writes
' straight into the row and then raises a change event carrying the column's previous content. No
' state is cached, so the row is the single source of truth and edits show up at once in any table
' holding it. The base cNStepEntity supplies the row field used throughout.
Imports MELVANEX
Public Class bcAICalInfo
    Inherits cNStepEntity
    ''' <summary>
    ''' Assigns no row, so a source row must be supplied through SourceRow before any property is
    ''' read or written.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Wraps an existing row; the properties then read and write that row's columns directly.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        SourceRow = xdr
    End Sub
    Public Property Zero1_1 As Single
        Get
            ' Returning Nothing from a Single property yields 0, so a null column and a stored 0
            ' both read back as 0; callers needing to tell them apart must check the row itself.
            If mdrSource.IsNull("Zero1_1") Then
                Return Nothing
            Else
                Return mdrSource("Zero1_1")
            End If
        End Get
        Set(value As Single)
            ' The old value is captured before the write so the event can report it; for a
            ' previously empty column this is DBNull.Value, not 0.
            Dim xOldValue As Object = mdrSource("Zero1_1")
            ' The column name must exist in the row's table, otherwise the DataRow indexer throws
            ' an ArgumentException here.
            mdrSource("Zero1_1") = value
            RaiseEvent Zero1_1_Changed(xOldValue)
        End Set
    End Property
    Public Property Zero1_2 As Single
        Get
            If mdrSource.IsNull("Zero1_2") Then
                Return Nothing
            Else
                Return mdrSource("Zero1_2")
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Zero1_2")
            mdrSource("Zero1_2") = value
            RaiseEvent Zero1_2_Changed(xOldValue)
        End Set
    End Property
    Public Property Zero1_3 As Single
        Get
            If mdrSource.IsNull("Zero1_3") Then
                Return Nothing
            Else
                Return mdrSource("Zero1_3")
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Zero1_3")
            mdrSource("Zero1_3") = value
            RaiseEvent Zero1_3_Changed(xOldValue)
        End Set
    End Property
    Public Property Zero1_4 As Single
        Get
            If mdrSource.IsNull("Zero1_4") Then
                Return Nothing
            Else
                Return mdrSource("Zero1_4")
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Zero1_4")
            mdrSource("Zero1_4") = value
            RaiseEvent Zero1_4_Changed(xOldValue)
        End Set
    End Property
    ''' <summary>
    ''' Span properties follow the same null-to-zero read and capture-then-write pattern as the Zero
    ''' ones.
    ''' </summary>
    Public Property Span1_1 As Single
        Get
            If mdrSource.IsNull("Span1_1") Then
                Return Nothing
            Else
                Return mdrSource("Span1_1")
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Span1_1")
            mdrSource("Span1_1") = value
            RaiseEvent Span1_1_Changed(xOldValue)
        End Set
    End Property
    Public Property Span1_2 As Single
        Get
            If mdrSource.IsNull("Span1_2") Then
                Return Nothing
            Else
                Return mdrSource("Span1_2")
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Span1_2")
            mdrSource("Span1_2") = value
            RaiseEvent Span1_2_Changed(xOldValue)
        End Set
    End Property
    Public Property Span1_3 As Single
        Get
            If mdrSource.IsNull("Span1_3") Then
                Return Nothing
            Else
                Return mdrSource("Span1_3")
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Span1_3")
            mdrSource("Span1_3") = value
            RaiseEvent Span1_3_Changed(xOldValue)
        End Set
    End Property
    Public Property Span1_4 As Single
        Get
            If mdrSource.IsNull("Span1_4") Then
                Return Nothing
            Else
                Return mdrSource("Span1_4")
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Span1_4")
            mdrSource("Span1_4") = value
            RaiseEvent Span1_4_Changed(xOldValue)
        End Set
    End Property
    Public Property NTP_Server As String
        Get
            ' A null server column reads as an empty string rather than Nothing.
            If mdrSource.IsNull("NTP_Server") Then
                Return ""
            Else
                Return mdrSource("NTP_Server")
            End If
        End Get
        Set(value As String)
            Dim xOldValue As Object = mdrSource("NTP_Server")
            mdrSource("NTP_Server") = value
            RaiseEvent NTP_Server_Changed(xOldValue)
        End Set
    End Property
    ''' <summary>
    ''' Declared Private, so only code inside this class can attach handlers to these events.
    ''' </summary>
    Private Event Zero1_1_Changed(xOldValue As Object)
    Private Event Zero1_2_Changed(xOldValue As Object)
    Private Event Zero1_3_Changed(xOldValue As Object)
    Private Event Zero1_4_Changed(xOldValue As Object)
    Private Event Span1_1_Changed(xOldValue As Object)
    Private Event Span1_2_Changed(xOldValue As Object)
    Private Event Span1_3_Changed(xOldValue As Object)
    Private Event Span1_4_Changed(xOldValue As Object)
    Private Event NTP_Server_Changed(xOldValue As Object)
End Class
