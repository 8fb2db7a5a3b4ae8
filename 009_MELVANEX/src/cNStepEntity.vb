''' <summary>
''' Wraps one DataRow so its columns can be read and written by name. Assigning SourceRow also
''' caches the row's table and calls the overridable SourceRow_Change hook.
''' </summary>
Public Class cNStepEntity
    Inherits cNStepBase

#Region "==== Source Data Store ==="
    Protected mdrSource As DataRow
    Protected mDataTable As DataTable

    Public DefaultDate As DateTime = New DateTime(2000, 1, 1)
    ''' <summary>
    ''' 資料內容
    ''' </summary>
    Public Property SourceRow() As DataRow
        Get
            Return mdrSource
        End Get
        Set(ByVal xValue As DataRow)
            mdrSource = xValue
            If mdrSource Is Nothing Then
                mDataTable = Nothing
            Else
                mDataTable = mdrSource.Table
            End If
            ' Runs after both fields are updated, so an override sees the new row and table; a
            ' null row also clears the table.
            SourceRow_Change()
        End Set
    End Property

    Protected Overridable Sub SourceRow_Change()

    End Sub

    ''' <summary>
    ''' 來源的資料表格
    ''' </summary>
    Public ReadOnly Property MyTable() As DataTable
        Get
            Return mDataTable
        End Get
    End Property

    ''' <summary>
    ''' 所控制資料欄的內容直
    ''' </summary>
    Default Public Property Item(ByVal xItemName As String) As Object
        Get
            ' With no row, reads return Nothing and writes are ignored instead of throwing. A bad
            ' column name still raises the DataRow error.
            If mdrSource Is Nothing Then
                Return Nothing
            Else
                Return mdrSource.Item(xItemName)
            End If
        End Get
        Set(ByVal avalue As Object)
            If Not mdrSource Is Nothing Then
                mdrSource.Item(xItemName) = avalue
            End If
        End Set
    End Property
#End Region

End Class
