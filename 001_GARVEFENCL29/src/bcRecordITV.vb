''' <summary>
''' Wraps one data row, and each property reads and writes the column of the same name, so the row
''' must contain every column used here.
''' </summary>
Public Class bcRecordITV
	Inherits MELVANEX.cNStepEntity

#Region " Field Properties "

#Region " Reg_name "
	''' <summary>
	''' Register Name for Interval
	''' </summary>
	''' <value>String</value>
	''' <returns>String</returns>

	Public Property Reg_name() As String
		Get
			' A null column reads as "", so callers cannot tell an unset name from an empty one.
			If mdrSource.IsNull("Reg_name") Then
				Return ""
			Else
				Return DirectCast(mdrSource("Reg_name"), String)
			End If

		End Get
		Set(ByVal value As String)
			Dim x As Object
			' The prior value is read before the write so the event can report it, and it is
			' DBNull when the column was null.
			x = mdrSource("Reg_name")
			mdrSource("Reg_name") = value
			' The event fires on every assignment, even when the new value equals the old one, and
			' being Private it can only be handled inside this class.
			RaiseEvent Reg_name_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Reg_name being changed.
	''' </summary>

	Private Event Reg_name_Changed(ByVal xOldValue As Object)
#End Region
#Region " Start_Minute "
	''' <summary>
	''' Start time minute for Interval
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Start_Minute() As Int16
		Get
			' A null column reads as 0, the same as a real start of minute 0.
			If mdrSource.IsNull("Start_Minute") Then
				Return 0
			Else
				' DirectCast needs the boxed value to be exactly Int16, so a column holding an
				' Int32 5 throws InvalidCastException even though 5 fits.
				Return DirectCast(mdrSource("Start_Minute"), Int16)
			End If

		End Get
		Set(ByVal value As Int16)
			Dim x As Object
			x = mdrSource("Start_Minute")
			' No range check is made here, so a minute of 75 is stored as given.
			mdrSource("Start_Minute") = value
			RaiseEvent Start_Minute_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Start_Minute being changed.
	''' </summary>

	Private Event Start_Minute_Changed(ByVal xOldValue As Object)
#End Region
#Region " Start_Hour "
	''' <summary>
	''' Start time hour for Interval
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Start_Hour() As Int16
		Get
			If mdrSource.IsNull("Start_Hour") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Start_Hour"), Int16)
			End If

		End Get
		Set(ByVal value As Int16)
			Dim x As Object
			x = mdrSource("Start_Hour")
			mdrSource("Start_Hour") = value
			RaiseEvent Start_Hour_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Start_Hour being changed.
	''' </summary>

	Private Event Start_Hour_Changed(ByVal xOldValue As Object)
#End Region
#Region " Stop_Minute "
	''' <summary>
	''' Stop time minute for Interval
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Stop_Minute() As Int16
		Get
			If mdrSource.IsNull("Stop_Minute") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Stop_Minute"), Int16)
			End If

		End Get
		Set(ByVal value As Int16)
			Dim x As Object
			x = mdrSource("Stop_Minute")
			mdrSource("Stop_Minute") = value
			RaiseEvent Stop_Minute_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Stop_Minute being changed.
	''' </summary>

	Private Event Stop_Minute_Changed(ByVal xOldValue As Object)
#End Region
#Region " Stop_Hour "
	''' <summary>
	''' Stop time hour for Interval
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Stop_Hour() As Int16
		Get
			If mdrSource.IsNull("Stop_Hour") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Stop_Hour"), Int16)
			End If

		End Get
		Set(ByVal value As Int16)
			Dim x As Object
			x = mdrSource("Stop_Hour")
			mdrSource("Stop_Hour") = value
			RaiseEvent Stop_Hour_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Stop_Hour being changed.
	''' </summary>

	Private Event Stop_Hour_Changed(ByVal xOldValue As Object)
#End Region
#Region " Interval "
	''' <summary>
	''' Interval time Of registers is recorded
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Interval() As UInt16
		Get
			If mdrSource.IsNull("Interval") Then
				Return 0
			Else
				' CType converts instead of demanding the exact type, so a wider column works
				' while the value stays in 0..65535, and 70000 or -1 throws OverflowException.
				Return CType(mdrSource("Interval"), UInt16)
			End If

		End Get
		Set(ByVal value As UInt16)
			Dim x As Object
			x = mdrSource("Interval")
			mdrSource("Interval") = value
			RaiseEvent Interval_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Interval being changed.
	''' </summary>

	Private Event Interval_Changed(ByVal xOldValue As Object)
#End Region
#Region " Average "
	''' <summary>
	''' Average time of registers is recorded
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Average() As UInt16
		Get
			If mdrSource.IsNull("Average") Then
				Return 0
			Else
				Return CType(mdrSource("Average"), UInt16)
			End If

		End Get
		Set(ByVal value As UInt16)
			Dim x As Object
			x = mdrSource("Average")
			mdrSource("Average") = value
			RaiseEvent Average_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Average being changed.
	''' </summary>

	Private Event Average_Changed(ByVal xOldValue As Object)
#End Region

#End Region 'Field properties

#Region " Constructors "

	Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' ByRef has no effect because xdr is never reassigned, and the parameterless base constructor
	''' still runs first.
	''' </summary>
	Sub New(ByRef xdr As DataRow)
		SourceRow = xdr
	End Sub
#End Region


End Class 'bcRecordITV
