''' <summary>
''' Wraps one DataRow as a typed record whose properties read and write columns of the same names,
''' on top of the MELVANEX.cNStepEntity base. Each getter turns a DBNull column into a default (""
''' for text, 0 for numbers) and otherwise unboxes the stored value. Each setter captures the
''' column's current value, writes the new one, then raises a private per-column event carrying the
''' captured value. All properties work on the row held in mdrSource, so a row must be in place
''' there before any property is touched.
''' </summary>
Public Class bcAnalogWr
    Inherits MELVANEX.cNStepEntity


    ''' <summary>
    ''' This constructor assigns no row itself, so one must be supplied before any property is read
    ''' or written, since every accessor dereferences mdrSource.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The row is taken ByRef but never reassigned, so the caller's variable still refers to the
    ''' same row afterwards.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.new()
        ' The base is constructed first, so SourceRow is assigned on an already initialised
        ' object.
        MyBase.SourceRow = xdr
    End Sub

    ''' <summary>
    ''' Each column gets its own delegate and Private event taking the previous value as Object,
    ''' because that value may be DBNull rather than the property's own type.
    ''' </summary>
    Private Delegate Sub Reg_name_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Reg_name_Changed As Reg_name_ChangedEventHandler
    Private Delegate Sub Name_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Name_Changed As Name_ChangedEventHandler
    Private Delegate Sub Unit_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Unit_Changed As Unit_ChangedEventHandler
    Private Delegate Sub Point_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Point_Changed As Point_ChangedEventHandler
    Private Delegate Sub Type_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Type_Changed As Type_ChangedEventHandler
    Private Delegate Sub Control_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Control_Changed As Control_ChangedEventHandler
    Private Delegate Sub Reserved_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Reserved_Changed As Reserved_ChangedEventHandler
    Private Delegate Sub Maximum_Input_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Maximum_Input_Changed As Maximum_Input_ChangedEventHandler
    Private Delegate Sub Minimum_Input_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Minimum_Input_Changed As Minimum_Input_ChangedEventHandler
    Private Delegate Sub Maximum_Output_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Maximum_Output_Changed As Maximum_Output_ChangedEventHandler
    Private Delegate Sub Minimum_Output_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Minimum_Output_Changed As Minimum_Output_ChangedEventHandler
    Private Delegate Sub Resister_Terminator_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Resister_Terminator_Changed As Resister_Terminator_ChangedEventHandler
    Private Delegate Sub Span_Compensate_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Span_Compensate_Changed As Span_Compensate_ChangedEventHandler
    Private Delegate Sub Zero_Compensate_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Zero_Compensate_Changed As Zero_Compensate_ChangedEventHandler
    Private Delegate Sub Bias_Compensate_ChangedEventHandler(ByVal xOldValue As Object)
    Private Event Bias_Compensate_Changed As Bias_Compensate_ChangedEventHandler


    Public Property Reg_name As String
        Get
            ' IsNull is true only for DBNull, so a stored empty string and a null column both come
            ' back as "" and a caller cannot tell them apart.
            If Me.mdrSource.IsNull("Reg_name") Then
                Return ""
            Else
                ' DirectCast unboxes without conversion, so the column must really hold a String;
                ' any other stored type throws InvalidCastException.
                Return DirectCast(Me.mdrSource("Reg_name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            ' Read before the write so the event reports the prior content; for a column that was
            ' null, oldval is DBNull.Value, not "".
            Dim oldval As Object = Me.mdrSource("Reg_name")
            ' If the row rejects the value, for example on a read-only column, the exception
            ' leaves before RaiseEvent, so no event fires.
            Me.mdrSource("Reg_name") = Value
            ' Raised even when the new value equals the old one; with no handler attached,
            ' RaiseEvent does nothing.
            RaiseEvent Reg_name_Changed(oldval)
        End Set
    End Property
    Public Property Name As String
        Get
            If Me.mdrSource.IsNull("Name") Then
                Return ""
            Else
                Return DirectCast(Me.mdrSource("Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oldval As Object = Me.mdrSource("Name")
            Me.mdrSource("Name") = Value
            RaiseEvent Name_Changed(oldval)
        End Set
    End Property
    Public Property Unit As String
        Get
            If Me.mdrSource.IsNull("Unit") Then
                Return ""
            Else
                Return DirectCast(Me.mdrSource("Unit"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oldval As Object = Me.mdrSource("Unit")
            Me.mdrSource("Unit") = Value
            RaiseEvent Unit_Changed(oldval)
        End Set
    End Property
    Public Property Point As Short
        Get
            If Me.mdrSource.IsNull("Point") Then
                Return 0
            Else
                ' Unboxing to Short needs the column to hold an Int16 exactly; an Int32 column
                ' throws here even for a small value such as 3.
                Return DirectCast(Me.mdrSource("Point"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            ' Example: if Point was null and is set to 5, the column becomes 5 and Point_Changed
            ' receives DBNull.Value, while the getter had reported 0 before the write.
            Dim oldval As Object = Me.mdrSource("Point")
            Me.mdrSource("Point") = Value
            RaiseEvent Point_Changed(oldval)
        End Set
    End Property
    ''' <summary>
    ''' Type follows the same pattern as Point: a null column reads as 0, so a stored 0 and a
    ''' missing value look alike to callers.
    ''' </summary>
    Public Property Type As Short
        Get
            If Me.mdrSource.IsNull("Type") Then
                Return 0
            Else
                Return DirectCast(Me.mdrSource("Type"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim oldval As Object = Me.mdrSource("Type")
            Me.mdrSource("Type") = Value
            RaiseEvent Type_Changed(oldval)
        End Set
    End Property
    ''' <summary>
    ''' Control likewise reads a null column as 0 and needs an Int16 column for the unboxing to
    ''' succeed.
    ''' </summary>
    Public Property Control As Short
        Get
            If Me.mdrSource.IsNull("Control") Then
                Return 0
            Else
                Return DirectCast(Me.mdrSource("Control"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim oldval As Object = Me.mdrSource("Control")
            Me.mdrSource("Control") = Value
            RaiseEvent Control_Changed(oldval)
        End Set
    End Property
    ''' <summary>
    ''' Reserved is text with the same "" default, so clearing it and never setting it read the
    ''' same.
    ''' </summary>
    Public Property Reserved As String
        Get
            If Me.mdrSource.IsNull("Reserved") Then
                Return ""
            Else
                Return DirectCast(Me.mdrSource("Reserved"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oldval As Object = Me.mdrSource("Reserved")
            Me.mdrSource("Reserved") = Value
            RaiseEvent Reserved_Changed(oldval)
        End Set
    End Property
    ''' <summary>
    ''' The Single properties read a null column as 0, and unboxing requires a Single column; a
    ''' Double column throws InvalidCastException.
    ''' </summary>
    Public Property Maximum_Input As Single
        Get
            If Me.mdrSource.IsNull("Maximum_Input") Then
                Return 0
            Else
                Return DirectCast(Me.mdrSource("Maximum_Input"), Single)
            End If
        End Get
        Set(ByVal Value As Single)
            Dim oldval As Object = Me.mdrSource("Maximum_Input")
            Me.mdrSource("Maximum_Input") = Value
            RaiseEvent Maximum_Input_Changed(oldval)
        End Set
    End Property
    ''' <summary>
    ''' The input limits are stored independently; neither setter compares against its partner, so a
    ''' minimum of 10 with a maximum of 4 is kept as given.
    ''' </summary>
    Public Property Minimum_Input As Single
        Get
            If Me.mdrSource.IsNull("Minimum_Input") Then
                Return 0
            Else
                Return DirectCast(Me.mdrSource("Minimum_Input"), Single)
            End If
        End Get
        Set(ByVal Value As Single)
            Dim oldval As Object = Me.mdrSource("Minimum_Input")
            Me.mdrSource("Minimum_Input") = Value
            RaiseEvent Minimum_Input_Changed(oldval)
        End Set
    End Property
    ''' <summary>
    ''' Maximum_Output and Minimum_Output mirror the input pair: null reads as 0 and each write is
    ''' checked against nothing but the column's type.
    ''' </summary>
    Public Property Maximum_Output As Single
        Get
            If Me.mdrSource.IsNull("Maximum_Output") Then
                Return 0
            Else
                Return DirectCast(Me.mdrSource("Maximum_Output"), Single)
            End If
        End Get
        Set(ByVal Value As Single)
            Dim oldval As Object = Me.mdrSource("Maximum_Output")
            Me.mdrSource("Maximum_Output") = Value
            RaiseEvent Maximum_Output_Changed(oldval)
        End Set
    End Property
    Public Property Minimum_Output As Single
        Get
            If Me.mdrSource.IsNull("Minimum_Output") Then
                Return 0
            Else
                Return DirectCast(Me.mdrSource("Minimum_Output"), Single)
            End If
        End Get
        Set(ByVal Value As Single)
            Dim oldval As Object = Me.mdrSource("Minimum_Output")
            Me.mdrSource("Minimum_Output") = Value
            RaiseEvent Minimum_Output_Changed(oldval)
        End Set
    End Property
    ''' <summary>
    ''' Resister_Terminator keeps the same null-as-0 rule, so a stored 0 cannot be told apart from
    ''' an unset value.
    ''' </summary>
    Public Property Resister_Terminator As Single
        Get
            If Me.mdrSource.IsNull("Resister_Terminator") Then
                Return 0
            Else
                Return DirectCast(Me.mdrSource("Resister_Terminator"), Single)
            End If
        End Get
        Set(ByVal Value As Single)
            Dim oldval As Object = Me.mdrSource("Resister_Terminator")
            Me.mdrSource("Resister_Terminator") = Value
            RaiseEvent Resister_Terminator_Changed(oldval)
        End Set
    End Property
    ''' <summary>
    ''' Span_Compensate, Zero_Compensate and Bias_Compensate share this shape; each is read and
    ''' written on its own, and no property combines them.
    ''' </summary>
    Public Property Span_Compensate As Single
        Get
            If Me.mdrSource.IsNull("Span_Compensate") Then
                Return 0
            Else
                Return DirectCast(Me.mdrSource("Span_Compensate"), Single)
            End If
        End Get
        Set(ByVal Value As Single)
            Dim oldval As Object = Me.mdrSource("Span_Compensate")
            Me.mdrSource("Span_Compensate") = Value
            RaiseEvent Span_Compensate_Changed(oldval)
        End Set
    End Property
    Public Property Zero_Compensate As Single
        Get
            If Me.mdrSource.IsNull("Zero_Compensate") Then
                Return 0
            Else
                Return DirectCast(Me.mdrSource("Zero_Compensate"), Single)
            End If
        End Get
        Set(ByVal Value As Single)
            Dim oldval As Object = Me.mdrSource("Zero_Compensate")
            Me.mdrSource("Zero_Compensate") = Value
            RaiseEvent Zero_Compensate_Changed(oldval)
        End Set
    End Property
    Public Property Bias_Compensate As Single
        Get
            If Me.mdrSource.IsNull("Bias_Compensate") Then
                Return 0
            Else
                Return DirectCast(Me.mdrSource("Bias_Compensate"), Single)
            End If
        End Get
        Set(ByVal Value As Single)
            ' As in every setter, the old value is taken before assignment so that
            ' Bias_Compensate_Changed sees what the row held, possibly DBNull.Value.
            Dim oldval As Object = Me.mdrSource("Bias_Compensate")
            Me.mdrSource("Bias_Compensate") = Value
            RaiseEvent Bias_Compensate_Changed(oldval)
        End Set
    End Property


End Class
