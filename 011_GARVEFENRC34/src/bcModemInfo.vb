' Exposes three string columns of a data row as properties, reading and writing through the
' inherited mdrSource field. Getters turn a database null into an empty string, and setters write
' the new value straight into the row and raise a change event carrying the previous value. Any
' loading or saving is left to handlers of the two public data-source events.
Imports MELVANEX

Public Class bcModemInfo
    Inherits cNStepEntity

    Sub New()
    End Sub

    ''' <summary>
    ''' Gives the row to the base class through SourceRow.
    ''' </summary>
    Sub New(ByRef xdr As DataRow)
        MyBase.SourceRow = xdr
    End Sub
    Public Property Access_Point() As String
        Get
            ' A null column reads as an empty string, so callers cannot tell null from empty.
            If mdrSource.IsNull("Access_Point") Then
                Access_Point = ""
            Else
                ' DirectCast needs the stored value to be a String; any other type throws
                ' InvalidCastException.
                Access_Point = DirectCast(mdrSource.Item("Access_Point"), String)
            End If
        End Get
        Set(value As String)
            ' The old value is taken as Object before it is overwritten, so it may be DBNull.
            Dim bOldValue As Object = mdrSource.Item("Access_Point")
            mdrSource.Item("Access_Point") = value
            RaiseEvent Access_Point_Changed(bOldValue)
        End Set
    End Property
    Public Property User_Name() As String
        Get
            If mdrSource.IsNull("User_Name") Then
                User_Name = ""
            Else
                User_Name = DirectCast(mdrSource.Item("User_Name"), String)
            End If
        End Get
        Set(value As String)
            Dim bOldValue As Object = mdrSource.Item("User_Name")
            mdrSource.Item("User_Name") = value
            RaiseEvent User_Name_Changed(bOldValue)
        End Set
    End Property
    Public Property Password() As String
        Get
            If mdrSource.IsNull("Password") Then
                Password = ""
            Else
                Password = DirectCast(mdrSource.Item("Password"), String)
            End If
        End Get
        Set(value As String)
            Dim bOldValue As Object = mdrSource.Item("Password")
            mdrSource.Item("Password") = value
            RaiseEvent Password_Changed(bOldValue)
        End Set
    End Property

    Public Sub SetDataSource()
        ' Only raises the event; no data moves unless a handler moves it.
        RaiseEvent ModemInfo_SetDataSource()
    End Sub

    Public Sub GetDataSource()
        RaiseEvent ModemInfo_GetDataSource()
    End Sub

    'property changed events
    Private Event Access_Point_Changed(xOldValue As Object)
    Public Event ModemInfo_GetDataSource()
    Public Event ModemInfo_SetDataSource()
    Private Event Password_Changed(xOldValue As Object)
    Private Event User_Name_Changed(xOldValue As Object)
End Class
