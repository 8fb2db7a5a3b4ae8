' Exposes one row of calibration data as typed properties: a register name plus zero and span
' values for four input ranges (0-100 mV, 0-500 mV, 0-1 V, 0-2 V). Every property reads and writes
' the inherited mdrSource row by column name. Getters turn database nulls into defaults. Setters
' capture the previous cell value, write the new one, then raise the matching private change event
' with that old value.
Imports System.Data
Imports MELVANEX

''' <summary>
''' The column names in the properties must match the row's schema exactly. A missing column fails
''' only when that property is first read or written, not at construction.
''' </summary>
Public Class bcCalibrateInfo
    Inherits cNStepEntity
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The row is passed ByRef, but it is only handed to SourceRow and never reassigned here, so
    ''' the caller's variable is left unchanged.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        SourceRow = xdr
    End Sub

    ''' <summary>
    ''' Each event carries the cell's previous contents as Object, because the old value may be
    ''' DBNull rather than a String or Single.
    ''' </summary>
    Private Event Reg_name_Changed(ByVal xOldValue As Object)
    Private Event Zero_0_100_mV_Changed(ByVal xOldValue As Object)
    Private Event Zero_0_500_mV_Changed(ByVal xOldValue As Object)
    Private Event Zero_0_1_Volt_Changed(ByVal xOldValue As Object)
    Private Event Zero_0_2_Volt_Changed(ByVal xOldValue As Object)
    Private Event Span_0_100_mV_Changed(ByVal xOldValue As Object)
    Private Event Span_0_500_mV_Changed(ByVal xOldValue As Object)
    Private Event Span_0_1_Volt_Changed(ByVal xOldValue As Object)
    Private Event Span_0_2_Volt_Changed(ByVal xOldValue As Object)

    ''' <summary>
    ''' A null Reg_name reads back as an empty string, so a missing name and a blank name look the
    ''' same to callers.
    ''' </summary>
    Public Property Reg_name() As String
        Get
            If mdrSource.IsNull("Reg_name") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Reg_name"), String)
            End If
        End Get
        Set(value As String)
            ' The old value is read before the assignment, because once the cell is overwritten
            ' the prior contents are lost.
            Dim xOldValue As Object = mdrSource("Reg_name")
            mdrSource("Reg_name") = value
            RaiseEvent Reg_name_Changed(xOldValue)
        End Set
    End Property

    ''' <summary>
    ''' A null cell reads as 0. For example, a row with no Zero_0_100_mV stored returns 0.0, the
    ''' same as a stored zero.
    ''' </summary>
    Public Property Zero_0_100_mV() As Single
        Get
            If mdrSource.IsNull("Zero_0_100_mV") Then
                Return 0
            Else
                ' DirectCast needs the column to hold a boxed Single exactly. If the column is
                ' typed as Double or Decimal, this throws InvalidCastException instead of
                ' converting.
                Return DirectCast(mdrSource("Zero_0_100_mV"), Single)
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Zero_0_100_mV")
            mdrSource("Zero_0_100_mV") = value
            ' Raised only after the new value is in the row, so a handler reading the property
            ' sees the updated value, with the old one passed in.
            RaiseEvent Zero_0_100_mV_Changed(xOldValue)
        End Set
    End Property

    Public Property Zero_0_500_mV() As Single
        Get
            If mdrSource.IsNull("Zero_0_500_mV") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Zero_0_500_mV"), Single)
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Zero_0_500_mV")
            mdrSource("Zero_0_500_mV") = value
            RaiseEvent Zero_0_500_mV_Changed(xOldValue)
        End Set
    End Property

    Public Property Zero_0_1_Volt() As Single
        Get
            If mdrSource.IsNull("Zero_0_1_Volt") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Zero_0_1_Volt"), Single)
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Zero_0_1_Volt")
            mdrSource("Zero_0_1_Volt") = value
            RaiseEvent Zero_0_1_Volt_Changed(xOldValue)
        End Set
    End Property

    Public Property Zero_0_2_Volt() As Single
        Get
            If mdrSource.IsNull("Zero_0_2_Volt") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Zero_0_2_Volt"), Single)
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Zero_0_2_Volt")
            mdrSource("Zero_0_2_Volt") = value
            RaiseEvent Zero_0_2_Volt_Changed(xOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Span properties follow the same null-to-0 and exact-Single rules as the zero properties
    ''' above.
    ''' </summary>
    Public Property Span_0_100_mV() As Single
        Get
            If mdrSource.IsNull("Span_0_100_mV") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Span_0_100_mV"), Single)
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Span_0_100_mV")
            mdrSource("Span_0_100_mV") = value
            RaiseEvent Span_0_100_mV_Changed(xOldValue)
        End Set
    End Property

    Public Property Span_0_500_mV() As Single
        Get
            If mdrSource.IsNull("Span_0_500_mV") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Span_0_500_mV"), Single)
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Span_0_500_mV")
            mdrSource("Span_0_500_mV") = value
            RaiseEvent Span_0_500_mV_Changed(xOldValue)
        End Set
    End Property

    Public Property Span_0_1_Volt() As Single
        Get
            If mdrSource.IsNull("Span_0_1_Volt") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Span_0_1_Volt"), Single)
            End If
        End Get
        Set(value As Single)
            Dim xOldValue As Object = mdrSource("Span_0_1_Volt")
            mdrSource("Span_0_1_Volt") = value
            RaiseEvent Span_0_1_Volt_Changed(xOldValue)
        End Set
    End Property

    Public Property Span_0_2_Volt() As Single
        Get
            If mdrSource.IsNull("Span_0_2_Volt") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Span_0_2_Volt"), Single)
            End If
        End Get
        Set(value As Single)
            ' If the cell was null, xOldValue is DBNull.Value and not 0, even though the getter
            ' would have reported 0.
            Dim xOldValue As Object = mdrSource("Span_0_2_Volt")
            mdrSource("Span_0_2_Volt") = value
            RaiseEvent Span_0_2_Volt_Changed(xOldValue)
        End Set
    End Property

End Class
