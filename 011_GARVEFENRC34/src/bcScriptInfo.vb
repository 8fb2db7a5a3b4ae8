''' <summary>
''' Exposes the Path_File and Script_File columns of the cNStepEntity base row as string properties,
''' and hands loading and saving of that row to outside handlers of the ScriptInfo_SetDataSource and
''' ScriptInfo_GetDataSource events.
''' </summary>
Public Class bcScriptInfo
    Inherits MELVANEX.cNStepEntity

#Region " Constructors "

    ''' <summary>
    ''' Assigns no source row itself.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <param name="xdr">datarow 資料源...</param>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.SourceRow = xdr
    End Sub
#End Region

    Private Event Path_File_Changed(ByVal xOldValue As Object)
    Private Event Script_File_Changed(ByVal xOldValue As Object)

#Region "Properties"
    Public Property Path_File() As String
        Get
            ' A DBNull column reads as an empty string, and a non-null value must already be a
            ' String or DirectCast throws.
            If MyBase.mdrSource.IsNull("Path_File") Then
                Return ""
            Else
                Return DirectCast(MyBase.mdrSource("Path_File"), String)
            End If
        End Get
        Set(ByVal Value As String)
            ' The old value is captured before the write so the change event receives the prior
            ' content, which may be DBNull.
            Dim oOldPath_File As Object = MyBase.mdrSource("Path_File")
            MyBase.mdrSource("Path_File") = Value
            RaiseEvent Path_File_Changed(oOldPath_File)
        End Set
    End Property

    Public Property Script_File() As String
        Get
            If MyBase.mdrSource.IsNull("Script_File") Then
                Return ""
            Else
                Return DirectCast(MyBase.mdrSource("Script_File"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oOldScript_File As Object = MyBase.mdrSource("Script_File")
            MyBase.mdrSource("Script_File") = Value
            RaiseEvent Script_File_Changed(oOldScript_File)
        End Set
    End Property

#End Region

#Region "Methods"
    Public Event ScriptInfo_SetDataSource()
    Public Sub SetDataSource()
        ' Does no work itself: the effect depends on the event's subscribers, and with none
        ' attached nothing happens.
        RaiseEvent ScriptInfo_SetDataSource()
    End Sub

    Public Event ScriptInfo_GetDataSource()
    Public Sub GetDataSource()
        RaiseEvent ScriptInfo_GetDataSource()
    End Sub
#End Region

End Class
