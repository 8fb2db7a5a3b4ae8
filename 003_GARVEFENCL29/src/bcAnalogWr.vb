''' <summary>
''' Exposes the columns of one DataRow as typed properties: text columns as String, Point, Type and
''' Control as Int16, and the input, output and compensation columns as Single. Getters read the row
''' held in the base class's mdrSource field and turn a DBNull column into "" or 0, so a null and a
''' stored empty string or zero read back the same. Every setter saves the current cell value,
''' writes the new value straight into the row, then raises that property's change event with the
''' saved value. The row-taking constructor sets the base SourceRow; with the parameterless
''' constructor no row is assigned here, so one must be assigned before any property is used.
''' </summary>
Public Class bcAnalogWr
    Inherits MELVANEX.cNStepEntity
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' ByRef lets the callee replace the caller's variable, but the row is only stored and never
    ''' reassigned, so callers see the same effect as ByVal.
    ''' </summary>
    Sub New(ByRef xdr As DataRow)
        ' The base constructor runs before SourceRow is set, so anything it does cannot yet see
        ' the row.
        MyBase.New()
        MyBase.SourceRow = xdr
    End Sub
    Public Property Reg_name() As String
        Get
            ' DirectCast does not convert, so the cell must already hold a String; any other
            ' stored type throws InvalidCastException.
            If mdrSource.IsNull("Reg_name") Then Return "" Else Return DirectCast(mdrSource.Item("Reg_name"), String)
        End Get
        Set(ByVal Value As String)
            ' The old value is kept as Object because it may be DBNull.Value, which a String
            ' variable could not hold.
            Dim lvOldval As Object = mdrSource("Reg_name")
            mdrSource("Reg_name") = Value
            ' The event is raised after the write and even when the new value equals the old, so a
            ' handler finds the new value in the row and the previous one only in the argument.
            RaiseEvent Reg_name_Changed(lvOldval)
        End Set
    End Property
    Public Property Name() As String
        Get
            If mdrSource.IsNull("Name") Then Return "" Else Return DirectCast(mdrSource.Item("Name"), String)
        End Get
        Set(ByVal Value As String)
            Dim lvOldval As Object = mdrSource("Name")
            mdrSource("Name") = Value
            RaiseEvent Name_Changed(lvOldval)
        End Set
    End Property
    Public Property Unit() As String
        Get
            If mdrSource.IsNull("Unit") Then Return "" Else Return DirectCast(mdrSource.Item("Unit"), String)
        End Get
        Set(ByVal Value As String)
            Dim lvOldval As Object = mdrSource("Unit")
            mdrSource("Unit") = Value
            RaiseEvent Unit_Changed(lvOldval)
        End Set
    End Property
    Public Property Point() As Int16
        Get
            ' Unboxing with DirectCast needs an exact Int16, so a column typed Int32 holding 5
            ' throws here instead of returning 5; a null cell returns 0.
            If mdrSource.IsNull("Point") Then Return 0 Else Return DirectCast(mdrSource.Item("Point"), Int16)
        End Get
        Set(ByVal Value As Int16)
            Dim lvOldval As Object = mdrSource("Point")
            ' Assigning an Int16 stores a boxed Int16, so it reads back through the getter without
            ' a cast error.
            mdrSource("Point") = Value
            RaiseEvent Point_Changed(lvOldval)
        End Set
    End Property
    Public Property Type() As Int16
        Get
            If mdrSource.IsNull("Type") Then Return 0 Else Return DirectCast(mdrSource.Item("Type"), Int16)
        End Get
        Set(ByVal Value As Int16)
            Dim lvOldval As Object = mdrSource("Type")
            mdrSource("Type") = Value
            RaiseEvent Type_Changed(lvOldval)
        End Set
    End Property
    Public Property Control() As Int16
        Get
            If mdrSource.IsNull("Control") Then Return 0 Else Return DirectCast(mdrSource.Item("Control"), Int16)
        End Get
        Set(ByVal Value As Int16)
            Dim lvOldval As Object = mdrSource("Control")
            mdrSource("Control") = Value
            RaiseEvent Control_Changed(lvOldval)
        End Set
    End Property
    Public Property Reserved() As String
        Get
            If mdrSource.IsNull("Reserved") Then Return "" Else Return DirectCast(mdrSource.Item("Reserved"), String)
        End Get
        Set(ByVal Value As String)
            Dim lvOldval As Object = mdrSource("Reserved")
            mdrSource("Reserved") = Value
            RaiseEvent Reserved_Changed(lvOldval)
        End Set
    End Property
    Public Property Maximum_Input() As Single
        Get
            ' A cell must hold a Single to unbox; a Double value such as 2.5 in a Double-typed
            ' column throws rather than narrowing to 2.5F.
            If mdrSource.IsNull("Maximum_Input") Then Return 0 Else Return DirectCast(mdrSource.Item("Maximum_Input"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim lvOldval As Object = mdrSource("Maximum_Input")
            mdrSource("Maximum_Input") = Value
            RaiseEvent Maximum_Input_Changed(lvOldval)
        End Set
    End Property
    ''' <summary>
    ''' As with the other Single columns, a null cell reads as 0, so a null minimum and a stored
    ''' minimum of 0 look the same to callers.
    ''' </summary>
    Public Property Minimum_Input() As Single
        Get
            If mdrSource.IsNull("Minimum_Input") Then Return 0 Else Return DirectCast(mdrSource.Item("Minimum_Input"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim lvOldval As Object = mdrSource("Minimum_Input")
            mdrSource("Minimum_Input") = Value
            RaiseEvent Minimum_Input_Changed(lvOldval)
        End Set
    End Property
    Public Property Maximum_Output() As Single
        Get
            If mdrSource.IsNull("Maximum_Output") Then Return 0 Else Return DirectCast(mdrSource.Item("Maximum_Output"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim lvOldval As Object = mdrSource("Maximum_Output")
            mdrSource("Maximum_Output") = Value
            RaiseEvent Maximum_Output_Changed(lvOldval)
        End Set
    End Property
    Public Property Minimum_Output() As Single
        Get
            If mdrSource.IsNull("Minimum_Output") Then Return 0 Else Return DirectCast(mdrSource.Item("Minimum_Output"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim lvOldval As Object = mdrSource("Minimum_Output")
            mdrSource("Minimum_Output") = Value
            RaiseEvent Minimum_Output_Changed(lvOldval)
        End Set
    End Property
    ''' <summary>
    ''' Stored and read under the column name "Resister_Terminator" exactly; the row's column must
    ''' carry that spelling or the lookup fails.
    ''' </summary>
    Public Property Resister_Terminator() As Single
        Get
            If mdrSource.IsNull("Resister_Terminator") Then Return 0 Else Return DirectCast(mdrSource.Item("Resister_Terminator"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim lvOldval As Object = mdrSource("Resister_Terminator")
            mdrSource("Resister_Terminator") = Value
            RaiseEvent Resister_Terminator_Changed(lvOldval)
        End Set
    End Property
    Public Property Span_Compensate() As Single
        Get
            If mdrSource.IsNull("Span_Compensate") Then Return 0 Else Return DirectCast(mdrSource.Item("Span_Compensate"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim lvOldval As Object = mdrSource("Span_Compensate")
            mdrSource("Span_Compensate") = Value
            RaiseEvent Span_Compensate_Changed(lvOldval)
        End Set
    End Property
    Public Property Zero_Compensate() As Single
        Get
            If mdrSource.IsNull("Zero_Compensate") Then Return 0 Else Return DirectCast(mdrSource.Item("Zero_Compensate"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim lvOldval As Object = mdrSource("Zero_Compensate")
            mdrSource("Zero_Compensate") = Value
            RaiseEvent Zero_Compensate_Changed(lvOldval)
        End Set
    End Property
    ''' <summary>
    ''' This setter follows the same order as the others: the old value is read, the new value
    ''' written, then Bias_Compensate_Changed is raised.
    ''' </summary>
    Public Property Bias_Compensate() As Single
        Get
            If mdrSource.IsNull("Bias_Compensate") Then Return 0 Else Return DirectCast(mdrSource.Item("Bias_Compensate"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim lvOldval As Object = mdrSource("Bias_Compensate")
            mdrSource("Bias_Compensate") = Value
            RaiseEvent Bias_Compensate_Changed(lvOldval)
        End Set
    End Property
    ''' <summary>
    ''' These events are Private, so only code inside this class can attach handlers; each one
    ''' receives the replaced cell value as Object, possibly DBNull.Value.
    ''' </summary>
    Private Event Reg_name_Changed(ByVal xOldValue As Object)
    Private Event Name_Changed(ByVal xOldValue As Object)
    Private Event Unit_Changed(ByVal xOldValue As Object)
    Private Event Point_Changed(ByVal xOldValue As Object)
    Private Event Type_Changed(ByVal xOldValue As Object)
    Private Event Control_Changed(ByVal xOldValue As Object)
    Private Event Reserved_Changed(ByVal xOldValue As Object)
    Private Event Maximum_Input_Changed(ByVal xOldValue As Object)
    Private Event Minimum_Input_Changed(ByVal xOldValue As Object)
    Private Event Maximum_Output_Changed(ByVal xOldValue As Object)
    Private Event Minimum_Output_Changed(ByVal xOldValue As Object)
    Private Event Resister_Terminator_Changed(ByVal xOldValue As Object)
    Private Event Span_Compensate_Changed(ByVal xOldValue As Object)
    Private Event Zero_Compensate_Changed(ByVal xOldValue As Object)
    Private Event Bias_Compensate_Changed(ByVal xOldValue As Object)
End Class
