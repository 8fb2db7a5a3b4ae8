''' <summary>
''' Wraps one data row in the same way, with every property a string except Check_Sum.
''' </summary>
Public Class bcSystemInfo
	Inherits MELVANEX.cNStepEntity

#Region " Field Properties "

#Region " Model_Name "
	''' <summary>
	''' Product model name description
	''' </summary>
	''' <value>String</value>
	''' <returns>String</returns>

	Public Property Model_Name() As String
		Get
			' A null column reads as "", so an unset descriptor looks the same as an empty one.
			If mdrSource.IsNull("Model_Name") Then
				Return ""
			Else
				' DirectCast needs a String in the column, so a number stored there throws
				' InvalidCastException instead of being formatted.
				Return DirectCast(mdrSource("Model_Name"), String)
			End If

		End Get
		Set(ByVal value As String)
			Dim x As Object
			' The old value is captured before the write so the event can carry it, and it may be
			' DBNull.
			x = mdrSource("Model_Name")
			mdrSource("Model_Name") = value
			' The event fires on every assignment, including one that repeats the current value.
			RaiseEvent Model_Name_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Model_Name being changed.
	''' </summary>

	Private Event Model_Name_Changed(ByVal xOldValue As Object)
#End Region
#Region " FW_Version "
	''' <summary>
	''' Firmware version descriptor
	''' </summary>
	''' <value>String</value>
	''' <returns>String</returns>

	Public Property FW_Version() As String
		Get
			If mdrSource.IsNull("FW_Version") Then
				Return ""
			Else
				Return DirectCast(mdrSource("FW_Version"), String)
			End If

		End Get
		Set(ByVal value As String)
			Dim x As Object
			x = mdrSource("FW_Version")
			mdrSource("FW_Version") = value
			RaiseEvent FW_Version_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for FW_Version being changed.
	''' </summary>

	Private Event FW_Version_Changed(ByVal xOldValue As Object)
#End Region
#Region " HW_Version "
	''' <summary>
	''' Hardware version descriptor
	''' </summary>
	''' <value>String</value>
	''' <returns>String</returns>

	Public Property HW_Version() As String
		Get
			If mdrSource.IsNull("HW_Version") Then
				Return ""
			Else
				Return DirectCast(mdrSource("HW_Version"), String)
			End If

		End Get
		Set(ByVal value As String)
			Dim x As Object
			x = mdrSource("HW_Version")
			mdrSource("HW_Version") = value
			RaiseEvent HW_Version_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for HW_Version being changed.
	''' </summary>

	Private Event HW_Version_Changed(ByVal xOldValue As Object)
#End Region
#Region " Serial_Number "
	''' <summary>
	''' Serial Number descriptor
	''' </summary>
	''' <value>String</value>
	''' <returns>String</returns>

	Public Property Serial_Number() As String
		Get
			If mdrSource.IsNull("Serial_Number") Then
				Return ""
			Else
				Return DirectCast(mdrSource("Serial_Number"), String)
			End If

		End Get
		Set(ByVal value As String)
			Dim x As Object
			x = mdrSource("Serial_Number")
			mdrSource("Serial_Number") = value
			RaiseEvent Serial_Number_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Serial_Number being changed.
	''' </summary>

	Private Event Serial_Number_Changed(ByVal xOldValue As Object)
#End Region
#Region " MAC_Address "
	''' <summary>
	''' MAC Address descriptor
	''' </summary>
	''' <value>String</value>
	''' <returns>String</returns>

	Public Property MAC_Address() As String
		Get
			If mdrSource.IsNull("MAC_Address") Then
				Return ""
			Else
				Return DirectCast(mdrSource("MAC_Address"), String)
			End If

		End Get
		Set(ByVal value As String)
			Dim x As Object
			x = mdrSource("MAC_Address")
			mdrSource("MAC_Address") = value
			RaiseEvent MAC_Address_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for MAC_Address being changed.
	''' </summary>

	Private Event MAC_Address_Changed(ByVal xOldValue As Object)
#End Region
#Region " Check_Sum "
	''' <summary>
	''' Use for Verification of Configuration file
	''' </summary>
	''' <value>Short</value>
	''' <returns>Short</returns>

	Public Property Check_Sum() As UInt16
		Get
			' A null column reads as 0, which cannot be told apart from a checksum that really is
			' 0.
			If mdrSource.IsNull("Check_Sum") Then
				Return 0
			Else
				' CType accepts any numeric column whose value lies in 0..65535, so an Int32 of -1
				' throws OverflowException.
				Return CType(mdrSource("Check_Sum"), UInt16)
			End If

		End Get
		Set(ByVal value As UInt16)
			Dim x As Object
			x = mdrSource("Check_Sum")
			' The value is stored as given, and nothing here recomputes it or checks it against
			' the other fields.
			mdrSource("Check_Sum") = value
			RaiseEvent Check_Sum_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Check_Sum being changed.
	''' </summary>

	Private Event Check_Sum_Changed(ByVal xOldValue As Object)
#End Region
#Region " Module_Name "
	''' <summary>
	''' Module Name descriptor
	''' </summary>
	''' <value>String</value>
	''' <returns>String</returns>

	Public Property Module_Name() As String
		Get
			If mdrSource.IsNull("Module_Name") Then
				Return ""
			Else
				Return DirectCast(mdrSource("Module_Name"), String)
			End If

		End Get
		Set(ByVal value As String)
			Dim x As Object
			x = mdrSource("Module_Name")
			mdrSource("Module_Name") = value
			RaiseEvent Module_Name_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Module_Name being changed.
	''' </summary>

	Private Event Module_Name_Changed(ByVal xOldValue As Object)
#End Region

#End Region 'Field properties

#Region " Constructors "

	Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' ByRef is not needed since xdr is only read, and VB calls the parameterless base constructor
	''' before SourceRow is set.
	''' </summary>
	Sub New(ByRef xdr As DataRow)
		SourceRow = xdr
	End Sub

#End Region


End Class 'bcSystemInfo
