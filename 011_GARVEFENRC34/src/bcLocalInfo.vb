' Exposes each column of one data row as a typed property, returning an empty string or zero when
' the column is null. Every setter reads the column's previous value, writes the new one straight
' into the row, then raises a change event for that column carrying the previous value.
' SetDataSource and GetDataSource only raise public events, so any loading or saving of the row is
' done by whatever code handles those events. Every property reads or writes mdrSource, so it must
' refer to a row before any of them is used.
Imports MELVANEX.ado
''' <summary>
''' mdrSource and SourceRow are not declared here, so they come from the base entity.
''' </summary>
Public Class bcLocalInfo
    Inherits MELVANEX.cNStepEntity

''' <summary>
''' These are raised by SetDataSource and GetDataSource below. The class does no data access itself,
''' so something must handle these events for data to move.
''' </summary>
Public Event LocalInfo_SetDataSource()
Public Event LocalInfo_GetDataSource()

''' <summary>
''' Each change event receives the value the column held before the write. That value is
''' DBNull.Value when the column was null, so a handler must not assume the argument is a String or
''' Short. Being Private, these events can only be handled from code within this class.
''' </summary>
Private Event Hostname_Changed(ByVal xOldValue As Object)
Private Event Local_IP_Changed(ByVal xOldValue As Object)
Private Event Gateway_Changed(ByVal xOldValue As Object)
Private Event Netmask_Changed(ByVal xOldValue As Object)
Private Event Primary_DNS_Changed(ByVal xOldValue As Object)
Private Event Secondary_DNS_Changed(ByVal xOldValue As Object)
Private Event Mon_Local_IP_Changed(ByVal xOldValue As Object)
Private Event Mon_Gateway_Changed(ByVal xOldValue As Object)
Private Event Mon_Netmask_Changed(ByVal xOldValue As Object)
Private Event Mon_Pri_DNS_Changed(ByVal xOldValue As Object)
Private Event Mon_Sec_DNS_Changed(ByVal xOldValue As Object)
Private Event Ctrl_DHCP_Changed(ByVal xOldValue As Object)
Private Event Ctrl_DNS_Changed(ByVal xOldValue As Object)
Private Event Lan_Link_Changed(ByVal xOldValue As Object)
Private Event Local_Port_Changed(ByVal xOldValue As Object)
Private Event Modem_Status_Changed(ByVal xOldValue As Object)

Public Sub New()
MyBase.New()
End Sub

Public Sub New(ByRef xdr As DataRow)
'
' Constructor to use when passing a ByRef DataRow reference
'    to this class's underlying DataTable
'
MyBase.new()
' The row goes to the inherited SourceRow property rather than to mdrSource directly, so whatever
' that property does on assignment also happens here. ByRef would let the constructor reassign the
' caller's variable, but it never does.
SourceRow = xdr

End Sub

Public Property [Hostname]() As String
        Get
            ' IsNull is checked first because the cast below fails on DBNull.Value. A null
            ' Hostname therefore reads back as "", the same as a stored empty string.
            If mdrSource.IsNull("Hostname") Then
                Return ""
            Else
                ' DirectCast needs the stored object to already be a String. Any other stored type
                ' throws InvalidCastException rather than being converted.
                Return DirectCast(mdrSource("Hostname"), String)
            End If
        End Get
        Set(value As String)
            ' The old value is read before the assignment so the event can report what was
            ' replaced. The event is raised only after the row holds the new value, so a handler
            ' reading Hostname sees the new one.
            Dim vOldVal As Object = mdrSource("Hostname")
mdrSource("Hostname") = value
RaiseEvent Hostname_Changed(vOldVal)
End Set
End Property

Public Property [Local_IP]() As String
        Get
            If mdrSource.IsNull("Local_IP") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Local_IP"), String)
            End If
        End Get
        Set(value As String)
            Dim vOldVal As Object = mdrSource("Local_IP")
mdrSource("Local_IP") = value
RaiseEvent Local_IP_Changed(vOldVal)
End Set
End Property

Public Property [Gateway]() As String
        Get
            If mdrSource.IsNull("Gateway") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Gateway"), String)
            End If
        End Get
        Set(value As String)
            Dim vOldVal As Object = mdrSource("Gateway")
mdrSource("Gateway") = value
RaiseEvent Gateway_Changed(vOldVal)
End Set
End Property

Public Property [Netmask]() As String
        Get
            If mdrSource.IsNull("Netmask") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Netmask"), String)
            End If
        End Get
        Set(value As String)
            Dim vOldVal As Object = mdrSource("Netmask")
mdrSource("Netmask") = value
RaiseEvent Netmask_Changed(vOldVal)
End Set
End Property

Public Property [Primary_DNS]() As String
        Get
            If mdrSource.IsNull("Primary_DNS") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Primary_DNS"), String)
            End If
        End Get
        Set(value As String)
            Dim vOldVal As Object = mdrSource("Primary_DNS")
mdrSource("Primary_DNS") = value
RaiseEvent Primary_DNS_Changed(vOldVal)
End Set
End Property

Public Property [Secondary_DNS]() As String
        Get
            If mdrSource.IsNull("Secondary_DNS") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Secondary_DNS"), String)
            End If
        End Get
        Set(value As String)
            Dim vOldVal As Object = mdrSource("Secondary_DNS")
mdrSource("Secondary_DNS") = value
RaiseEvent Secondary_DNS_Changed(vOldVal)
End Set
End Property

Public Property [Mon_Local_IP]() As String
        Get
            If mdrSource.IsNull("Mon_Local_IP") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Mon_Local_IP"), String)
            End If
        End Get
        Set(value As String)
            Dim vOldVal As Object = mdrSource("Mon_Local_IP")
mdrSource("Mon_Local_IP") = value
RaiseEvent Mon_Local_IP_Changed(vOldVal)
End Set
End Property

Public Property [Mon_Gateway]() As String
        Get
            If mdrSource.IsNull("Mon_Gateway") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Mon_Gateway"), String)
            End If
        End Get
        Set(value As String)
            Dim vOldVal As Object = mdrSource("Mon_Gateway")
mdrSource("Mon_Gateway") = value
RaiseEvent Mon_Gateway_Changed(vOldVal)
End Set
End Property

Public Property [Mon_Netmask]() As String
        Get
            If mdrSource.IsNull("Mon_Netmask") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Mon_Netmask"), String)
            End If
        End Get
        Set(value As String)
            Dim vOldVal As Object = mdrSource("Mon_Netmask")
mdrSource("Mon_Netmask") = value
RaiseEvent Mon_Netmask_Changed(vOldVal)
End Set
End Property

Public Property [Mon_Pri_DNS]() As String
        Get
            If mdrSource.IsNull("Mon_Pri_DNS") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Mon_Pri_DNS"), String)
            End If
        End Get
        Set(value As String)
            Dim vOldVal As Object = mdrSource("Mon_Pri_DNS")
mdrSource("Mon_Pri_DNS") = value
RaiseEvent Mon_Pri_DNS_Changed(vOldVal)
End Set
End Property

Public Property [Mon_Sec_DNS]() As String
        Get
            If mdrSource.IsNull("Mon_Sec_DNS") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Mon_Sec_DNS"), String)
            End If
        End Get
        Set(value As String)
            Dim vOldVal As Object = mdrSource("Mon_Sec_DNS")
mdrSource("Mon_Sec_DNS") = value
RaiseEvent Mon_Sec_DNS_Changed(vOldVal)
End Set
End Property

''' <summary>
''' The Short columns follow the same pattern: a null column reads as zero, and each setter records
''' the old value before raising the event. A zero returned for null looks the same as a stored 0.
''' </summary>
Public Property [Ctrl_DHCP]() As Short
        Get
            If mdrSource.IsNull("Ctrl_DHCP") Then
                Return 0
            Else
                ' DirectCast to Short succeeds only when the column holds a boxed Int16. For
                ' example, an Int32 column holding 1 throws InvalidCastException here.
                Return DirectCast(mdrSource("Ctrl_DHCP"), Short)
            End If
        End Get
        Set(value As Short)
            Dim vOldVal As Object = mdrSource("Ctrl_DHCP")
mdrSource("Ctrl_DHCP") = value
RaiseEvent Ctrl_DHCP_Changed(vOldVal)
End Set
End Property

Public Property [Ctrl_DNS]() As Short
        Get
            If mdrSource.IsNull("Ctrl_DNS") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Ctrl_DNS"), Short)
            End If
        End Get
        Set(value As Short)
            Dim vOldVal As Object = mdrSource("Ctrl_DNS")
mdrSource("Ctrl_DNS") = value
RaiseEvent Ctrl_DNS_Changed(vOldVal)
End Set
End Property

Public Property [Lan_Link]() As Short
        Get
            If mdrSource.IsNull("Lan_Link") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Lan_Link"), Short)
            End If
        End Get
        Set(value As Short)
            Dim vOldVal As Object = mdrSource("Lan_Link")
mdrSource("Lan_Link") = value
RaiseEvent Lan_Link_Changed(vOldVal)
End Set
End Property

Public Property [Local_Port]() As UShort
        Get
            If mdrSource.IsNull("Local_Port") Then
                Return 0
            Else
                ' Unlike the Short properties, CType converts the value rather than requiring an
                ' exact type. An Int32 column holding 8080 reads as 8080, while a stored -1 or
                ' 70000 falls outside 0 to 65535 and throws OverflowException.
                Return CType(mdrSource("Local_Port"), UInt16)
            End If
        End Get
        Set(value As UShort)
            Dim vOldVal As Object = mdrSource("Local_Port")
mdrSource("Local_Port") = value
' As in every setter, the event fires even when the new value equals the old one, because the two
' are never compared.
RaiseEvent Local_Port_Changed(vOldVal)
End Set
End Property

Public Property [Modem_Status]() As Short
        Get
            If mdrSource.IsNull("Modem_Status") Then
                Return 0
            Else
                Return DirectCast(mdrSource("Modem_Status"), Short)
            End If
        End Get
        Set(value As Short)
            Dim vOldVal As Object = mdrSource("Modem_Status")
mdrSource("Modem_Status") = value
RaiseEvent Modem_Status_Changed(vOldVal)
End Set
End Property

''' <summary>
''' RaiseEvent with no subscriber does nothing, so calling this without a handler attached leaves
''' the row unchanged.
''' </summary>
Public Sub SetDataSource()
RaiseEvent LocalInfo_SetDataSource()
End Sub

''' <summary>
''' Neither this method nor SetDataSource passes an argument or returns a result. Which way data
''' moves for each event is decided entirely by its handler.
''' </summary>
Public Sub GetDataSource()
RaiseEvent LocalInfo_GetDataSource()
End Sub

End Class 'bcLocalInfo
