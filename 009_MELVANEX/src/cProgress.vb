''' <summary>
''' Holds progress state and notifies listeners through events. RaiseProgressChange stores the value
''' and text before raising ProgressChange, and SetTotalValue stores the total before OnTotalChange,
''' so handlers can read the fields.
''' </summary>
Public Class cProgress

    Public Title As String
    Public TotalValue As Integer
    Public ProgressValue As Integer
    Public ProgressDesc As String

    ''' <summary>
    ''' 作業進度。當 ProgressBar 的進度改變時，呼叫之
    ''' </summary>
    ''' <param name="rValue">進度數值</param>
    ''' <param name="rDescription">進度說明</param>
    Public Event ProgressChange(ByVal rValue As Integer, ByVal rDescription As String)
    Public Sub RaiseProgressChange(ByVal xValue As Integer, ByVal xDcrip As String)
        Me.ProgressValue = xValue
        Me.ProgressDesc = xDcrip
        RaiseEvent ProgressChange(Me.ProgressValue, Me.ProgressDesc)
    End Sub
    ''' <summary>
    ''' 設定總數值。當要求 ProgressBar 的總權數改變時呼叫之
    ''' </summary>
    Public Event OnTotalChange()
    Public Sub SetTotalValue(ByVal xValue As Integer)
        Me.TotalValue = xValue
        RaiseEvent OnTotalChange()
    End Sub


End Class
