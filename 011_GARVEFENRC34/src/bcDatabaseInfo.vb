''' <summary>
''' The Database_Info page: the device name and telephone number, each read from and written to
''' the column of the same name in the source row.
''' </summary>
Public Class bcDatabaseInfo
    Inherits MELVANEX.cNStepEntity

#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <param name="xdr">the first row of the Database_Info page table</param>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.SourceRow = xdr
    End Sub
#End Region

    Private Event Device_Name_Changed(ByVal xOldValue As Object)
    Private Event Tel_Number_Changed(ByVal xOldValue As Object)

#Region "Properties"
    Public Property Device_Name() As String
        Get
            If MyBase.mdrSource.IsNull("Device_Name") Then
                Return ""
            Else
                Return DirectCast(MyBase.mdrSource("Device_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oOldDevice_Name As Object = MyBase.mdrSource("Device_Name")
            MyBase.mdrSource("Device_Name") = Value
            RaiseEvent Device_Name_Changed(oOldDevice_Name)
        End Set
    End Property

    Public Property Tel_Number() As String
        Get
            If MyBase.mdrSource.IsNull("Tel_Number") Then
                Return ""
            Else
                Return DirectCast(MyBase.mdrSource("Tel_Number"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oOldTel_Number As Object = MyBase.mdrSource("Tel_Number")
            MyBase.mdrSource("Tel_Number") = Value
            RaiseEvent Tel_Number_Changed(oOldTel_Number)
        End Set
    End Property

#End Region

#Region "Methods"
    Public Event DatabaseInfo_SetDataSource()
    ''' <summary>
    ''' Raises DatabaseInfo_SetDataSource, whose handler copies the form's values in.
    ''' </summary>
    Public Sub SetDataSource()
        RaiseEvent DatabaseInfo_SetDataSource()
    End Sub

    Public Event DatabaseInfo_GetDataSource()
    ''' <summary>
    ''' Raises DatabaseInfo_GetDataSource, whose handler shows the values on the form.
    ''' </summary>
    Public Sub GetDataSource()
        RaiseEvent DatabaseInfo_GetDataSource()
    End Sub
#End Region

End Class
