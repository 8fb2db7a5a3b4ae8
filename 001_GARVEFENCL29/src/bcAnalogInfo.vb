' Exposes the columns of one data row as typed properties, so callers read and write the row
' through named members instead of column strings. A row arrives through the second constructor,
' which passes it to the base SourceRow property, and every getter and setter then works on the
' inherited mdrSource row. Getters turn a null cell into an empty string or zero. Setters store
' the new value, then raise a private event carrying the cell's prior contents. The row must have
' every column named here, or the first access to a missing one throws from the DataRow indexer.
Imports MELVANEX.cModelObject

Public Class bcAnalogInfo
  Inherits MELVANEX.cNStepEntity

#Region "建構函式"
  ''' <summary>
  ''' Builds the entity without a row; every property below goes through mdrSource, so it must refer
  ''' to a suitable row before any of them is used.
  ''' </summary>
  Public Sub New()
    Mybase.New()
  End Sub

  Public Sub New(ByRef xdr As System.Data.DataRow)
    MyBase.New()
    ' Hands the row to the base; the properties read mdrSource rather than xdr.
    MyBase.SourceRow = xdr
  End Sub

#End Region

#Region "類別常數"


#End Region

#Region "類別變數"


#End Region

  Public Property Reg_name As String
    Get
      ' IsNull is checked first because casting DBNull.Value to String would throw; a null cell
      ' reads as an empty string, so callers cannot tell empty text from null text.
      If mdrSource.IsNull("Reg_name") Then
        Return ""
      Else
        Return CType(mdrSource("Reg_name"), String)
      End If
    End Get

    Set(ByVal Value As String)
      ' The old value is read before the write so the event gets what the cell held, possibly
      ' DBNull.Value, which is why it is typed as Object.
      Dim strOldValue As Object = mdrSource("Reg_name")
      mdrSource("Reg_name") = Value
      ' Raised only after the row is updated; the event is Private, so only handlers inside this
      ' class can receive it.
      RaiseEvent Reg_name_Changed(strOldValue)
    End Set
  End Property

  Public Property Name As String
    Get
      If mdrSource.IsNull("Name") Then
        Return ""
      Else
        Return CType(mdrSource("Name"), String)
      End If
    End Get

    Set(ByVal Value As String)
      Dim strOldValue As Object = mdrSource("Name")
      mdrSource("Name") = Value
      RaiseEvent Name_Changed(strOldValue)
    End Set
  End Property

  Public Property Unit As String
    Get
      If mdrSource.IsNull("Unit") Then
        Return ""
      Else
        Return CType(mdrSource("Unit"), String)
      End If
    End Get

    Set(ByVal Value As String)
      Dim strOldValue As Object = mdrSource("Unit")
      mdrSource("Unit") = Value
      RaiseEvent Unit_Changed(strOldValue)
    End Set
  End Property

  Public Property Point As Int16
    Get
      If mdrSource.IsNull("Point") Then
        Return 0
      Else
        ' CType converts whatever numeric type the column holds to Int16; a stored value outside
        ' -32768 to 32767, such as 40000, raises an OverflowException here.
        Return CType(mdrSource("Point"), Int16)
      End If
    End Get

    Set(ByVal Value As Int16)
      Dim strOldValue As Object = mdrSource("Point")
      ' The setter always writes a number, so through this property a null cell can read as 0 but
      ' can never be put back to null.
      mdrSource("Point") = Value
      RaiseEvent Point_Changed(strOldValue)
    End Set
  End Property

  ''' <summary>
  ''' Same Int16 rules as Point: null reads as 0 and so looks like a stored 0.
  ''' </summary>
  Public Property Type As Int16
    Get
      If mdrSource.IsNull("Type") Then
        Return 0
      Else
        Return CType(mdrSource("Type"), Int16)
      End If
    End Get

    Set(ByVal Value As Int16)
      Dim strOldValue As Object = mdrSource("Type")
      mdrSource("Type") = Value
      RaiseEvent Type_Changed(strOldValue)
    End Set
  End Property

  ''' <summary>
  ''' Same Int16 rules as Point, including the overflow on out-of-range stored values.
  ''' </summary>
  Public Property Control As Int16
    Get
      If mdrSource.IsNull("Control") Then
        Return 0
      Else
        Return CType(mdrSource("Control"), Int16)
      End If
    End Get

    Set(ByVal Value As Int16)
      Dim strOldValue As Object = mdrSource("Control")
      mdrSource("Control") = Value
      RaiseEvent Control_Changed(strOldValue)
    End Set
  End Property

  Public Property Reserved As String
    Get
      If mdrSource.IsNull("Reserved") Then
        Return ""
      Else
        Return CType(mdrSource("Reserved"), String)
      End If
    End Get

    Set(ByVal Value As String)
      Dim strOldValue As Object = mdrSource("Reserved")
      mdrSource("Reserved") = Value
      RaiseEvent Reserved_Changed(strOldValue)
    End Set
  End Property

  ''' <summary>
  ''' Same null-to-zero rule, here as Single.
  ''' </summary>
  Public Property Maximum_Input As Single
    Get
      If mdrSource.IsNull("Maximum_Input") Then
        Return 0
      Else
        ' Single keeps about seven significant digits, so a Double column value such as 123456.789
        ' comes back as roughly 123456.8.
        Return CType(mdrSource("Maximum_Input"), Single)
      End If
    End Get

    Set(ByVal Value As Single)
      Dim strOldValue As Object = mdrSource("Maximum_Input")
      mdrSource("Maximum_Input") = Value
      RaiseEvent Maximum_Input_Changed(strOldValue)
    End Set
  End Property

  ''' <summary>
  ''' Null reads as 0, so an unset minimum and a real minimum of 0 cannot be told apart through this
  ''' property.
  ''' </summary>
  Public Property Minimum_Input As Single
    Get
      If mdrSource.IsNull("Minimum_Input") Then
        Return 0
      Else
        Return CType(mdrSource("Minimum_Input"), Single)
      End If
    End Get

    Set(ByVal Value As Single)
      Dim strOldValue As Object = mdrSource("Minimum_Input")
      mdrSource("Minimum_Input") = Value
      RaiseEvent Minimum_Input_Changed(strOldValue)
    End Set
  End Property

  ''' <summary>
  ''' Same Single conversion and null-to-zero rule as Maximum_Input.
  ''' </summary>
  Public Property Maximum_Output As Single
    Get
      If mdrSource.IsNull("Maximum_Output") Then
        Return 0
      Else
        Return CType(mdrSource("Maximum_Output"), Single)
      End If
    End Get

    Set(ByVal Value As Single)
      Dim strOldValue As Object = mdrSource("Maximum_Output")
      mdrSource("Maximum_Output") = Value
      RaiseEvent Maximum_Output_Changed(strOldValue)
    End Set
  End Property

  ''' <summary>
  ''' Same Single conversion and null-to-zero rule as Maximum_Input.
  ''' </summary>
  Public Property Minimum_Output As Single
    Get
      If mdrSource.IsNull("Minimum_Output") Then
        Return 0
      Else
        Return CType(mdrSource("Minimum_Output"), Single)
      End If
    End Get

    Set(ByVal Value As Single)
      Dim strOldValue As Object = mdrSource("Minimum_Output")
      mdrSource("Minimum_Output") = Value
      RaiseEvent Minimum_Output_Changed(strOldValue)
    End Set
  End Property

  ''' <summary>
  ''' Same Single conversion and null-to-zero rule; writing stores the Single into the column.
  ''' </summary>
  Public Property Resister_Terminator As Single
    Get
      If mdrSource.IsNull("Resister_Terminator") Then
        Return 0
      Else
        Return CType(mdrSource("Resister_Terminator"), Single)
      End If
    End Get

    Set(ByVal Value As Single)
      Dim strOldValue As Object = mdrSource("Resister_Terminator")
      mdrSource("Resister_Terminator") = Value
      RaiseEvent Resister_Terminator_Changed(strOldValue)
    End Set
  End Property

  ''' <summary>
  ''' Same null-to-zero rule as the other Single properties.
  ''' </summary>
  Public Property Span_Compensate As Single
    Get
      If mdrSource.IsNull("Span_Compensate") Then
        Return 0
      Else
        Return CType(mdrSource("Span_Compensate"), Single)
      End If
    End Get

    Set(ByVal Value As Single)
      Dim strOldValue As Object = mdrSource("Span_Compensate")
      mdrSource("Span_Compensate") = Value
      RaiseEvent Span_Compensate_Changed(strOldValue)
    End Set
  End Property

  ''' <summary>
  ''' Same null-to-zero rule as the other Single properties.
  ''' </summary>
  Public Property Zero_Compensate As Single
    Get
      If mdrSource.IsNull("Zero_Compensate") Then
        Return 0
      Else
        Return CType(mdrSource("Zero_Compensate"), Single)
      End If
    End Get

    Set(ByVal Value As Single)
      Dim strOldValue As Object = mdrSource("Zero_Compensate")
      mdrSource("Zero_Compensate") = Value
      RaiseEvent Zero_Compensate_Changed(strOldValue)
    End Set
  End Property

  ''' <summary>
  ''' Same null-to-zero rule as the other Single properties; the setter raises
  ''' Bias_Compensate_Changed after the write.
  ''' </summary>
  Public Property Bias_Compensate As Single
    Get
      If mdrSource.IsNull("Bias_Compensate") Then
        Return 0
      Else
        Return CType(mdrSource("Bias_Compensate"), Single)
      End If
    End Get

    Set(ByVal Value As Single)
      Dim strOldValue As Object = mdrSource("Bias_Compensate")
      mdrSource("Bias_Compensate") = Value
      RaiseEvent Bias_Compensate_Changed(strOldValue)
    End Set
  End Property

#Region "異動事件"
  ''' <summary>
  ''' Each event passes the previous cell value. Being Private, these are raised only from the
  ''' setters above and can be handled only inside the class.
  ''' </summary>
  Private Event Reg_name_Changed(ByVal xOldValue As Object)
  Private Event Name_Changed(ByVal xOldValue As Object)
  Private Event Unit_Changed(ByVal xOldValue As Object)
  Private Event Point_Changed(ByVal xOldValue As Object)
  Private Event Type_Changed(ByVal xOldValue As Object)
  Private Event Control_Changed(ByVal xOldValue As Object)
  Private Event Reserved_Changed(ByVal xOldValue As Object)
  Private Event Maximum_Input_Changed(ByVal xOldValue As Object)
  Private Event Minimum_Input_Changed(ByVal xOldValue As Object)
  Private Event Maximum_Output_Changed(ByVal xOldValue As Object)
  Private Event Minimum_Output_Changed(ByVal xOldValue As Object)
  Private Event Resister_Terminator_Changed(ByVal xOldValue As Object)
  Private Event Span_Compensate_Changed(ByVal xOldValue As Object)
  Private Event Zero_Compensate_Changed(ByVal xOldValue As Object)
  Private Event Bias_Compensate_Changed(ByVal xOldValue As Object)
#End Region

End Class
