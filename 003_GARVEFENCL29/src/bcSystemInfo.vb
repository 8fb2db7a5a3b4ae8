' Exposes one DataRow of device system properties as typed read/write properties on top of
' cNStepEntity. Getters turn a null column into an empty string or zero. Setters write straight
' into the row and then raise a private change event that carries the previous value.
Imports MELVANEX

''' <summary>
''' This class represent one record from the ble_system_properties table
''' in the SG engine internal bGigaSQL database.
''' </summary>
Public Class bcSystemInfo
	Inherits cNStepEntity
	Public Sub New()
	End Sub
	''' <summary>
	''' The row is handed to the inherited SourceRow property, while every accessor here reads and
	''' writes mdrSource.
	''' </summary>
	Public Sub New(ByRef xdr As DataRow)
		SourceRow = xdr
	End Sub
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property Model_Name As String
		Get
			' DBNull becomes an empty string. DirectCast needs the column to actually hold a
			' String, so any other stored type throws InvalidCastException.
			If mdrSource.IsNull("Model_Name") Then Return ""
			Return DirectCast(mdrSource("Model_Name"), String)
		End Get
		Set(value As String)
			' The old value is captured as Object before it is overwritten, so it can be
			' DBNull.Value when the column was empty.
			Dim iOld = mdrSource("Model_Name")
			mdrSource("Model_Name") = value
			RaiseEvent Model_Name_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property FW_Version As String
		Get
			If mdrSource.IsNull("FW_Version") Then Return ""
			Return DirectCast(mdrSource("FW_Version"), String)
		End Get
		Set(value As String)
			Dim iOld = mdrSource("FW_Version")
			mdrSource("FW_Version") = value
			RaiseEvent FW_Version_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property HW_Version As String
		Get
			If mdrSource.IsNull("HW_Version") Then Return ""
			Return DirectCast(mdrSource("HW_Version"), String)
		End Get
		Set(value As String)
			Dim iOld = mdrSource("HW_Version")
			mdrSource("HW_Version") = value
			RaiseEvent HW_Version_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property Serial_Number As String
		Get
			If mdrSource.IsNull("Serial_Number") Then Return ""
			Return DirectCast(mdrSource("Serial_Number"), String)
		End Get
		Set(value As String)
			Dim iOld = mdrSource("Serial_Number")
			mdrSource("Serial_Number") = value
			RaiseEvent Serial_Number_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property MAC_Address As String
		Get
			If mdrSource.IsNull("MAC_Address") Then Return ""
			Return DirectCast(mdrSource("MAC_Address"), String)
		End Get
		Set(value As String)
			Dim iOld = mdrSource("MAC_Address")
			mdrSource("MAC_Address") = value
			RaiseEvent MAC_Address_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property Check_Sum As UInt16
		Get
			If mdrSource.IsNull("Check_Sum") Then Return 0
			' Unlike the string getters, this uses an implicit conversion rather than DirectCast,
			' so any numeric column type converts. For example, a stored Int32 70000 is out of
			' UInt16 range and throws OverflowException.
			Return mdrSource("Check_Sum")
		End Get
		Set(value As UInt16)
			Dim iOld = mdrSource("Check_Sum")
			mdrSource("Check_Sum") = value
			RaiseEvent Check_Sum_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' Table field object.
	''' </summary>
	Public Property Module_Name As String
		Get
			If mdrSource.IsNull("Module_Name") Then Return ""
			Return DirectCast(mdrSource("Module_Name"), String)
		End Get
		Set(value As String)
			Dim iOld = mdrSource("Module_Name")
			mdrSource("Module_Name") = value
			RaiseEvent Module_Name_Changed(iOld)
		End Set
	End Property
	''' <summary>
	''' These events are Private, so only code inside this class can handle them. When no handler is
	''' attached, RaiseEvent does nothing.
	''' </summary>
	Private Event Model_Name_Changed(ByVal xOldValue As Object)
	Private Event FW_Version_Changed(ByVal xOldValue As Object)
	Private Event HW_Version_Changed(ByVal xOldValue As Object)
	Private Event Serial_Number_Changed(ByVal xOldValue As Object)
	Private Event MAC_Address_Changed(ByVal xOldValue As Object)
	Private Event Check_Sum_Changed(ByVal xOldValue As Object)
	Private Event Module_Name_Changed(ByVal xOldValue As Object)
End Class
