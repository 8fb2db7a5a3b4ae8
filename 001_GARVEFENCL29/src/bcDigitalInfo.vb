' Maps one digital point record stored in a DataRow onto typed properties: text for register name,
' name, unit and the on and off messages, Short values for point, type, control and two reserved
' fields, and a Single multiplier. Getters read the inherited mdrSource by column name and
' substitute an empty string or 0 for DBNull. Setters capture the replaced cell, write the new
' value into the row, then raise a private change event with the replaced value.
Option Strict Off
Option Explicit On
Imports MELVANEX
Public Class bcDigitalInfo
	Inherits MELVANEX.cNStepEntity
	'List<bcDigitalInfo> Usage Note:
	'1. Declaration
	'     Dim xyzlist as List<bcDigitalInfo>
	'2. Add
	'     xyzlist.Add(New bcDigitalInfo(args))
	'3. Remove
	'     xyzlist.Remove(New bcDigitalInfo(args))
	
	Public Sub New()
		' Sets no row here; the properties need mdrSource to reference a row that carries every
		' column below.
		MyBase.New()
	End Sub
	
	''' <summary>
	''' The row is passed straight to the inherited SourceRow property; the ByRef parameter is never
	''' reassigned.
	''' </summary>
	Public Sub New(ByRef xdr As System.Data.DataRow)
		SourceRow = xdr
	End Sub
	
	#Region "Column Properties"
	Public Property Reg_name() As String
		Get
			If mdrSource.IsNull("Reg_name") Then
				Reg_name = ""
			Else
				Reg_name = DirectCast(mdrSource.Item("Reg_name"), String)
			End If
		End Get
		Set(ByVal Value As String)
Dim xOld As Object = mdrSource.Item("Reg_name")
mdrSource.Item("Reg_name") = Value
RaiseEvent Reg_name_Changed(xOld)
		End Set
	End Property
	
	Public Property Name() As String
		Get
			' Name, Unit and the message fields share this rule: DBNull reads as an empty string,
			' so writing a read value back stores an empty string rather than DBNull.
			If mdrSource.IsNull("Name") Then
				Name = ""
			Else
				Name = DirectCast(mdrSource.Item("Name"), String)
			End If
		End Get
		Set(ByVal Value As String)
Dim xOld As Object = mdrSource.Item("Name")
mdrSource.Item("Name") = Value
RaiseEvent Name_Changed(xOld)
		End Set
	End Property
	
	Public Property Unit() As String
		Get
			If mdrSource.IsNull("Unit") Then
				Unit = ""
			Else
				Unit = DirectCast(mdrSource.Item("Unit"), String)
			End If
		End Get
		Set(ByVal Value As String)
Dim xOld As Object = mdrSource.Item("Unit")
mdrSource.Item("Unit") = Value
RaiseEvent Unit_Changed(xOld)
		End Set
	End Property
	
	Public Property Point() As Short
		Get
			If mdrSource.IsNull("Point") Then
				Point = CType(0, Short)
			Else
				' DirectCast to Short needs an Int16 column: a cell holding 3 typed as Int32
				' throws InvalidCastException, whereas DBNull returns 0.
				Point = DirectCast(mdrSource.Item("Point"), Short)
			End If
		End Get
		Set(ByVal Value As Short)
Dim xOld As Object = mdrSource.Item("Point")
' Value arrives as a boxed Short, and the DataRow converts or rejects it according to the column's
' DataType.
mdrSource.Item("Point") = Value
RaiseEvent Point_Changed(xOld)
		End Set
	End Property
	
	Public Property Type() As Short
		Get
			If mdrSource.IsNull("Type") Then
				Type = CType(0, Short)
			Else
				Type = DirectCast(mdrSource.Item("Type"), Short)
			End If
		End Get
		Set(ByVal Value As Short)
Dim xOld As Object = mdrSource.Item("Type")
mdrSource.Item("Type") = Value
RaiseEvent Type_Changed(xOld)
		End Set
	End Property
	
	Public Property Control() As Short
		Get
			If mdrSource.IsNull("Control") Then
				Control = CType(0, Short)
			Else
				Control = DirectCast(mdrSource.Item("Control"), Short)
			End If
		End Get
		Set(ByVal Value As Short)
Dim xOld As Object = mdrSource.Item("Control")
mdrSource.Item("Control") = Value
RaiseEvent Control_Changed(xOld)
		End Set
	End Property
	
	Public Property Reserved1() As Short
		Get
			If mdrSource.IsNull("Reserved1") Then
				Reserved1 = CType(0, Short)
			Else
				Reserved1 = DirectCast(mdrSource.Item("Reserved1"), Short)
			End If
		End Get
		Set(ByVal Value As Short)
Dim xOld As Object = mdrSource.Item("Reserved1")
mdrSource.Item("Reserved1") = Value
RaiseEvent Reserved1_Changed(xOld)
		End Set
	End Property
	
	Public Property Multiply() As Single
		Get
			If mdrSource.IsNull("Multiply") Then
				' A missing multiplier reads as 0, not 1, so multiplying by it yields 0 for rows
				' where this column is DBNull.
				Multiply = CType(0, Single)
			Else
				Multiply = DirectCast(mdrSource.Item("Multiply"), Single)
			End If
		End Get
		Set(ByVal Value As Single)
Dim xOld As Object = mdrSource.Item("Multiply")
mdrSource.Item("Multiply") = Value
RaiseEvent Multiply_Changed(xOld)
		End Set
	End Property
	
	Public Property Message_On() As String
		Get
			If mdrSource.IsNull("Message_On") Then
				Message_On = ""
			Else
				Message_On = DirectCast(mdrSource.Item("Message_On"), String)
			End If
		End Get
		Set(ByVal Value As String)
' Read before the write so Message_On_Changed receives the text being replaced, possibly
' DBNull.Value.
Dim xOld As Object = mdrSource.Item("Message_On")
mdrSource.Item("Message_On") = Value
RaiseEvent Message_On_Changed(xOld)
		End Set
	End Property
	
	Public Property Message_Off() As String
		Get
			If mdrSource.IsNull("Message_Off") Then
				Message_Off = ""
			Else
				Message_Off = DirectCast(mdrSource.Item("Message_Off"), String)
			End If
		End Get
		Set(ByVal Value As String)
Dim xOld As Object = mdrSource.Item("Message_Off")
mdrSource.Item("Message_Off") = Value
RaiseEvent Message_Off_Changed(xOld)
		End Set
	End Property
	
	Public Property Reserved2() As Short
		Get
			If mdrSource.IsNull("Reserved2") Then
				Reserved2 = CType(0, Short)
			Else
				Reserved2 = DirectCast(mdrSource.Item("Reserved2"), Short)
			End If
		End Get
		Set(ByVal Value As Short)
Dim xOld As Object = mdrSource.Item("Reserved2")
mdrSource.Item("Reserved2") = Value
RaiseEvent Reserved2_Changed(xOld)
		End Set
	End Property
	
	#End Region 
	
	#Region "Column Changed Events"
	''' <summary>
	''' Private events: only code inside this class can attach handlers, and a RaiseEvent with no
	''' handler attached does nothing.
	''' </summary>
	Private Event Reg_name_Changed(ByVal xOldValue As Object)
	Private Event Name_Changed(ByVal xOldValue As Object)
	Private Event Unit_Changed(ByVal xOldValue As Object)
	Private Event Point_Changed(ByVal xOldValue As Object)
	Private Event Type_Changed(ByVal xOldValue As Object)
	Private Event Control_Changed(ByVal xOldValue As Object)
	Private Event Reserved1_Changed(ByVal xOldValue As Object)
	Private Event Multiply_Changed(ByVal xOldValue As Object)
	Private Event Message_On_Changed(ByVal xOldValue As Object)
	Private Event Message_Off_Changed(ByVal xOldValue As Object)
	Private Event Reserved2_Changed(ByVal xOldValue As Object)
	
	#End Region 
End Class
