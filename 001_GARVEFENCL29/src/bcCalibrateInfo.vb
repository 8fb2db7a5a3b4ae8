' Exposes one calibration record held in a DataRow as typed properties: a text register name, plus
' a zero value and a span value for each of four input ranges. Every getter reads its column from
' the inherited mdrSource and turns DBNull into an empty string or 0. Every setter saves the
' cell's prior content, writes the new value into the row, and raises a private change event
' carrying that prior content. Nothing is cached, so each read reflects the row's current
' contents.
Option Strict Off
Option Explicit On
Imports MELVANEX
Public Class bcCalibrateInfo
	Inherits MELVANEX.cNStepEntity
	'List<bcCalibrateInfo> Usage Note:
	'1. Declaration
	'     Dim xyzlist as List<bcCalibrateInfo>
	'2. Add
	'     xyzlist.Add(New bcCalibrateInfo(args))
	'3. Remove
	'     xyzlist.Remove(New bcCalibrateInfo(args))
	
	Public Sub New()
		' Sets no row of its own, so the properties below only work once mdrSource refers to a row
		' that has these columns.
		MyBase.New()
	End Sub
	
	''' <summary>
	''' Hands the row to the inherited SourceRow property; the properties read and write mdrSource
	''' by column name, and DataRow throws ArgumentException for a name its table lacks.
	''' </summary>
	Public Sub New(ByRef xdr As System.Data.DataRow)
		SourceRow = xdr
	End Sub
	
	#Region "Column Properties"
	Public Property Reg_name() As String
		Get
			' A DBNull cell reads as an empty string rather than Nothing, so callers cannot tell
			' an empty name from a missing one.
			If mdrSource.IsNull("Reg_name") Then
				Reg_name = ""
			Else
				Reg_name = DirectCast(mdrSource.Item("Reg_name"), String)
			End If
		End Get
		Set(ByVal Value As String)
' The old cell is read before the write so the event carries the replaced value, which is
' DBNull.Value for a column never set.
Dim xOld As Object = mdrSource.Item("Reg_name")
mdrSource.Item("Reg_name") = Value
RaiseEvent Reg_name_Changed(xOld)
		End Set
	End Property
	
	Public Property Zero_0_100_mV() As Single
		Get
			' DirectCast needs a boxed Single exactly: a cell holding 2.5 typed as Double throws
			' InvalidCastException instead of converting, while DBNull gives 0.
			If mdrSource.IsNull("Zero_0_100_mV") Then
				Zero_0_100_mV = CType(0, Single)
			Else
				Zero_0_100_mV = DirectCast(mdrSource.Item("Zero_0_100_mV"), Single)
			End If
		End Get
		Set(ByVal Value As Single)
Dim xOld As Object = mdrSource.Item("Zero_0_100_mV")
mdrSource.Item("Zero_0_100_mV") = Value
RaiseEvent Zero_0_100_mV_Changed(xOld)
		End Set
	End Property
	
	Public Property Zero_0_500_mV() As Single
		Get
			If mdrSource.IsNull("Zero_0_500_mV") Then
				Zero_0_500_mV = CType(0, Single)
			Else
				Zero_0_500_mV = DirectCast(mdrSource.Item("Zero_0_500_mV"), Single)
			End If
		End Get
		Set(ByVal Value As Single)
Dim xOld As Object = mdrSource.Item("Zero_0_500_mV")
mdrSource.Item("Zero_0_500_mV") = Value
RaiseEvent Zero_0_500_mV_Changed(xOld)
		End Set
	End Property
	
	Public Property Zero_0_1_Volt() As Single
		Get
			If mdrSource.IsNull("Zero_0_1_Volt") Then
				Zero_0_1_Volt = CType(0, Single)
			Else
				Zero_0_1_Volt = DirectCast(mdrSource.Item("Zero_0_1_Volt"), Single)
			End If
		End Get
		Set(ByVal Value As Single)
Dim xOld As Object = mdrSource.Item("Zero_0_1_Volt")
mdrSource.Item("Zero_0_1_Volt") = Value
RaiseEvent Zero_0_1_Volt_Changed(xOld)
		End Set
	End Property
	
	Public Property Zero_0_2_Volt() As Single
		Get
			If mdrSource.IsNull("Zero_0_2_Volt") Then
				Zero_0_2_Volt = CType(0, Single)
			Else
				Zero_0_2_Volt = DirectCast(mdrSource.Item("Zero_0_2_Volt"), Single)
			End If
		End Get
		Set(ByVal Value As Single)
Dim xOld As Object = mdrSource.Item("Zero_0_2_Volt")
mdrSource.Item("Zero_0_2_Volt") = Value
RaiseEvent Zero_0_2_Volt_Changed(xOld)
		End Set
	End Property
	
	''' <summary>
	''' Spans follow the same null-to-zero rule as the zero values, so a stored span of 0 and a
	''' missing span read the same.
	''' </summary>
	Public Property Span_0_100_mV() As Single
		Get
			If mdrSource.IsNull("Span_0_100_mV") Then
				Span_0_100_mV = CType(0, Single)
			Else
				Span_0_100_mV = DirectCast(mdrSource.Item("Span_0_100_mV"), Single)
			End If
		End Get
		Set(ByVal Value As Single)
Dim xOld As Object = mdrSource.Item("Span_0_100_mV")
mdrSource.Item("Span_0_100_mV") = Value
RaiseEvent Span_0_100_mV_Changed(xOld)
		End Set
	End Property
	
	Public Property Span_0_500_mV() As Single
		Get
			If mdrSource.IsNull("Span_0_500_mV") Then
				Span_0_500_mV = CType(0, Single)
			Else
				Span_0_500_mV = DirectCast(mdrSource.Item("Span_0_500_mV"), Single)
			End If
		End Get
		Set(ByVal Value As Single)
Dim xOld As Object = mdrSource.Item("Span_0_500_mV")
mdrSource.Item("Span_0_500_mV") = Value
RaiseEvent Span_0_500_mV_Changed(xOld)
		End Set
	End Property
	
	Public Property Span_0_1_Volt() As Single
		Get
			If mdrSource.IsNull("Span_0_1_Volt") Then
				Span_0_1_Volt = CType(0, Single)
			Else
				Span_0_1_Volt = DirectCast(mdrSource.Item("Span_0_1_Volt"), Single)
			End If
		End Get
		Set(ByVal Value As Single)
Dim xOld As Object = mdrSource.Item("Span_0_1_Volt")
mdrSource.Item("Span_0_1_Volt") = Value
RaiseEvent Span_0_1_Volt_Changed(xOld)
		End Set
	End Property
	
	Public Property Span_0_2_Volt() As Single
		Get
			If mdrSource.IsNull("Span_0_2_Volt") Then
				Span_0_2_Volt = CType(0, Single)
			Else
				Span_0_2_Volt = DirectCast(mdrSource.Item("Span_0_2_Volt"), Single)
			End If
		End Get
		Set(ByVal Value As Single)
Dim xOld As Object = mdrSource.Item("Span_0_2_Volt")
mdrSource.Item("Span_0_2_Volt") = Value
RaiseEvent Span_0_2_Volt_Changed(xOld)
		End Set
	End Property
	
	#End Region 
	
	#Region "Column Changed Events"
	''' <summary>
	''' Being Private, these events can only be handled inside this class; each is raised after its
	''' column is updated, with the value that was replaced.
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
	
	#End Region 
End Class
