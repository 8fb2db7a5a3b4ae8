''' <summary>
''' Presents one DataRow as a typed record of network settings: access point credentials, local
''' addressing, DNS servers, a remote endpoint, and path, script, group, table and device names. The
''' row is supplied through the base class, and every property reads and writes the column whose
''' name matches its own, so the row stays the single store and nothing is cached here. Getters turn
''' a database null into an empty string, or 0 for the port, so callers never see DBNull. Setters
''' write straight to the row and then raise a private per-property event carrying the value the
''' column held before.
''' </summary>
Public Class bcNetworkInfo
    Inherits MELVANEX.cNStepEntity
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Hands the row to the base class through its SourceRow property; every property here reads
    ''' and writes the base's mdrSource field rather than a copy held in this class.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.SourceRow = xdr
    End Sub

    Public Property Access_Point_Name As String
        Get
            ' A null column reads as "", so a stored empty string and a missing value look the
            ' same to callers; check the row directly if the difference matters.
            If MyBase.mdrSource.IsNull("Access_Point_Name") Then Return ""
            ' DirectCast requires the column to hold a String; a value of any other type, such as
            ' a number, throws InvalidCastException instead of being converted.
            Return DirectCast(MyBase.mdrSource("Access_Point_Name"), String)
        End Get
        Set(value As String)
            ' The old value is read before the write so the event gets what the column held
            ' before; swapping these two lines would pass the new value instead. It is kept as
            ' Object because it may be DBNull.
            Dim vOld As Object = MyBase.mdrSource("Access_Point_Name")
            MyBase.mdrSource("Access_Point_Name") = value
            ' The event is raised after every assignment, including one that stores the same value
            ' again, so a handler cannot assume the value really changed.
            RaiseEvent Access_Point_Name_Changed(vOld)
        End Set
    End Property
    ''' <summary>
    ''' Each property has its own event of this shape; being Private, it can be handled only from
    ''' inside this class.
    ''' </summary>
    Private Event Access_Point_Name_Changed(ByVal xOldValue As Object)

    Public Property User_Name As String
        Get
            If MyBase.mdrSource.IsNull("User_Name") Then Return ""
            Return DirectCast(MyBase.mdrSource("User_Name"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("User_Name")
            MyBase.mdrSource("User_Name") = value
            RaiseEvent User_Name_Changed(vOld)
        End Set
    End Property
    Private Event User_Name_Changed(ByVal xOldValue As Object)

    Public Property Password As String
        Get
            If MyBase.mdrSource.IsNull("Password") Then Return ""
            Return DirectCast(MyBase.mdrSource("Password"), String)
        End Get
        Set(value As String)
            ' As with the other columns, the previous password goes out with the event, so any
            ' handler receives it.
            Dim vOld As Object = MyBase.mdrSource("Password")
            MyBase.mdrSource("Password") = value
            RaiseEvent Password_Changed(vOld)
        End Set
    End Property
    Private Event Password_Changed(ByVal xOldValue As Object)

    Public Property Local_IP As String
        Get
            If MyBase.mdrSource.IsNull("Local_IP") Then Return ""
            Return DirectCast(MyBase.mdrSource("Local_IP"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Local_IP")
            MyBase.mdrSource("Local_IP") = value
            RaiseEvent Local_IP_Changed(vOld)
        End Set
    End Property
    Private Event Local_IP_Changed(ByVal xOldValue As Object)

    Public Property Defaut_Gateway As String
        Get
            ' The column name keeps the spelling Defaut_Gateway, matching the property; the string
            ' is used as is, so renaming the column alone breaks this lookup.
            If MyBase.mdrSource.IsNull("Defaut_Gateway") Then Return ""
            Return DirectCast(MyBase.mdrSource("Defaut_Gateway"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Defaut_Gateway")
            MyBase.mdrSource("Defaut_Gateway") = value
            RaiseEvent Defaut_Gateway_Changed(vOld)
        End Set
    End Property
    Private Event Defaut_Gateway_Changed(ByVal xOldValue As Object)

    Public Property Net_Mask As String
        Get
            If MyBase.mdrSource.IsNull("Net_Mask") Then Return ""
            Return DirectCast(MyBase.mdrSource("Net_Mask"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Net_Mask")
            MyBase.mdrSource("Net_Mask") = value
            RaiseEvent Net_Mask_Changed(vOld)
        End Set
    End Property
    Private Event Net_Mask_Changed(ByVal xOldValue As Object)

    Public Property Primary_DNS As String
        Get
            If MyBase.mdrSource.IsNull("Primary_DNS") Then Return ""
            Return DirectCast(MyBase.mdrSource("Primary_DNS"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Primary_DNS")
            MyBase.mdrSource("Primary_DNS") = value
            RaiseEvent Primary_DNS_Changed(vOld)
        End Set
    End Property
    Private Event Primary_DNS_Changed(ByVal xOldValue As Object)

    Public Property Secondary_DNS As String
        Get
            If MyBase.mdrSource.IsNull("Secondary_DNS") Then Return ""
            Return DirectCast(MyBase.mdrSource("Secondary_DNS"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Secondary_DNS")
            MyBase.mdrSource("Secondary_DNS") = value
            RaiseEvent Secondary_DNS_Changed(vOld)
        End Set
    End Property
    Private Event Secondary_DNS_Changed(ByVal xOldValue As Object)

    Public Property Remote_IP As String
        Get
            If MyBase.mdrSource.IsNull("Remote_IP") Then Return ""
            Return DirectCast(MyBase.mdrSource("Remote_IP"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Remote_IP")
            MyBase.mdrSource("Remote_IP") = value
            RaiseEvent Remote_IP_Changed(vOld)
        End Set
    End Property
    Private Event Remote_IP_Changed(ByVal xOldValue As Object)

    Public Property Remote_Host As String
        Get
            If MyBase.mdrSource.IsNull("Remote_Host") Then Return ""
            Return DirectCast(MyBase.mdrSource("Remote_Host"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Remote_Host")
            MyBase.mdrSource("Remote_Host") = value
            RaiseEvent Remote_Host_Changed(vOld)
        End Set
    End Property
    Private Event Remote_Host_Changed(ByVal xOldValue As Object)

    Public Property Remote_Port As UShort
        Get
            ' A null port reads as 0, so through this property 0 cannot be told apart from an
            ' unset value.
            If MyBase.mdrSource.IsNull("Remote_Port") Then Return 0
            ' CUShort converts numeric or numeric-text values, so 8080 stored as an Integer or as
            ' "8080" both yield 8080, while 70000 or -1 throws OverflowException because UShort
            ' holds only 0 to 65535.
            Return CUShort(MyBase.mdrSource("Remote_Port"))
        End Get
        Set(value As UShort)
            Dim vOld As Object = MyBase.mdrSource("Remote_Port")
            ' Unlike the getter, the setter needs no range check: a UShort can only carry 0 to
            ' 65535.
            MyBase.mdrSource("Remote_Port") = value
            RaiseEvent Remote_Port_Changed(vOld)
        End Set
    End Property
    Private Event Remote_Port_Changed(ByVal xOldValue As Object)

    Public Property Path As String
        Get
            If MyBase.mdrSource.IsNull("Path") Then Return ""
            Return DirectCast(MyBase.mdrSource("Path"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Path")
            MyBase.mdrSource("Path") = value
            RaiseEvent Path_Changed(vOld)
        End Set
    End Property
    Private Event Path_Changed(ByVal xOldValue As Object)

    Public Property Script As String
        Get
            If MyBase.mdrSource.IsNull("Script") Then Return ""
            Return DirectCast(MyBase.mdrSource("Script"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Script")
            MyBase.mdrSource("Script") = value
            RaiseEvent Script_Changed(vOld)
        End Set
    End Property
    Private Event Script_Changed(ByVal xOldValue As Object)

    Public Property Group_Name As String
        Get
            If MyBase.mdrSource.IsNull("Group_Name") Then Return ""
            Return DirectCast(MyBase.mdrSource("Group_Name"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Group_Name")
            MyBase.mdrSource("Group_Name") = value
            RaiseEvent Group_Name_Changed(vOld)
        End Set
    End Property
    Private Event Group_Name_Changed(ByVal xOldValue As Object)

    Public Property Group_Key As String
        Get
            If MyBase.mdrSource.IsNull("Group_Key") Then Return ""
            Return DirectCast(MyBase.mdrSource("Group_Key"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Group_Key")
            MyBase.mdrSource("Group_Key") = value
            RaiseEvent Group_Key_Changed(vOld)
        End Set
    End Property
    Private Event Group_Key_Changed(ByVal xOldValue As Object)

    Public Property Table_Name As String
        Get
            If MyBase.mdrSource.IsNull("Table_Name") Then Return ""
            Return DirectCast(MyBase.mdrSource("Table_Name"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Table_Name")
            MyBase.mdrSource("Table_Name") = value
            RaiseEvent Table_Name_Changed(vOld)
        End Set
    End Property
    Private Event Table_Name_Changed(ByVal xOldValue As Object)

    Public Property Device_Name As String
        Get
            If MyBase.mdrSource.IsNull("Device_Name") Then Return ""
            Return DirectCast(MyBase.mdrSource("Device_Name"), String)
        End Get
        Set(value As String)
            Dim vOld As Object = MyBase.mdrSource("Device_Name")
            MyBase.mdrSource("Device_Name") = value
            ' Like every setter here, no validation or trimming is done; the value is passed to
            ' the row as given and the event follows.
            RaiseEvent Device_Name_Changed(vOld)
        End Set
    End Property
    Private Event Device_Name_Changed(ByVal xOldValue As Object)

End Class
