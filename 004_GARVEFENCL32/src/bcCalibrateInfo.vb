''' <summary>
''' Exposes one calibration data row as typed properties: a name column and eight Single columns, a
''' Zero and a Span value for each of four ranges. Each getter reads the matching column of
''' mdrSource, the row held by the base entity, and substitutes an empty string or 0 when the column
''' is DBNull. Each setter captures the column's current value, writes the new one into the row,
''' then raises a private per-column event carrying that previous value. Because every accessor goes
''' straight to mdrSource, a row must be in place before any property is read or written.
''' </summary>
Public Class bcCalibrateInfo
    Inherits MELVANEX.cNStepEntity
    ''' <summary>
    ''' This constructor assigns no row itself, so the properties rely on mdrSource already holding
    ''' one when they are used.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByRef xdr As DataRow)
        MyBase.New()
        ' Hands the row to the base class through SourceRow, after which every accessor below
        ' reads and writes mdrSource. ByRef would let the caller's variable be reassigned, but
        ' this constructor does not do so.
        SourceRow = xdr
    End Sub

    Public Property Reg_name As String
        Get
            Dim xReg_name As String
            ' A DBNull column reads as an empty string, so a missing name and a stored empty name
            ' look the same to callers.
            If mdrSource.IsNull("Reg_name") Then
                xReg_name = ""
            Else
                ' DirectCast needs the column to hold exactly a String; any other stored type
                ' throws InvalidCastException instead of being converted.
                xReg_name = DirectCast(mdrSource("Reg_name"), String)
            End If
            Return xReg_name
        End Get
        Set(ByVal xReg_name As String)
            Dim xOldValue As Object
            ' The old value is read before the write so the event can report what was replaced. It
            ' is typed Object because it may be DBNull.Value.
            xOldValue = mdrSource("Reg_name")
            mdrSource("Reg_name") = xReg_name
            ' Raised only after the row already holds the new value.
            RaiseEvent Reg_name_Changed(xOldValue)
        End Set
    End Property
    Public Property Zero_0_100_mV As Single
        Get
            Dim xZero_0_100_mV As Single
            ' Every Single column follows this pattern, with DBNull reading as 0. For example, if
            ' Zero_0_100_mV is DBNull the getter returns 0. After setting 1.5, the event receives
            ' DBNull.Value as the old value and the getter returns 1.5.
            If mdrSource.IsNull("Zero_0_100_mV") Then
                xZero_0_100_mV = 0
            Else
                ' DirectCast only unboxes a stored Single, so a Double or Decimal value in the
                ' column throws rather than being narrowed.
                xZero_0_100_mV = DirectCast(mdrSource("Zero_0_100_mV"), Single)
            End If
            Return xZero_0_100_mV
        End Get
        Set(ByVal xZero_0_100_mV As Single)
            Dim xOldValue As Object
            xOldValue = mdrSource("Zero_0_100_mV")
            mdrSource("Zero_0_100_mV") = xZero_0_100_mV
            RaiseEvent Zero_0_100_mV_Changed(xOldValue)
        End Set
    End Property
    Public Property Zero_0_500_mV As Single
        Get
            Dim xZero_0_500_mV As Single
            If mdrSource.IsNull("Zero_0_500_mV") Then
                xZero_0_500_mV = 0
            Else
                xZero_0_500_mV = DirectCast(mdrSource("Zero_0_500_mV"), Single)
            End If
            Return xZero_0_500_mV
        End Get
        Set(ByVal xZero_0_500_mV As Single)
            Dim xOldValue As Object
            xOldValue = mdrSource("Zero_0_500_mV")
            mdrSource("Zero_0_500_mV") = xZero_0_500_mV
            RaiseEvent Zero_0_500_mV_Changed(xOldValue)
        End Set
    End Property
    Public Property Zero_0_1_Volt As Single
        Get
            Dim xZero_0_1_Volt As Single
            If mdrSource.IsNull("Zero_0_1_Volt") Then
                xZero_0_1_Volt = 0
            Else
                xZero_0_1_Volt = DirectCast(mdrSource("Zero_0_1_Volt"), Single)
            End If
            Return xZero_0_1_Volt
        End Get
        Set(ByVal xZero_0_1_Volt As Single)
            Dim xOldValue As Object
            xOldValue = mdrSource("Zero_0_1_Volt")
            mdrSource("Zero_0_1_Volt") = xZero_0_1_Volt
            RaiseEvent Zero_0_1_Volt_Changed(xOldValue)
        End Set
    End Property
    Public Property Zero_0_2_Volt As Single
        Get
            Dim xZero_0_2_Volt As Single
            If mdrSource.IsNull("Zero_0_2_Volt") Then
                xZero_0_2_Volt = 0
            Else
                xZero_0_2_Volt = DirectCast(mdrSource("Zero_0_2_Volt"), Single)
            End If
            Return xZero_0_2_Volt
        End Get
        Set(ByVal xZero_0_2_Volt As Single)
            Dim xOldValue As Object
            xOldValue = mdrSource("Zero_0_2_Volt")
            mdrSource("Zero_0_2_Volt") = xZero_0_2_Volt
            RaiseEvent Zero_0_2_Volt_Changed(xOldValue)
        End Set
    End Property

    ''' <summary>
    ''' The Span columns repeat the Zero block column for column, one for each range name.
    ''' </summary>
    Public Property Span_0_100_mV As Single
        Get
            Dim xSpan_0_100_mV As Single
            If mdrSource.IsNull("Span_0_100_mV") Then
                xSpan_0_100_mV = 0
            Else
                xSpan_0_100_mV = DirectCast(mdrSource("Span_0_100_mV"), Single)
            End If
            Return xSpan_0_100_mV
        End Get
        Set(ByVal xSpan_0_100_mV As Single)
            Dim xOldValue As Object
            xOldValue = mdrSource("Span_0_100_mV")
            mdrSource("Span_0_100_mV") = xSpan_0_100_mV
            RaiseEvent Span_0_100_mV_Changed(xOldValue)
        End Set
    End Property
    Public Property Span_0_500_mV As Single
        Get
            Dim xSpan_0_500_mV As Single
            If mdrSource.IsNull("Span_0_500_mV") Then
                xSpan_0_500_mV = 0
            Else
                xSpan_0_500_mV = DirectCast(mdrSource("Span_0_500_mV"), Single)
            End If
            Return xSpan_0_500_mV
        End Get
        Set(ByVal xSpan_0_500_mV As Single)
            Dim xOldValue As Object
            xOldValue = mdrSource("Span_0_500_mV")
            mdrSource("Span_0_500_mV") = xSpan_0_500_mV
            RaiseEvent Span_0_500_mV_Changed(xOldValue)
        End Set
    End Property
    Public Property Span_0_1_Volt As Single
        Get
            Dim xSpan_0_1_Volt As Single
            If mdrSource.IsNull("Span_0_1_Volt") Then
                xSpan_0_1_Volt = 0
            Else
                xSpan_0_1_Volt = DirectCast(mdrSource("Span_0_1_Volt"), Single)
            End If
            Return xSpan_0_1_Volt
        End Get
        Set(ByVal xSpan_0_1_Volt As Single)
            Dim xOldValue As Object
            xOldValue = mdrSource("Span_0_1_Volt")
            mdrSource("Span_0_1_Volt") = xSpan_0_1_Volt
            RaiseEvent Span_0_1_Volt_Changed(xOldValue)
        End Set
    End Property
    ''' <summary>
    ''' Last of the eight numeric columns. As with the others, a stored 0 and DBNull read back
    ''' identically, so the getter cannot tell them apart.
    ''' </summary>
    Public Property Span_0_2_Volt As Single
        Get
            Dim xSpan_0_2_Volt As Single
            If mdrSource.IsNull("Span_0_2_Volt") Then
                xSpan_0_2_Volt = 0
            Else
                xSpan_0_2_Volt = DirectCast(mdrSource("Span_0_2_Volt"), Single)
            End If
            Return xSpan_0_2_Volt
        End Get
        Set(ByVal xSpan_0_2_Volt As Single)
            Dim xOldValue As Object
            xOldValue = mdrSource("Span_0_2_Volt")
            mdrSource("Span_0_2_Volt") = xSpan_0_2_Volt
            RaiseEvent Span_0_2_Volt_Changed(xOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Private events can only have handlers attached from inside this class. Each handler receives
    ''' the column value as it stood before the setter wrote the new one.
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
End Class
