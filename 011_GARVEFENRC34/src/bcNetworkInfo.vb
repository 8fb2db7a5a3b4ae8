''' <summary>
''' Wraps one DataRow of network and modem status as typed properties, so callers read and write
''' columns by property instead of by column name. Every getter checks the column for DBNull and
''' returns a fallback value, otherwise the stored value converted to the property type. Every
''' setter saves the current cell value, writes the new one, then raises a private per-column
''' changed event with the saved value. SetDataSource and GetDataSource do no data work themselves;
''' they only raise public events for outside handlers.
''' </summary>
Public Class bcNetworkInfo
    Inherits MELVANEX.cNStepEntity

#Region "Constructor"
    ''' <summary>
    ''' 預設的建構函式
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Business class的建構函式，參數為datarow。實際的資料存於datarow裡
    ''' </summary>
    ''' <param name="xdr">datarow實體</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef xdr As DataRow)
        ' Keeps the given row through the inherited SourceRow property, while the accessors below
        ' read and write the inherited mdrSource field; a row without one of the column names used
        ' below makes that property throw ArgumentException on IsNull or Item.
        SourceRow = xdr
    End Sub
#End Region

#Region "property"
    ''' <summary>
    ''' Every Int16 property from here to Reg_Status follows the same pattern: read with a null
    ''' fallback of zero, write to the same column, then raise that column's changed event.
    ''' </summary>
    Public Property Socket_Type() As System.Int16
        Get
            ' IsNull is checked first because converting DBNull.Value to Int16 throws
            ' InvalidCastException.
            If mdrSource.IsNull("Socket_Type") = True Then
                ' The Boolean False is converted to the Int16 return type, so a null cell reads as
                ' 0; a caller cannot tell a null cell from a stored 0.
                Return False
            Else
                ' The cell's Object value is converted to Int16 on return; for example, a stored 3
                ' returns 3, while a stored 40000 in a wider integer column throws
                ' OverflowException.
                Return mdrSource.Item("Socket_Type")
            End If
        End Get
        Set(ByVal value As System.Int16)
            ' The old value is read before the write, so handlers get the previous content, which
            ' may be DBNull.Value rather than a number.
            Dim oldValue As Object = mdrSource.Item("Socket_Type")
            ' DataRow converts the Int16 to the column's data type; if the conversion fails, the
            ' exception stops the setter before the event is raised.
            mdrSource.Item("Socket_Type") = value
            ' The event is raised after the write, so a handler that reads the row sees the new
            ' value and gets the old one as the argument.
            RaiseEvent Socket_Type_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Same null-to-zero read and notify-on-write behaviour as Socket_Type, applied to the
    ''' Number_Socket column.
    ''' </summary>
    Public Property Number_Socket() As System.Int16
        Get
            If mdrSource.IsNull("Number_Socket") = True Then
                Return False
            Else
                Return mdrSource.Item("Number_Socket")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Number_Socket")
            mdrSource.Item("Number_Socket") = value
            RaiseEvent Number_Socket_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Although named as a flag, this is Int16 rather than Boolean; a stored 2 is returned as 2 and
    ''' not reduced to True or False.
    ''' </summary>
    Public Property Conflict_Flag() As System.Int16
        Get
            If mdrSource.IsNull("Conflict_Flag") = True Then
                Return False
            Else
                Return mdrSource.Item("Conflict_Flag")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Conflict_Flag")
            mdrSource.Item("Conflict_Flag") = value
            RaiseEvent Conflict_Flag_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as Conflict_Flag; a null Link_Flag reads as 0.
    ''' </summary>
    Public Property Link_Flag() As System.Int16
        Get
            If mdrSource.IsNull("Link_Flag") = True Then
                Return False
            Else
                Return mdrSource.Item("Link_Flag")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Link_Flag")
            mdrSource.Item("Link_Flag") = value
            RaiseEvent Link_Flag_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Socket_Number1 to Socket_Number4 are four parallel properties over numbered columns; the
    ''' class does not tie them to Number_Socket, so all four can be read and set whatever count is
    ''' stored there.
    ''' </summary>
    Public Property Socket_Number1() As System.Int16
        Get
            If mdrSource.IsNull("Socket_Number1") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_Number1")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_Number1")
            mdrSource.Item("Socket_Number1") = value
            RaiseEvent Socket_Number1_Changed(oldValue)
        End Set
    End Property

    Public Property Socket_Number2() As System.Int16
        Get
            If mdrSource.IsNull("Socket_Number2") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_Number2")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_Number2")
            mdrSource.Item("Socket_Number2") = value
            RaiseEvent Socket_Number2_Changed(oldValue)
        End Set
    End Property

    Public Property Socket_Number3() As System.Int16
        Get
            If mdrSource.IsNull("Socket_Number3") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_Number3")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_Number3")
            mdrSource.Item("Socket_Number3") = value
            RaiseEvent Socket_Number3_Changed(oldValue)
        End Set
    End Property

    Public Property Socket_Number4() As System.Int16
        Get
            If mdrSource.IsNull("Socket_Number4") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_Number4")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_Number4")
            mdrSource.Item("Socket_Number4") = value
            RaiseEvent Socket_Number4_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Socket_Control1 to Socket_Control4 match the numbered socket properties one to one by
    ''' suffix, and each raises its own event, so changing one does not notify the others.
    ''' </summary>
    Public Property Socket_Control1() As System.Int16
        Get
            If mdrSource.IsNull("Socket_Control1") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_Control1")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_Control1")
            mdrSource.Item("Socket_Control1") = value
            RaiseEvent Socket_Control1_Changed(oldValue)
        End Set
    End Property

    Public Property Socket_Control2() As System.Int16
        Get
            If mdrSource.IsNull("Socket_Control2") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_Control2")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_Control2")
            mdrSource.Item("Socket_Control2") = value
            RaiseEvent Socket_Control2_Changed(oldValue)
        End Set
    End Property

    Public Property Socket_Control3() As System.Int16
        Get
            If mdrSource.IsNull("Socket_Control3") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_Control3")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_Control3")
            mdrSource.Item("Socket_Control3") = value
            RaiseEvent Socket_Control3_Changed(oldValue)
        End Set
    End Property

    Public Property Socket_Control4() As System.Int16
        Get
            If mdrSource.IsNull("Socket_Control4") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_Control4")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_Control4")
            mdrSource.Item("Socket_Control4") = value
            RaiseEvent Socket_Control4_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Socket_State1 to Socket_State4 complete the third numbered set; as with the others, a null
    ''' state and a state of 0 return the same value.
    ''' </summary>
    Public Property Socket_State1() As System.Int16
        Get
            If mdrSource.IsNull("Socket_State1") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_State1")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_State1")
            mdrSource.Item("Socket_State1") = value
            RaiseEvent Socket_State1_Changed(oldValue)
        End Set
    End Property

    Public Property Socket_State2() As System.Int16
        Get
            If mdrSource.IsNull("Socket_State2") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_State2")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_State2")
            mdrSource.Item("Socket_State2") = value
            RaiseEvent Socket_State2_Changed(oldValue)
        End Set
    End Property

    Public Property Socket_State3() As System.Int16
        Get
            If mdrSource.IsNull("Socket_State3") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_State3")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_State3")
            mdrSource.Item("Socket_State3") = value
            RaiseEvent Socket_State3_Changed(oldValue)
        End Set
    End Property

    Public Property Socket_State4() As System.Int16
        Get
            If mdrSource.IsNull("Socket_State4") = True Then
                Return False
            Else
                Return mdrSource.Item("Socket_State4")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Socket_State4")
            mdrSource.Item("Socket_State4") = value
            RaiseEvent Socket_State4_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' A null Signal_Level reads as 0; a negative stored value passes through unchanged, since no
    ''' range is checked here.
    ''' </summary>
    Public Property Signal_Level() As System.Int16
        Get
            If mdrSource.IsNull("Signal_Level") = True Then
                Return False
            Else
                Return mdrSource.Item("Signal_Level")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Signal_Level")
            mdrSource.Item("Signal_Level") = value
            RaiseEvent Signal_Level_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Modem_State, Data_State, Redirect_Ctrl and Reg_Status below share the Int16 pattern exactly;
    ''' only the column name and the event differ.
    ''' </summary>
    Public Property Modem_State() As System.Int16
        Get
            If mdrSource.IsNull("Modem_State") = True Then
                Return False
            Else
                Return mdrSource.Item("Modem_State")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Modem_State")
            mdrSource.Item("Modem_State") = value
            RaiseEvent Modem_State_Changed(oldValue)
        End Set
    End Property

    Public Property Data_State() As System.Int16
        Get
            If mdrSource.IsNull("Data_State") = True Then
                Return False
            Else
                Return mdrSource.Item("Data_State")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Data_State")
            mdrSource.Item("Data_State") = value
            RaiseEvent Data_State_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Setting Redirect_Ctrl only writes the row and raises Redirect_Ctrl_Changed; nothing in this
    ''' class acts on the value.
    ''' </summary>
    Public Property Redirect_Ctrl() As System.Int16
        Get
            If mdrSource.IsNull("Redirect_Ctrl") = True Then
                Return False
            Else
                Return mdrSource.Item("Redirect_Ctrl")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Redirect_Ctrl")
            mdrSource.Item("Redirect_Ctrl") = value
            RaiseEvent Redirect_Ctrl_Changed(oldValue)
        End Set
    End Property

    Public Property Reg_Status() As System.Int16
        Get
            If mdrSource.IsNull("Reg_Status") = True Then
                Return False
            Else
                Return mdrSource.Item("Reg_Status")
            End If
        End Get
        Set(ByVal value As System.Int16)
            Dim oldValue As Object = mdrSource.Item("Reg_Status")
            mdrSource.Item("Reg_Status") = value
            RaiseEvent Reg_Status_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' String properties use an empty string as the null fallback instead of zero, so a null cell
    ''' and a stored empty string read back the same.
    ''' </summary>
    Public Property Net_Operator() As System.String
        Get
            If mdrSource.IsNull("Net_Operator") = True Then
                Return ""
            Else
                ' The cell value is converted to String on return, so a non-text column value
                ' comes back in its string form.
                Return mdrSource.Item("Net_Operator")
            End If
        End Get
        Set(ByVal value As System.String)
            ' As with the numeric setters, the saved old value may be DBNull.Value, and handlers
            ' must allow for that.
            Dim oldValue As Object = mdrSource.Item("Net_Operator")
            mdrSource.Item("Net_Operator") = value
            RaiseEvent Net_Operator_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Same null-to-empty read and notify-on-write behaviour as Net_Operator.
    ''' </summary>
    Public Property Net_Mode() As System.String
        Get
            If mdrSource.IsNull("Net_Mode") = True Then
                Return ""
            Else
                Return mdrSource.Item("Net_Mode")
            End If
        End Get
        Set(ByVal value As System.String)
            Dim oldValue As Object = mdrSource.Item("Net_Mode")
            mdrSource.Item("Net_Mode") = value
            RaiseEvent Net_Mode_Changed(oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Last of the string columns; it follows the Net_Operator pattern, including an empty-string
    ''' result for a null cell.
    ''' </summary>
    Public Property Net_System_Mode() As System.String
        Get
            If mdrSource.IsNull("Net_System_Mode") = True Then
                Return ""
            Else
                Return mdrSource.Item("Net_System_Mode")
            End If
        End Get
        Set(ByVal value As System.String)
            Dim oldValue As Object = mdrSource.Item("Net_System_Mode")
            mdrSource.Item("Net_System_Mode") = value
            RaiseEvent Net_System_Mode_Changed(oldValue)
        End Set
    End Property


#End Region

#Region "Method and Function"
    ''' <summary>
    ''' Only raises NetworkInfo_SetDataSource; the work happens in handlers attached from outside,
    ''' and with none attached the call does nothing.
    ''' </summary>
    Public Sub SetDataSource()
        RaiseEvent NetworkInfo_SetDataSource()
    End Sub
    ''' <summary>
    ''' Like SetDataSource, this only raises its event and returns, so anything it does depends on
    ''' the subscribed handlers.
    ''' </summary>
    Public Sub GetDataSource()
        RaiseEvent NetworkInfo_GetDataSource()
    End Sub
#End Region

#Region "Event"
    ''' <summary>
    ''' These two events are public, so code outside the class can handle them, which is how
    ''' SetDataSource and GetDataSource take effect.
    ''' </summary>
    Public Event NetworkInfo_SetDataSource()
    Public Event NetworkInfo_GetDataSource()
    ''' <summary>
    ''' The per-column changed events are Private, so only code inside this class can attach
    ''' handlers to them; they cannot be handled from outside.
    ''' </summary>
    Private Event Socket_Type_Changed(ByVal xOldValue As Object)
    Private Event Number_Socket_Changed(ByVal xOldValue As Object)
    Private Event Conflict_Flag_Changed(ByVal xOldValue As Object)
    Private Event Link_Flag_Changed(ByVal xOldValue As Object)
    Private Event Socket_Number1_Changed(ByVal xOldValue As Object)
    Private Event Socket_Number2_Changed(ByVal xOldValue As Object)
    Private Event Socket_Number3_Changed(ByVal xOldValue As Object)
    Private Event Socket_Number4_Changed(ByVal xOldValue As Object)
    Private Event Socket_Control1_Changed(ByVal xOldValue As Object)
    Private Event Socket_Control2_Changed(ByVal xOldValue As Object)
    Private Event Socket_Control3_Changed(ByVal xOldValue As Object)
    Private Event Socket_Control4_Changed(ByVal xOldValue As Object)
    Private Event Socket_State1_Changed(ByVal xOldValue As Object)
    Private Event Socket_State2_Changed(ByVal xOldValue As Object)
    Private Event Socket_State3_Changed(ByVal xOldValue As Object)
    Private Event Socket_State4_Changed(ByVal xOldValue As Object)
    Private Event Signal_Level_Changed(ByVal xOldValue As Object)
    Private Event Modem_State_Changed(ByVal xOldValue As Object)
    Private Event Data_State_Changed(ByVal xOldValue As Object)
    Private Event Redirect_Ctrl_Changed(ByVal xOldValue As Object)
    Private Event Reg_Status_Changed(ByVal xOldValue As Object)
    Private Event Net_Operator_Changed(ByVal xOldValue As Object)
    Private Event Net_Mode_Changed(ByVal xOldValue As Object)
    Private Event Net_System_Mode_Changed(ByVal xOldValue As Object)



#End Region

End Class
