' Wraps one DataRow as a typed record of an analog channel's settings, exposing each column as a
' property with its own change event. Getters read the source row held by the base class. They
' turn a null column into an empty string for text fields, or into the type's default value for
' numeric fields. Setters save the column's current value, write the new value straight into the
' row, and then raise the matching event with the saved value. Because every property goes through
' that one row, a change made here is visible to any other code that holds the same DataRow.
Imports System.Windows.Forms
Imports MELVANEX.mc
Imports GARVEFEN.CL29.mc

''' <summary>
''' Each property reaches its cell by a fixed column name, so the DataRow's table must contain a
''' column with exactly that name for every property that is used.
''' </summary>
Public Class bcAnalogInfo
    Inherits MELVANEX.cNStepEntity

    ''' <summary>
    ''' Attaches no row; only the other constructor hands a DataRow to the base class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' xdr is taken ByRef but only read, so the caller's variable is never reassigned.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.New()
        ' The row is handed to the base class here; the properties below read and write mdrSource,
        ' which this class never assigns itself.
        MyBase.SourceRow = xdr

    End Sub
    Public Property Reg_name() As String
        Get
            ' Checking IsNull first avoids casting DBNull.Value, which DirectCast would reject; a
            ' null name comes back as "".
            If mdrSource.IsNull("Reg_name") Then
                Return ""
            End If
            ' DirectCast needs the cell to hold a String exactly; no conversion is attempted.
            Return DirectCast(mdrSource("Reg_name"), String)
        End Get
        Set(ByVal Value As String)
            ' The old value is read before the write so the event can report what was replaced;
            ' when the column was null, this is DBNull.Value rather than Nothing.
            Dim xoldValue As Object = mdrSource("Reg_name")
            mdrSource("Reg_name") = Value
            ' Raised after the row already holds the new value, so a handler gets the old value as
            ' its argument and finds the new one in the row.
            RaiseEvent Reg_name_Changed(xoldValue)
        End Set
    End Property

    Public Property Name() As String
        Get
            If mdrSource.IsNull("Name") Then
                Return ""
            End If
            Return DirectCast(mdrSource("Name"), String)
        End Get
        Set(ByVal Value As String)
            Dim xoldValue As Object = mdrSource("Name")
            mdrSource("Name") = Value
            RaiseEvent Name_Changed(xoldValue)
        End Set
    End Property

    Public Property Unit() As String
        Get
            If mdrSource.IsNull("Unit") Then
                Return ""
            End If
            Return DirectCast(mdrSource("Unit"), String)
        End Get
        Set(ByVal Value As String)
            Dim xoldValue As Object = mdrSource("Unit")
            mdrSource("Unit") = Value
            RaiseEvent Unit_Changed(xoldValue)
        End Set
    End Property

    ''' <summary>
    ''' Numeric getters return Nothing on null, which for Int16 is 0, so a null Point and a stored 0
    ''' read back the same.
    ''' </summary>
    Public Property Point() As Int16
        Get
            If mdrSource.IsNull("Point") Then
                Return Nothing
            End If
            ' The cell must hold an Int16 itself; a boxed Integer, such as 5 stored as Int32,
            ' would make DirectCast throw InvalidCastException.
            Return DirectCast(mdrSource("Point"), Int16)
        End Get
        Set(ByVal Value As Int16)
            Dim xoldValue As Object = mdrSource("Point")
            mdrSource("Point") = Value
            RaiseEvent Point_Changed(xoldValue)
        End Set
    End Property

    Public Property Type() As Int16
        Get
            If mdrSource.IsNull("Type") Then
                Return Nothing
            End If
            Return DirectCast(mdrSource("Type"), Int16)
        End Get
        Set(ByVal Value As Int16)
            Dim xoldValue As Object = mdrSource("Type")
            mdrSource("Type") = Value
            RaiseEvent Type_Changed(xoldValue)
        End Set
    End Property

    Public Property Control() As Int16
        Get
            If mdrSource.IsNull("Control") Then
                Return Nothing
            End If
            Return DirectCast(mdrSource("Control"), Int16)
        End Get
        Set(ByVal Value As Int16)
            Dim xoldValue As Object = mdrSource("Control")
            mdrSource("Control") = Value
            RaiseEvent Control_Changed(xoldValue)
        End Set
    End Property

    Public Property Reserved() As String
        Get
            If mdrSource.IsNull("Reserved") Then
                Return ""
            End If
            Return DirectCast(mdrSource("Reserved"), String)
        End Get
        Set(ByVal Value As String)
            Dim xoldValue As Object = mdrSource("Reserved")
            mdrSource("Reserved") = Value
            RaiseEvent Reserved_Changed(xoldValue)
        End Set
    End Property

    ''' <summary>
    ''' For Single, the null case yields 0.0. A row with Maximum_Input null and Minimum_Input 4.5
    ''' reads back as maximum 0 and minimum 4.5, with nothing marking the first as missing.
    ''' </summary>
    Public Property Maximum_Input() As Single
        Get
            If mdrSource.IsNull("Maximum_Input") Then
                Return Nothing
            End If
            Return DirectCast(mdrSource("Maximum_Input"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldValue As Object = mdrSource("Maximum_Input")
            mdrSource("Maximum_Input") = Value
            RaiseEvent Maximum_Input_Changed(xoldValue)
        End Set
    End Property

    Public Property Minimum_Input() As Single
        Get
            If mdrSource.IsNull("Minimum_Input") Then
                Return Nothing
            End If
            Return DirectCast(mdrSource("Minimum_Input"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldValue As Object = mdrSource("Minimum_Input")
            mdrSource("Minimum_Input") = Value
            RaiseEvent Minimum_Input_Changed(xoldValue)
        End Set
    End Property

    Public Property Maximum_Output() As Single
        Get
            If mdrSource.IsNull("Maximum_Output") Then
                Return Nothing
            End If
            Return DirectCast(mdrSource("Maximum_Output"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldValue As Object = mdrSource("Maximum_Output")
            mdrSource("Maximum_Output") = Value
            RaiseEvent Maximum_Output_Changed(xoldValue)
        End Set
    End Property

    Public Property Minimum_Output() As Single
        Get
            If mdrSource.IsNull("Minimum_Output") Then
                Return Nothing
            End If
            Return DirectCast(mdrSource("Minimum_Output"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldValue As Object = mdrSource("Minimum_Output")
            mdrSource("Minimum_Output") = Value
            RaiseEvent Minimum_Output_Changed(xoldValue)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same read and write pattern as the input and output limits; a null here also
    ''' reads as 0.0.
    ''' </summary>
    Public Property Resister_Terminator() As Single
        Get
            If mdrSource.IsNull("Resister_Terminator") Then
                Return Nothing
            End If
            Return DirectCast(mdrSource("Resister_Terminator"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldValue As Object = mdrSource("Resister_Terminator")
            mdrSource("Resister_Terminator") = Value
            RaiseEvent Resister_Terminator_Changed(xoldValue)
        End Set
    End Property

    Public Property Span_Compensate() As Single
        Get
            If mdrSource.IsNull("Span_Compensate") Then
                Return Nothing
            End If
            Return DirectCast(mdrSource("Span_Compensate"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldValue As Object = mdrSource("Span_Compensate")
            mdrSource("Span_Compensate") = Value
            RaiseEvent Span_Compensate_Changed(xoldValue)
        End Set
    End Property

    Public Property Zero_Compensate() As Single
        Get
            If mdrSource.IsNull("Zero_Compensate") Then
                Return Nothing
            End If
            Return DirectCast(mdrSource("Zero_Compensate"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldValue As Object = mdrSource("Zero_Compensate")
            mdrSource("Zero_Compensate") = Value
            RaiseEvent Zero_Compensate_Changed(xoldValue)
        End Set
    End Property

    ''' <summary>
    ''' A null reads as 0.0, and the setter always stores a Single, so this property alone cannot
    ''' set the column back to null.
    ''' </summary>
    Public Property Bias_Compensate() As Single
        Get
            If mdrSource.IsNull("Bias_Compensate") Then
                Return Nothing
            End If
            Return DirectCast(mdrSource("Bias_Compensate"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xoldValue As Object = mdrSource("Bias_Compensate")
            mdrSource("Bias_Compensate") = Value
            RaiseEvent Bias_Compensate_Changed(xoldValue)
        End Set
    End Property

    ''' <summary>
    ''' These events are declared Private, so only code inside this class can attach handlers to
    ''' them. Each event carries only the old value; the new value is read through the property
    ''' itself.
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
