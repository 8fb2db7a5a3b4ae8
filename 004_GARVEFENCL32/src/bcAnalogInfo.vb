' Maps one DataRow onto typed properties for an analog channel record, reading and writing columns
' by name through the mdrSource row held by the cNStepEntity base. Each getter turns a database
' null into an empty string or zero, so a null and a stored zero or empty value read the same.
' Each setter keeps the column's current value, writes the new one and then raises a private
' per-column event with that old value. A row must be attached, by the editing constructor or
' through SourceRow, before any property is used.
Imports MELVANEX.CONSTANTS
Imports MELVANEX.ADO

Public Class bcAnalogInfo : Inherits MELVANEX.cNStepEntity

#Region "顯示的欄位"

    ''' <summary>
    ''' Used when adding a record; it attaches no row, so a row has to reach the base before any
    ''' property touches mdrSource.
    ''' </summary>
    Public Sub New()    '新增記錄時使用的建構子
    End Sub

    ''' <summary>
    ''' Used when editing; it attaches the row through the base's SourceRow property, and every
    ''' property afterwards reads and writes that same row.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)  '編輯記是材使用的建構子
        SourceRow = xdr
    End Sub

    ''' <summary>
    ''' The column names inside each property must match the DataTable's column names exactly, or
    ''' the row lookup fails at run time.
    ''' </summary>
    Public Property Reg_name() As String
        Get
            ' A DBNull column yields "" rather than Nothing, so callers can use the string without
            ' a null check.
            If mdrSource.IsNull("Reg_name") Then Return ""
            ' DirectCast needs the boxed value to already be a String; a column holding any other
            ' type throws InvalidCastException rather than converting.
            Return DirectCast(mdrSource("Reg_name"), String)
        End Get
        Set(ByVal Value As String)
            ' The old value is read before the write so the event can carry it; it may be
            ' DBNull.Value when the column was null.
            Dim xOldValue As Object = mdrSource("Reg_name")
            mdrSource("Reg_name") = Value
            ' The event fires on every assignment, even when the new value equals the old one,
            ' because no comparison is made.
            RaiseEvent Reg_name_Changed(xOldValue)
        End Set
    End Property


    Public Property Name() As String
        Get
            If mdrSource.IsNull("Name") Then Return ""
            Return DirectCast(mdrSource("Name"), String)
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object = mdrSource("Name")
            mdrSource("Name") = Value
            RaiseEvent Name_Changed(xOldValue)
        End Set
    End Property


    Public Property Unit() As String
        Get
            If mdrSource.IsNull("Unit") Then Return ""
            Return DirectCast(mdrSource("Unit"), String)
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object = mdrSource("Unit")
            mdrSource("Unit") = Value
            RaiseEvent Unit_Changed(xOldValue)
        End Set
    End Property


    ''' <summary>
    ''' A null Point and a stored Point of 0 both read as 0, so this property alone cannot tell them
    ''' apart.
    ''' </summary>
    Public Property Point() As Short
        Get
            If mdrSource.IsNull("Point") Then Return 0
            ' DirectCast to Short only works if the column stores Int16; a column typed Integer,
            ' for example holding 5 as Int32, throws instead of narrowing.
            Return DirectCast(mdrSource("Point"), Short)
        End Get
        Set(ByVal Value As Short)
            Dim xOldValue As Object = mdrSource("Point")
            mdrSource("Point") = Value
            RaiseEvent Point_Changed(xOldValue)
        End Set
    End Property


    ''' <summary>
    ''' Brackets are needed because Type is a Visual Basic keyword; the column itself is still named
    ''' "Type".
    ''' </summary>
    Public Property [Type]() As Short
        Get
            If mdrSource.IsNull("Type") Then Return 0
            Return DirectCast(mdrSource("Type"), Short)
        End Get
        Set(ByVal Value As Short)
            Dim xOldValue As Object = mdrSource("Type")
            mdrSource("Type") = Value
            RaiseEvent Type_Changed(xOldValue)
        End Set
    End Property


    Public Property Control() As Short
        Get
            If mdrSource.IsNull("Control") Then Return 0
            Return DirectCast(mdrSource("Control"), Short)
        End Get
        Set(ByVal Value As Short)
            Dim xOldValue As Object = mdrSource("Control")
            mdrSource("Control") = Value
            RaiseEvent Control_Changed(xOldValue)
        End Set
    End Property


    Public Property Reserved() As String
        Get
            If mdrSource.IsNull("Reserved") Then Return ""
            Return DirectCast(mdrSource("Reserved"), String)
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object = mdrSource("Reserved")
            mdrSource("Reserved") = Value
            RaiseEvent Reserved_Changed(xOldValue)
        End Set
    End Property


    ''' <summary>
    ''' The Single properties that follow follow the same null-to-zero rule, so a null Maximum_Input
    ''' and a null Minimum_Input both give 0.
    ''' </summary>
    Public Property Maximum_Input() As Single
        Get
            If mdrSource.IsNull("Maximum_Input") Then Return 0
            ' The column must store Single; a Double such as 10.5 boxed as Double fails DirectCast
            ' to Single rather than being converted.
            Return DirectCast(mdrSource("Maximum_Input"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Maximum_Input")
            ' Assigning a Single into the row relies on the DataTable column accepting it; the old
            ' value captured above keeps its original boxed type.
            mdrSource("Maximum_Input") = Value
            RaiseEvent Maximum_Input_Changed(xOldValue)
        End Set
    End Property


    Public Property Minimum_Input() As Single
        Get
            If mdrSource.IsNull("Minimum_Input") Then Return 0
            Return DirectCast(mdrSource("Minimum_Input"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Minimum_Input")
            mdrSource("Minimum_Input") = Value
            RaiseEvent Minimum_Input_Changed(xOldValue)
        End Set
    End Property


    Public Property Maximum_Output() As Single
        Get
            If mdrSource.IsNull("Maximum_Output") Then Return 0
            Return DirectCast(mdrSource("Maximum_Output"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Maximum_Output")
            mdrSource("Maximum_Output") = Value
            RaiseEvent Maximum_Output_Changed(xOldValue)
        End Set
    End Property


    Public Property Minimum_Output() As Single
        Get
            If mdrSource.IsNull("Minimum_Output") Then Return 0
            Return DirectCast(mdrSource("Minimum_Output"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Minimum_Output")
            mdrSource("Minimum_Output") = Value
            RaiseEvent Minimum_Output_Changed(xOldValue)
        End Set
    End Property


    Public Property Resister_Terminator() As Single
        Get
            If mdrSource.IsNull("Resister_Terminator") Then Return 0
            Return DirectCast(mdrSource("Resister_Terminator"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Resister_Terminator")
            mdrSource("Resister_Terminator") = Value
            RaiseEvent Resister_Terminator_Changed(xOldValue)
        End Set
    End Property


    Public Property Span_Compensate() As Single
        Get
            If mdrSource.IsNull("Span_Compensate") Then Return 0
            Return DirectCast(mdrSource("Span_Compensate"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Span_Compensate")
            mdrSource("Span_Compensate") = Value
            RaiseEvent Span_Compensate_Changed(xOldValue)
        End Set
    End Property


    Public Property Zero_Compensate() As Single
        Get
            If mdrSource.IsNull("Zero_Compensate") Then Return 0
            Return DirectCast(mdrSource("Zero_Compensate"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Zero_Compensate")
            mdrSource("Zero_Compensate") = Value
            RaiseEvent Zero_Compensate_Changed(xOldValue)
        End Set
    End Property


    Public Property Bias_Compensate() As Single
        Get
            If mdrSource.IsNull("Bias_Compensate") Then Return 0
            Return DirectCast(mdrSource("Bias_Compensate"), Single)
        End Get
        Set(ByVal Value As Single)
            Dim xOldValue As Object = mdrSource("Bias_Compensate")
            mdrSource("Bias_Compensate") = Value
            RaiseEvent Bias_Compensate_Changed(xOldValue)
        End Set
    End Property

#End Region

#Region "事件處理"

    ''' <summary>
    ''' The events are Private, so only code inside this class can attach handlers; each receives
    ''' the value the column held before the setter wrote to it.
    ''' </summary>
    Private Event Reg_name_Changed(ByVal xOldValue As Object)  '字串欄位變更時
    Private Event Name_Changed(ByVal xOldValue As Object)  '字串欄位變更時
    Private Event Unit_Changed(ByVal xOldValue As Object)  '字串欄位變更時
    Private Event Point_Changed(ByVal xOldValue As Object)  '數字欄位變更時
    Private Event Type_Changed(ByVal xOldValue As Object)  '數字欄位變更時
    Private Event Control_Changed(ByVal xOldValue As Object)  '數字欄位變更時
    Private Event Reserved_Changed(ByVal xOldValue As Object)  '字串欄位變更時

    ''' <summary>
    ''' The numeric-field events carry the old value as Object, which can be a boxed Single or
    ''' DBNull.Value if the column was null before the assignment.
    ''' </summary>
    Private Event Maximum_Input_Changed(ByVal xOldValue As Object)  '數字欄位變更時
    Private Event Minimum_Input_Changed(ByVal xOldValue As Object)  '數字欄位變更時
    Private Event Maximum_Output_Changed(ByVal xOldValue As Object)  '數字欄位變更時
    Private Event Minimum_Output_Changed(ByVal xOldValue As Object)  '數字欄位變更時
    Private Event Resister_Terminator_Changed(ByVal xOldValue As Object)  '數字欄位變更時
    Private Event Span_Compensate_Changed(ByVal xOldValue As Object)  '數字欄位變更時
    Private Event Zero_Compensate_Changed(ByVal xOldValue As Object)  '數字欄位變更時
    Private Event Bias_Compensate_Changed(ByVal xOldValue As Object)  '數字欄位變更時


#End Region

End Class
