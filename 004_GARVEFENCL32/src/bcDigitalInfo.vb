Option Strict Off
Option Explicit On
''' <summary>
''' Typed view over one table row. Each column name below must match a column in that row's table,
''' or the row lookup throws.
''' </summary>
Public Class bcDigitalInfo 
	Inherits MELVANEX.cNStepEntity
	''' <summary>
	''' レジスター名
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Reg_name As String
    	Get
			' A database null reads as "" here, so a null name and an empty name cannot be told
			' apart.
			If (mdrSource.IsNull("Reg_name")) Then
				Return ""
			Else
			    ' DirectCast needs the stored value to already be a String. A column of another
			    ' type throws InvalidCastException instead of converting.
			    Return DirectCast(mdrSource("Reg_name"), String) 
			End If
		End Get
		Set(Value As String)
			' The old value is read before the write so the event can report it. It stays as
			' Object and may be DBNull.Value when the column was null.
			Dim xoldValue = mdrSource("Reg_name")
			mdrSource("Reg_name") = Value
			' The event is raised on every assignment, even when the new value equals the old one.
			RaiseEvent Reg_name_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' 名称
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Name As String
    	Get
			If (mdrSource.IsNull("Name")) Then
				Return ""
			Else
			    Return DirectCast(mdrSource("Name"), String) 
			End If
		End Get
		Set(Value As String)
			Dim xoldValue = mdrSource("Name")
			mdrSource("Name") = Value
			RaiseEvent Name_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' 単位
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Unit As String
    	Get
			If (mdrSource.IsNull("Unit")) Then
				Return ""
			Else
			    Return DirectCast(mdrSource("Unit"), String) 
			End If
		End Get
		Set(Value As String)
			Dim xoldValue = mdrSource("Unit")
			mdrSource("Unit") = Value
			RaiseEvent Unit_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' ポイ ント
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Point As Short
    	Get
			' A null point reads as 0, so it looks the same as a stored point 0.
			If (mdrSource.IsNull("Point")) Then
				Return 0
			Else
			    ' The boxed value must be exactly Int16. A column typed Int32 makes this cast
			    ' throw rather than narrow.
			    Return DirectCast(mdrSource("Point"), Short) 
			End If
		End Get
		Set(Value As Short)
			Dim xoldValue = mdrSource("Point")
			mdrSource("Point") = Value
			RaiseEvent Point_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' タイプ
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Type As Short
    	Get
			If (mdrSource.IsNull("Type")) Then
				Return 0
			Else
			    ' Like Point, this needs an Int16 column. Any other numeric type throws.
			    Return DirectCast(mdrSource("Type"), Short) 
			End If
		End Get
		Set(Value As Short)
			Dim xoldValue = mdrSource("Type")
			mdrSource("Type") = Value
			RaiseEvent Type_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' コントロール
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Control As Short
    	Get
			If (mdrSource.IsNull("Control")) Then
				Return 0
			Else
			    ' Like Point, this needs an Int16 column. Any other numeric type throws.
			    Return DirectCast(mdrSource("Control"), Short) 
			End If
		End Get
		Set(Value As Short)
			Dim xoldValue = mdrSource("Control")
			mdrSource("Control") = Value
			RaiseEvent Control_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' SSCP QUAL 
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Reserved1 As Short
    	Get
			If (mdrSource.IsNull("Reserved1")) Then
				Return 0
			Else
			    Return DirectCast(mdrSource("Reserved1"), Short) 
			End If
		End Get
		Set(Value As Short)
			Dim xoldValue = mdrSource("Reserved1")
			mdrSource("Reserved1") = Value
			RaiseEvent Reserved1_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' 乗数
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Multiply As Single
    	Get
			' A null multiplier reads as 0, not 1. A value of 12.5 scaled by it therefore becomes
			' 0, not 12.5.
			If (mdrSource.IsNull("Multiply")) Then
				Return 0
			Else
			    ' The stored value must be exactly Single. A Double column throws here.
			    Return DirectCast(mdrSource("Multiply"), Single) 
			End If
		End Get
		Set(Value As Single)
			Dim xoldValue = mdrSource("Multiply")
			mdrSource("Multiply") = Value
			RaiseEvent Multiply_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' メッセージ（On）
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Message_On As String
    	Get
			If (mdrSource.IsNull("Message_On")) Then
				Return ""
			Else
			    Return DirectCast(mdrSource("Message_On"), String) 
			End If
		End Get
		Set(Value As String)
			Dim xoldValue = mdrSource("Message_On")
			mdrSource("Message_On") = Value
			RaiseEvent Message_On_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' メッセージ（Off）
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Message_Off As String
    	Get
			If (mdrSource.IsNull("Message_Off")) Then
				Return ""
			Else
			    Return DirectCast(mdrSource("Message_Off"), String) 
			End If
		End Get
		Set(Value As String)
			Dim xoldValue = mdrSource("Message_Off")
			mdrSource("Message_Off") = Value
			RaiseEvent Message_Off_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' SSCP QUAL 
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Reserved2 As Short
    	Get
			If (mdrSource.IsNull("Reserved2")) Then
				Return 0
			Else
			    Return DirectCast(mdrSource("Reserved2"), Short) 
			End If
		End Get
		Set(Value As Short)
			Dim xoldValue = mdrSource("Reserved2")
			mdrSource("Reserved2") = Value
			RaiseEvent Reserved2_Changed(xoldValue)
		End Set
	End Property
	''' <summary>
	''' レジスター名
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Reg_name）の値が変わった時に発生します</remarks>
	Private Event Reg_name_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' 名称
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Name）の値が変わった時に発生します</remarks>
	Private Event Name_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' 単位
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Unit）の値が変わった時に発生します</remarks>
	Private Event Unit_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' ポイ ント
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Point）の値が変わった時に発生します</remarks>
	Private Event Point_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' タイプ
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Type）の値が変わった時に発生します</remarks>
	Private Event Type_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' コントロール
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Control）の値が変わった時に発生します</remarks>
	Private Event Control_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' SSCP QUAL 
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Reserved1）の値が変わった時に発生します</remarks>
	Private Event Reserved1_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' 乗数
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Multiply）の値が変わった時に発生します</remarks>
	Private Event Multiply_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' メッセージ（On）
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Message_On）の値が変わった時に発生します</remarks>
	Private Event Message_On_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' メッセージ（Off）
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Message_Off）の値が変わった時に発生します</remarks>
	Private Event Message_Off_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' SSCP QUAL 
	''' </summary>
	''' <param name="xOldValue"></param>
	''' <remarks>Step2プロパティ（Reserved2）の値が変わった時に発生します</remarks>
	Private Event Reserved2_Changed(ByVal xOldValue As Object)
	''' <summary>
	''' No row is assigned here. The properties need SourceRow set before use.
	''' </summary>
	Public Sub New()
		MyBase.New()
		' NOP
	End Sub

	''' <summary>
	''' The row is attached, not copied, so the setters write straight into the caller's table row.
	''' </summary>
	Public Sub New(ByRef xdr As System.Data.DataRow)
		MyBase.New()
		Me.SourceRow = xdr
	End Sub

End Class
