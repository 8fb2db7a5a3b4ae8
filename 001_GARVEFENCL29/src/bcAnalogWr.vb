' Wraps one data row as a typed entity, exposing each column as a property that reads from and
' writes to the mdrSource row inherited from the base class. Getters turn a null column into an
' empty string or zero and otherwise cast the stored value to the property's type, so callers
' never see DBNull. Setters write straight into the row and then raise a per-column change event
' carrying the previous raw value. A row must be in place before any property is touched, since
' every accessor indexes mdrSource directly.
Imports System.Data.SqlClient
Imports MELVANEX.ADO

Public Class bcAnalogWr
	Inherits MELVANEX.cNStepEntity

#Region "Property Methods"

#Region "Events"
	''' <summary>
	''' Each event is Private, so only handlers inside this class can subscribe to it; each one
	''' receives the column value as it was before the setter overwrote it.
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
#End Region

	''' <summary>
	''' Every property follows this pattern, keyed by the column name as a string literal, so
	''' renaming a column means changing the literal in both the getter and the setter.
	''' </summary>
	Public Property Reg_name() As String
		Get
			' A null column reads as "", so callers cannot tell a missing value from an empty
			' string.
			If mdrSource.IsNull("Reg_name") Then
				Return ""
			Else
				' DirectCast does no conversion: the column must hold a String, or the read throws
				' an InvalidCastException.
				Return DirectCast(mdrSource("Reg_name"), String)
			End If
		End Get
		Set
			' The old value is read before the assignment and is DBNull.Value, not "", when the
			' column was null, so handlers see the raw row value.
			Dim vOldvalue = mdrSource("Reg_name")
			mdrSource("Reg_name") = Value
			' The event fires only after the row already holds the new value.
			RaiseEvent Reg_name_Changed(vOldvalue)
		End Set
	End Property

	Public Property Name() As String
		Get
			If mdrSource.IsNull("Name") Then
				Return ""
			Else
				Return DirectCast(mdrSource("Name"), String)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Name")
			mdrSource("Name") = Value
			RaiseEvent Name_Changed(vOldvalue)
		End Set
	End Property

	Public Property Unit() As String
		Get
			If mdrSource.IsNull("Unit") Then
				Return ""
			Else
				Return DirectCast(mdrSource("Unit"), String)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Unit")
			mdrSource("Unit") = Value
			RaiseEvent Unit_Changed(vOldvalue)
		End Set
	End Property

	''' <summary>
	''' Numeric properties read a null column as 0; for example a null Point returns 0 and a stored
	''' Int16 of 7 returns 7, so zero and missing look the same.
	''' </summary>
	Public Property Point() As Short
		Get
			If mdrSource.IsNull("Point") Then
				Return 0
			Else
				' The column must hold an Int16; a boxed Integer 7 would make DirectCast throw
				' rather than narrow to Short.
				Return DirectCast(mdrSource("Point"), Short)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Point")
			mdrSource("Point") = Value
			RaiseEvent Point_Changed(vOldvalue)
		End Set
	End Property

	Public Property Type() As Short
		Get
			If mdrSource.IsNull("Type") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Type"), Short)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Type")
			mdrSource("Type") = Value
			RaiseEvent Type_Changed(vOldvalue)
		End Set
	End Property

	Public Property Control() As Short
		Get
			If mdrSource.IsNull("Control") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Control"), Short)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Control")
			mdrSource("Control") = Value
			RaiseEvent Control_Changed(vOldvalue)
		End Set
	End Property

	Public Property Reserved() As String
		Get
			If mdrSource.IsNull("Reserved") Then
				Return ""
			Else
				Return DirectCast(mdrSource("Reserved"), String)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Reserved")
			mdrSource("Reserved") = Value
			RaiseEvent Reserved_Changed(vOldvalue)
		End Set
	End Property

	Public Property Maximum_Input() As Single
		Get
			If mdrSource.IsNull("Maximum_Input") Then
				Return 0
			Else
				' The column must store a Single; a boxed Double such as 2.5 would fail DirectCast
				' instead of being converted.
				Return DirectCast(mdrSource("Maximum_Input"), Single)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Maximum_Input")
			mdrSource("Maximum_Input") = Value
			RaiseEvent Maximum_Input_Changed(vOldvalue)
		End Set
	End Property

	Public Property Minimum_Input() As Single
		Get
			If mdrSource.IsNull("Minimum_Input") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Minimum_Input"), Single)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Minimum_Input")
			mdrSource("Minimum_Input") = Value
			RaiseEvent Minimum_Input_Changed(vOldvalue)
		End Set
	End Property

	Public Property Maximum_Output() As Single
		Get
			If mdrSource.IsNull("Maximum_Output") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Maximum_Output"), Single)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Maximum_Output")
			mdrSource("Maximum_Output") = Value
			RaiseEvent Maximum_Output_Changed(vOldvalue)
		End Set
	End Property

	Public Property Minimum_Output() As Single
		Get
			If mdrSource.IsNull("Minimum_Output") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Minimum_Output"), Single)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Minimum_Output")
			mdrSource("Minimum_Output") = Value
			RaiseEvent Minimum_Output_Changed(vOldvalue)
		End Set
	End Property

	Public Property Resister_Terminator() As Single
		Get
			If mdrSource.IsNull("Resister_Terminator") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Resister_Terminator"), Single)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Resister_Terminator")
			mdrSource("Resister_Terminator") = Value
			RaiseEvent Resister_Terminator_Changed(vOldvalue)
		End Set
	End Property

	Public Property Span_Compensate() As Single
		Get
			If mdrSource.IsNull("Span_Compensate") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Span_Compensate"), Single)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Span_Compensate")
			mdrSource("Span_Compensate") = Value
			RaiseEvent Span_Compensate_Changed(vOldvalue)
		End Set
	End Property

	Public Property Zero_Compensate() As Single
		Get
			If mdrSource.IsNull("Zero_Compensate") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Zero_Compensate"), Single)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Zero_Compensate")
			mdrSource("Zero_Compensate") = Value
			RaiseEvent Zero_Compensate_Changed(vOldvalue)
		End Set
	End Property

	Public Property Bias_Compensate() As Single
		Get
			If mdrSource.IsNull("Bias_Compensate") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Bias_Compensate"), Single)
			End If
		End Get
		Set
			Dim vOldvalue = mdrSource("Bias_Compensate")
			mdrSource("Bias_Compensate") = Value
			RaiseEvent Bias_Compensate_Changed(vOldvalue)
		End Set
	End Property

#End Region

#Region "Overloaded Methods"

#End Region

#Region "Method Calls"

	''' <summary>
	''' No row is attached here, so one must be supplied before any property is read or written.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' The parameterless base constructor runs implicitly before this assignment; ByRef would let
	''' the body reassign the caller's variable, though it only reads it.
	''' </summary>
	Public Sub New(ByRef xdr As DataRow)
		SourceRow = xdr
	End Sub

#End Region

#Region "Status Methods"

#End Region

#Region "Link methods"

#End Region

#Region " Custom Methods "

#End Region

End Class
