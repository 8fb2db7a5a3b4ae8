''' <summary>
''' Wraps one data row holding the upload schedule, with one property per column.
''' </summary>
Public Class bcUploadCtrl
	Inherits MELVANEX.cNStepEntity

#Region " Field Properties "

#Region " Upload_Mode "
	''' <summary>
	''' Mode selected - 0 (No upload), 1 (every day), 2 (per day of week), 3 (monthly)
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Upload_Mode() As Int16
		Get
			' A null column reads as 0, which the mode list above gives as no upload.
			If mdrSource.IsNull("Upload_Mode") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Upload_Mode"), Int16)
			End If

		End Get
		Set(ByVal value As Int16)
			Dim x As Object
			x = mdrSource("Upload_Mode")
			' Any Int16 is stored, so values outside 0..3 are not rejected here.
			mdrSource("Upload_Mode") = value
			RaiseEvent Upload_Mode_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Upload_Mode being changed.
	''' </summary>

	Private Event Upload_Mode_Changed(ByVal xOldValue As Object)
#End Region
#Region " Upload_Day_Week "
	''' <summary>
	''' Day of the week to upload in case of weekly upload mode
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Upload_Day_Week() As Int16
		Get
			If mdrSource.IsNull("Upload_Day_Week") Then
				Return 0
			Else
				' DirectCast needs an exact Int16 in the column, so an Int32 value throws
				' InvalidCastException.
				Return DirectCast(mdrSource("Upload_Day_Week"), Int16)
			End If

		End Get
		Set(ByVal value As Int16)
			Dim x As Object
			x = mdrSource("Upload_Day_Week")
			mdrSource("Upload_Day_Week") = value
			RaiseEvent Upload_Day_Week_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Upload_Day_Week being changed.
	''' </summary>

	Private Event Upload_Day_Week_Changed(ByVal xOldValue As Object)
#End Region
#Region " Upload_Total "
	''' <summary>
	''' It indicates go upload daily by the end of day,
	''' it's calculated from the value of upload mode
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Upload_Total() As Int16
		Get
			If mdrSource.IsNull("Upload_Total") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Upload_Total"), Int16)
			End If

		End Get
		Set(ByVal value As Int16)
			Dim x As Object
			x = mdrSource("Upload_Total")
			' Setting Upload_Mode does not change this column, so callers must keep the two
			' consistent themselves.
			mdrSource("Upload_Total") = value
			RaiseEvent Upload_Total_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Upload_Total being changed.
	''' </summary>

	Private Event Upload_Total_Changed(ByVal xOldValue As Object)
#End Region
#Region " Upload_Reserved1 "
	''' <summary>
	''' Empty image of Upload_Total
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Upload_Reserved1() As Int16
		Get
			If mdrSource.IsNull("Upload_Reserved1") Then
				Return 0
			Else
				Return DirectCast(mdrSource("Upload_Reserved1"), Int16)
			End If

		End Get
		Set(ByVal value As Int16)
			Dim x As Object
			x = mdrSource("Upload_Reserved1")
			mdrSource("Upload_Reserved1") = value
			RaiseEvent Upload_Reserved1_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Upload_Reserved1 being changed.
	''' </summary>

	Private Event Upload_Reserved1_Changed(ByVal xOldValue As Object)
#End Region
#Region " Upload_Hour_Day "
	''' <summary>
	''' Start time to uploade in 24-hour format
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>

	Public Property Upload_Hour_Day() As UInteger
		Get
			If mdrSource.IsNull("Upload_Hour_Day") Then
				Return 0
			Else
				' CType to UInteger throws OverflowException for a negative stored value such as
				' -1.
				Return CType(mdrSource("Upload_Hour_Day"), UInteger)
			End If

		End Get
		Set(ByVal value As UInteger)
			Dim x As Object
			x = mdrSource("Upload_Hour_Day")
			mdrSource("Upload_Hour_Day") = value
			RaiseEvent Upload_Hour_Day_Changed(x)
		End Set
	End Property
	''' <summary>
	''' Event handler delegate for Upload_Hour_Day being changed.
	''' </summary>

	Private Event Upload_Hour_Day_Changed(ByVal xOldValue As Object)
#End Region

#End Region 'Field properties

#Region " Constructors "

	Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' ByRef is unused because xdr is never reassigned, and the base parameterless constructor runs
	''' first.
	''' </summary>
	Sub New(ByRef xdr As DataRow)
		SourceRow = xdr
	End Sub
#End Region


End Class 'bcUploadCtrl
