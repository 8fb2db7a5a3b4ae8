' Wraps a single DataRow of network connection settings and exposes each of its columns as a typed
' property. Reads go straight to the row held in mdrSource and turn a database null into an empty
' string, or into 0 for the port. Writes first store the new value in that row and then raise a
' matching private change event that carries whatever the column held before, which may itself be
' DBNull.Value. A row must be attached before any property is used, since every accessor reads or
' writes mdrSource directly.
Imports MELVANEX

''' <summary>
''' Class bcNetworkInfo
''' </summary>
Public Class bcNetworkInfo
  Inherits cNStepEntity

  ''' <summary>
  ''' Each event is raised only by the setter of the same name. Its argument is typed Object so that
  ''' a previous DBNull.Value can be passed unchanged. Because the events are Private, only code
  ''' inside this class can handle them.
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

  ''' <summary>
  ''' Assigns no source row here. Something else has to attach one before the first property access,
  ''' or IsNull and the indexers have no row to work on.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Sub New(ByRef xdr As DataRow)
    ' The accessors below operate on mdrSource rather than on xdr. ByRef has no effect here
    ' because xdr is never reassigned.
    MyBase.SourceRow = xdr
  End Sub

  Public Property Access_Point_Name As String
    Get
      ' IsNull is checked first because converting a DBNull to String with CType throws
      ' InvalidCastException. As a result, a null column and an empty string both read back as "".
      If mdrSource.IsNull("Access_Point_Name") Then Return "" Else Return CType(mdrSource("Access_Point_Name"), String)
    End Get
    Set(ByVal value As String)
      ' The previous contents are captured before the assignment. Reading them afterwards would
      ' hand the event the new value instead.
      Dim xOldValue As Object = mdrSource("Access_Point_Name")
      mdrSource("Access_Point_Name") = value
      ' The event is raised after the row is updated, so a handler that reads the property already
      ' sees the new value. It fires every time, even when the value written equals the old one,
      ' because no comparison is made.
      RaiseEvent Access_Point_Name_Changed(xOldValue)
    End Set
  End Property

  Public Property User_Name As String
    Get
      If mdrSource.IsNull("User_Name") Then Return "" Else Return CType(mdrSource("User_Name"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("User_Name")
      mdrSource("User_Name") = value
      RaiseEvent User_Name_Changed(xOldValue)
    End Set
  End Property

  Public Property Password As String
    Get
      ' The text is stored and returned exactly as given, with no transformation in either
      ' direction.
      If mdrSource.IsNull("Password") Then Return "" Else Return CType(mdrSource("Password"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Password")
      mdrSource("Password") = value
      RaiseEvent Password_Changed(xOldValue)
    End Set
  End Property

  Public Property Local_IP As String
    Get
      If mdrSource.IsNull("Local_IP") Then Return "" Else Return CType(mdrSource("Local_IP"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Local_IP")
      mdrSource("Local_IP") = value
      RaiseEvent Local_IP_Changed(xOldValue)
    End Set
  End Property

  Public Property Defaut_Gateway As String
    Get
      If mdrSource.IsNull("Defaut_Gateway") Then Return "" Else Return CType(mdrSource("Defaut_Gateway"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Defaut_Gateway")
      mdrSource("Defaut_Gateway") = value
      RaiseEvent Defaut_Gateway_Changed(xOldValue)
    End Set
  End Property

  Public Property Net_Mask As String
    Get
      If mdrSource.IsNull("Net_Mask") Then Return "" Else Return CType(mdrSource("Net_Mask"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Net_Mask")
      mdrSource("Net_Mask") = value
      RaiseEvent Net_Mask_Changed(xOldValue)
    End Set
  End Property

  Public Property Primary_DNS As String
    Get
      If mdrSource.IsNull("Primary_DNS") Then Return "" Else Return CType(mdrSource("Primary_DNS"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Primary_DNS")
      mdrSource("Primary_DNS") = value
      RaiseEvent Primary_DNS_Changed(xOldValue)
    End Set
  End Property

  Public Property Secondary_DNS As String
    Get
      If mdrSource.IsNull("Secondary_DNS") Then Return "" Else Return CType(mdrSource("Secondary_DNS"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Secondary_DNS")
      mdrSource("Secondary_DNS") = value
      RaiseEvent Secondary_DNS_Changed(xOldValue)
    End Set
  End Property

  Public Property Remote_IP As String
    Get
      If mdrSource.IsNull("Remote_IP") Then Return "" Else Return CType(mdrSource("Remote_IP"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Remote_IP")
      mdrSource("Remote_IP") = value
      RaiseEvent Remote_IP_Changed(xOldValue)
    End Set
  End Property

  Public Property Remote_Host As String
    Get
      If mdrSource.IsNull("Remote_Host") Then Return "" Else Return CType(mdrSource("Remote_Host"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Remote_Host")
      mdrSource("Remote_Host") = value
      RaiseEvent Remote_Host_Changed(xOldValue)
    End Set
  End Property

  Public Property Remote_Port As UInt16
    Get
      ' A null port reads as 0, so a caller cannot tell it apart from a stored 0. CUShort rounds a
      ' fractional value to the nearest integer and throws OverflowException for anything outside
      ' 0 to 65535; for example, a stored 70000 fails on read.
      If mdrSource.IsNull("Remote_Port") Then Return 0 Else Return CUShort(mdrSource("Remote_Port"))
    End Get
    Set(ByVal value As UInt16)
      Dim xOldValue As Object = mdrSource("Remote_Port")
      ' The UInt16 is boxed and handed to the row, and the DataRow converts it to the column's
      ' type. If that conversion is not possible, the assignment throws before the event is
      ' raised.
      mdrSource("Remote_Port") = value
      RaiseEvent Remote_Port_Changed(xOldValue)
    End Set
  End Property

  Public Property Path As String
    Get
      If mdrSource.IsNull("Path") Then Return "" Else Return CType(mdrSource("Path"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Path")
      mdrSource("Path") = value
      RaiseEvent Path_Changed(xOldValue)
    End Set
  End Property

  Public Property Script As String
    Get
      If mdrSource.IsNull("Script") Then Return "" Else Return CType(mdrSource("Script"), String)
    End Get
    Set(ByVal value As String)
      ' If the assignment throws, the event is not raised and the old value stays in the row.
      Dim xOldValue As Object = mdrSource("Script")
      mdrSource("Script") = value
      RaiseEvent Script_Changed(xOldValue)
    End Set
  End Property

  Public Property Group_Name As String
    Get
      If mdrSource.IsNull("Group_Name") Then Return "" Else Return CType(mdrSource("Group_Name"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Group_Name")
      mdrSource("Group_Name") = value
      RaiseEvent Group_Name_Changed(xOldValue)
    End Set
  End Property

  Public Property Group_Key As String
    Get
      If mdrSource.IsNull("Group_Key") Then Return "" Else Return CType(mdrSource("Group_Key"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Group_Key")
      mdrSource("Group_Key") = value
      RaiseEvent Group_Key_Changed(xOldValue)
    End Set
  End Property

  Public Property Table_Name As String
    Get
      If mdrSource.IsNull("Table_Name") Then Return "" Else Return CType(mdrSource("Table_Name"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Table_Name")
      mdrSource("Table_Name") = value
      RaiseEvent Table_Name_Changed(xOldValue)
    End Set
  End Property

  Public Property Device_Name As String
    Get
      If mdrSource.IsNull("Device_Name") Then Return "" Else Return CType(mdrSource("Device_Name"), String)
    End Get
    Set(ByVal value As String)
      Dim xOldValue As Object = mdrSource("Device_Name")
      mdrSource("Device_Name") = value
      ' Handlers receive only the old value. To get the new one they have to read it back through
      ' the property.
      RaiseEvent Device_Name_Changed(xOldValue)
    End Set
  End Property

End Class
