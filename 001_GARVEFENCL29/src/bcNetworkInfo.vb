' Wraps one DataRow of network settings as typed properties, so callers read and write columns by
' name without handling DBNull. Each getter turns a null column into an empty string, or 0 for the
' port, and otherwise casts or converts the stored value. Each setter saves the column's previous
' value, writes the new one and raises a matching private change event carrying that old value.
' The row comes in through the DataRow constructor, which hands it to the base class through
' SourceRow.
Imports MELVANEX

Public Class bcNetworkInfo
    Inherits MELVANEX.cNStepEntity


    ''' <summary>
    ''' Assigns no row here. Every accessor indexes mdrSource with no check of its own, so reading
    ''' or writing a property needs mdrSource to hold a row by then.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' ByRef would let this constructor reassign the caller's variable, but the row is only passed
    ''' on to SourceRow. SourceRow is set after MyBase.New(), so the base is initialised first.
    ''' </summary>
    Sub New(ByRef xdr As DataRow)
        MyBase.New()
        MyBase.SourceRow = xdr
    End Sub

    ''' <summary>
    ''' IsNull is checked first because DirectCast of DBNull.Value to String throws
    ''' InvalidCastException. A null column and an empty string therefore both read as "".
    ''' DirectCast also throws if the column holds a non-string value, unlike the CUShort conversion
    ''' used for Remote_Port.
    ''' </summary>
    Public Property Access_Point_Name() As String
        Get
            If mdrSource.IsNull("Access_Point_Name") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Access_Point_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            ' The old value is captured before the assignment, because afterwards the row holds
            ' only the new one. It stays an Object, so a previous DBNull.Value reaches the event
            ' unchanged. Writing "" stores an empty string rather than null, yet reads back the
            ' same as a null column.
            Dim loOldValue As Object = mdrSource("Access_Point_Name")
            mdrSource("Access_Point_Name") = Value
            ' Raised after the write, so a handler reading the property sees the new value while
            ' the argument carries the previous one. The event is Private, so only code in this
            ' class can attach handlers, and with none attached RaiseEvent does nothing.
            RaiseEvent Access_Point_Name_Changed(loOldValue)
        End Set
    End Property

    Public Property User_Name() As String
        Get
            If mdrSource.IsNull("User_Name") Then
                Return ""
            Else
                Return DirectCast(mdrSource("User_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("User_Name")
            mdrSource("User_Name") = Value
            RaiseEvent User_Name_Changed(loOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same null-to-empty pattern. The value is stored in and read from the column
    ''' exactly as given, with no transformation in either accessor.
    ''' </summary>
    Public Property Password() As String
        Get
            If mdrSource.IsNull("Password") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Password"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Password")
            mdrSource("Password") = Value
            RaiseEvent Password_Changed(loOldValue)
        End Set
    End Property

    Public Property Local_IP() As String
        Get
            If mdrSource.IsNull("Local_IP") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Local_IP"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Local_IP")
            mdrSource("Local_IP") = Value
            RaiseEvent Local_IP_Changed(loOldValue)
        End Set
    End Property

    ''' <summary>
    ''' The property and column are both spelled Defaut_Gateway. The getter, setter and event must
    ''' all use that exact column name, because renaming only one of them would make it look up a
    ''' different column.
    ''' </summary>
    Public Property Defaut_Gateway() As String
        Get
            If mdrSource.IsNull("Defaut_Gateway") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Defaut_Gateway"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Defaut_Gateway")
            mdrSource("Defaut_Gateway") = Value
            RaiseEvent Defaut_Gateway_Changed(loOldValue)
        End Set
    End Property

    Public Property Net_Mask() As String
        Get
            If mdrSource.IsNull("Net_Mask") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Net_Mask"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Net_Mask")
            mdrSource("Net_Mask") = Value
            RaiseEvent Net_Mask_Changed(loOldValue)
        End Set
    End Property

    Public Property Primary_DNS() As String
        Get
            If mdrSource.IsNull("Primary_DNS") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Primary_DNS"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Primary_DNS")
            mdrSource("Primary_DNS") = Value
            RaiseEvent Primary_DNS_Changed(loOldValue)
        End Set
    End Property

    Public Property Secondary_DNS() As String
        Get
            If mdrSource.IsNull("Secondary_DNS") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Secondary_DNS"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Secondary_DNS")
            mdrSource("Secondary_DNS") = Value
            RaiseEvent Secondary_DNS_Changed(loOldValue)
        End Set
    End Property

    Public Property Remote_IP() As String
        Get
            If mdrSource.IsNull("Remote_IP") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Remote_IP"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Remote_IP")
            mdrSource("Remote_IP") = Value
            RaiseEvent Remote_IP_Changed(loOldValue)
        End Set
    End Property

    Public Property Remote_Host() As String
        Get
            If mdrSource.IsNull("Remote_Host") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Remote_Host"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Remote_Host")
            mdrSource("Remote_Host") = Value
            RaiseEvent Remote_Host_Changed(loOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Null reads as 0, which callers cannot tell apart from a stored port 0. CUShort converts
    ''' rather than casts: a boxed Integer 8080 returns 8080, while a stored 70000 is above UShort's
    ''' 0–65535 range and throws OverflowException.
    ''' </summary>
    Public Property Remote_Port() As UShort
        Get
            If mdrSource.IsNull("Remote_Port") Then
                Return 0
            Else
                Return CUShort(mdrSource("Remote_Port"))
            End If
        End Get
        Set(ByVal Value As UShort)
            Dim loOldValue As Object = mdrSource("Remote_Port")
            ' The boxed UShort is assigned as-is, with no range or conversion step in this setter.
            ' The previous value may be DBNull.Value when the column was null.
            mdrSource("Remote_Port") = Value
            RaiseEvent Remote_Port_Changed(loOldValue)
        End Set
    End Property

    Public Property Path() As String
        Get
            If mdrSource.IsNull("Path") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Path"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Path")
            mdrSource("Path") = Value
            RaiseEvent Path_Changed(loOldValue)
        End Set
    End Property

    Public Property Script() As String
        Get
            If mdrSource.IsNull("Script") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Script"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Script")
            mdrSource("Script") = Value
            RaiseEvent Script_Changed(loOldValue)
        End Set
    End Property

    Public Property Group_Name() As String
        Get
            If mdrSource.IsNull("Group_Name") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Group_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Group_Name")
            mdrSource("Group_Name") = Value
            RaiseEvent Group_Name_Changed(loOldValue)
        End Set
    End Property

    Public Property Group_Key() As String
        Get
            If mdrSource.IsNull("Group_Key") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Group_Key"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Group_Key")
            mdrSource("Group_Key") = Value
            RaiseEvent Group_Key_Changed(loOldValue)
        End Set
    End Property

    Public Property Table_Name() As String
        Get
            If mdrSource.IsNull("Table_Name") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Table_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Table_Name")
            mdrSource("Table_Name") = Value
            RaiseEvent Table_Name_Changed(loOldValue)
        End Set
    End Property

    Public Property Device_Name() As String
        Get
            If mdrSource.IsNull("Device_Name") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Device_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim loOldValue As Object = mdrSource("Device_Name")
            mdrSource("Device_Name") = Value
            RaiseEvent Device_Name_Changed(loOldValue)
        End Set
    End Property


    ''' <summary>
    ''' Each event carries only the prior value, not the new one or the property name. A handler
    ''' learns which column changed from which event fired, and reads the new value through the
    ''' property.
    ''' </summary>
    Private Event Access_Point_Name_Changed(ByVal xOldValue As Object)
    Private Event User_Name_Changed(ByVal xOldValue As Object)
    Private Event Password_Changed(ByVal xOldValue As Object)
    Private Event Local_IP_Changed(ByVal xOldValue As Object)
    Private Event Defaut_Gateway_Changed(ByVal xOldValue As Object)
    Private Event Net_Mask_Changed(ByVal xOldValue As Object)
    Private Event Primary_DNS_Changed(ByVal xOldValue As Object)
    Private Event Secondary_DNS_Changed(ByVal xOldValue As Object)
    Private Event Remote_IP_Changed(ByVal xOldValue As Object)
    Private Event Remote_Host_Changed(ByVal xOldValue As Object)
    Private Event Remote_Port_Changed(ByVal xOldValue As Object)
    Private Event Path_Changed(ByVal xOldValue As Object)
    Private Event Script_Changed(ByVal xOldValue As Object)
    Private Event Group_Name_Changed(ByVal xOldValue As Object)
    Private Event Group_Key_Changed(ByVal xOldValue As Object)
    Private Event Table_Name_Changed(ByVal xOldValue As Object)
    Private Event Device_Name_Changed(ByVal xOldValue As Object)
End Class
