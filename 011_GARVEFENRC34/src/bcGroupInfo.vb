' Exposes three string columns of a data row as properties: Group_Name, Group_Password and
' Table_Name. Each getter reads mdrSource and maps a null column to an empty string. Each setter
' writes the new value, then raises a private change event carrying the column's previous value.
Public Partial Class bcGroupInfo
    Inherits MELVANEX.cNStepEntity

    Private Event Group_Name_Changed(ByVal xOldValue As Object)
    Private Event Group_Password_Changed(ByVal xOldValue As Object)
    Private Event Table_Name_Changed(ByVal xOldValue As Object)


#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Hands the row to the base class through SourceRow, and the properties below then read and
    ''' write mdrSource.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.New()
        MyBase.SourceRow = xdr
    End Sub

#End Region

#Region "Properties"


    Public Property Group_Name() As String
        Get
            ' DirectCast cannot convert DBNull to String, so a null column is returned as "".
            ' Callers therefore cannot tell a null column from an empty one.
            If mdrSource.IsNull("Group_Name") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Group_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object
            ' The old value is read before the write, so the event receives the earlier content,
            ' which may be DBNull.Value.
            xOldValue = mdrSource("Group_Name")
            mdrSource("Group_Name") = Value
            ' The event is Private, so only handlers declared inside this class receive it.
            RaiseEvent Group_Name_Changed(xOldValue)
        End Set
    End Property


    Public Property Group_Password() As String
        Get
            If mdrSource.IsNull("Group_Password") Then
                Return ""
            Else
                Return DirectCast(mdrSource("Group_Password"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object
            xOldValue = mdrSource("Group_Password")
            mdrSource("Group_Password") = Value
            RaiseEvent Group_Password_Changed(xOldValue)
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
            Dim xOldValue As Object
            xOldValue = mdrSource("Table_Name")
            mdrSource("Table_Name") = Value
            RaiseEvent Table_Name_Changed(xOldValue)
        End Set
    End Property


#End Region



End Class
