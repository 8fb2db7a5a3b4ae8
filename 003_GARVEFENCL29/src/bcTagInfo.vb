Imports MELVANEX

''' <summary>
''' Wraps one row of the "TagInfo" page. Each property reads and writes the column of the same
''' name in mdrSource.
''' </summary>
Public Class bcTagInfo
	Inherits cNStepEntity
	Public Sub New()
	End Sub
	Public Sub New(ByRef xdr As DataRow)
		SourceRow = xdr
	End Sub
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property Reg_name As String
		Get
			' Null reads as an empty string here and as 0 for the numeric fields below.
			If mdrSource.IsNull("Reg_name") Then Return ""
			Return DirectCast(mdrSource("Reg_name"), String)
		End Get
		Set(value As String)
			Dim iOld = mdrSource("Reg_name")
			mdrSource("Reg_name") = value
			RaiseEvent Reg_name_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property value As UInt32
		Get
			If mdrSource.IsNull("value") Then Return 0
			' The boxed value is converted to UInt32 at run time; a negative value or one above
			' 4294967295 raises OverflowException.
			Return mdrSource("value")
		End Get
		Set(value As UInt32)
			Dim iOld = mdrSource("value")
			' Inside this setter, value names the parameter, not the property, so the new number
			' is stored.
			mdrSource("value") = value
			RaiseEvent value_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property name As String
		Get
			If mdrSource.IsNull("name") Then Return ""
			Return DirectCast(mdrSource("name"), String)
		End Get
		Set(value As String)
			Dim iOld = mdrSource("name")
			mdrSource("name") = value
			RaiseEvent name_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property ctrl As Int16
		Get
			If mdrSource.IsNull("ctrl") Then Return 0
			' DirectCast needs the column to hold exactly Int16; a boxed Int32 or Byte raises
			' InvalidCastException instead of being converted.
			Return DirectCast(mdrSource("ctrl"), Int16)
		End Get
		Set(value As Int16)
			Dim iOld = mdrSource("ctrl")
			mdrSource("ctrl") = value
			RaiseEvent ctrl_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property data_type As Int16
		Get
			If mdrSource.IsNull("data_type") Then Return 0
			Return DirectCast(mdrSource("data_type"), Int16)
		End Get
		Set(value As Int16)
			Dim iOld = mdrSource("data_type")
			mdrSource("data_type") = value
			RaiseEvent data_type_Changed(iOld)
		End Set
	End Property
	Private Event Reg_name_Changed(ByVal xOldValue As Object)
	Private Event value_Changed(ByVal xOldValue As Object)
	Private Event name_Changed(ByVal xOldValue As Object)
	Private Event ctrl_Changed(ByVal xOldValue As Object)
	Private Event data_type_Changed(ByVal xOldValue As Object)
End Class
