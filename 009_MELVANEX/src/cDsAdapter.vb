Imports System.Data.Common

#Region " cDsAdapter Class "

#Region " Class DataSet Adapter Util "

''' <summary>
''' Base for table adapters keyed by table name. Subclasses register adapters in InitDataAdapter and
''' build matching DataSets.
''' </summary>
Public MustInherit Class cDsAdapter : Inherits cNStepBase

    Public DaConn As cDaConn

    ''' <summary>
    ''' A VB Collection, so string keys are case-insensitive and integer indexes start at 1.
    ''' </summary>
    Protected mAdapters As New Collection

    Protected Const SaveDataProp As String = "SaveDataType"


    '================================================= Creation Code
    Public Sub New(ByRef xDc As cDaConn)
        ' DaConn is set before InitDataAdapter because the override builds adapters from it. The
        ' override runs before the derived constructor body.
        DaConn = xDc
        InitDataAdapter()
    End Sub

#Region " Adapter Meth "
    Public Function Item(ByVal xIndex As Object) As DbDataAdapter
        ' Throws when the key or index is not present.
        Item = CType(mAdapters(xIndex), DbDataAdapter)
    End Function

    ''' <summary>
    ''' Get number of Adapter
    ''' </summary>
    Public Function Count() As Integer
        Return mAdapters.Count
    End Function

    ''' <summary>
    ''' Get Enum for get each Adapter
    ''' </summary>
    Public Function GetEnumurator() As System.Collections.IEnumerator
        Return mAdapters.GetEnumerator
    End Function

    ''' <summary>
    ''' Clear all adapter from collections
    ''' </summary>
    Public Sub Clear()
        mAdapters.Clear()
    End Sub

    ''' <summary>
    ''' Remove exist adapter from collection 
    ''' </summary>
    Public Sub Remove(ByVal xIndex As Integer)
        mAdapters.Remove(xIndex)
    End Sub

    ''' <summary>
    ''' Remove exist adapter from collection 
    ''' </summary>
    Public Sub Remove(ByVal xTableName As String)
        mAdapters.Remove(xTableName)
    End Sub

    ''' <summary>
    ''' Create and Add new Adapter 
    ''' </summary>
    Public Sub AddAdapter(ByVal xAdapter As DbDataAdapter, ByVal xKey As String)
        ' Adding a key that already exists throws an ArgumentException.
        mAdapters.Add(xAdapter, xKey)
    End Sub

    ''' <summary>
    ''' Create and Add new Adapter 
    ''' </summary>
    Public Function AddNewUpdatebleAdapter(ByRef xdtSchema As DataTable) As DbDataAdapter
        AddNewUpdatebleAdapter = DaConn.CreateOledbUpdateAdapter(xdtSchema)
        mAdapters.Add(AddNewUpdatebleAdapter, xdtSchema.TableName)
    End Function

    ''' <summary>
    ''' Fill Data by command 
    ''' </summary>
    ''' <param name="xCmd">SELECT Command for Filling Data</param>
    ''' <remarks>
    ''' Developer are fully control in SqlCommand structure for IntegratedSecurity Type 
    ''' </remarks>
    Public Function FillByCommand(ByRef xds As DataSet, ByVal xTableName As String, ByRef xCmd As System.Data.Common.DbCommand) As DataTable
        Dim xAdapter As DbDataAdapter = Item(xTableName)
        ' The given command stays as the adapter's SelectCommand for later fills.
        xAdapter.SelectCommand = xCmd
        xAdapter.Fill(xds, xTableName)
        Return xds.Tables(xTableName)
    End Function


    ''' <summary>
    ''' Save all table in data set
    ''' </summary>
    Public Function SaveData(ByRef xds As DataSet) As Boolean

        ' Saves only a DataSet whose name equals this adapter's full type name. Otherwise it
        ' returns False without touching the database.
        If xds.DataSetName <> Me.GetType.ToString Then
            Return False
        End If

        '---------------------------------------------------------------------------------------
        Dim xState As ConnectionState = ConnectionState.Open
        Try
            ' The connection is opened only if it is closed, and closed again only in that case,
            ' so a caller's open connection stays open.
            xState = DaConn.ActiveConnection.State
            If xState = ConnectionState.Closed Then
                DaConn.ActiveConnection.Open()
            End If
            '-- Save each tables in dataset 
            Dim xdt As DataTable
            For Each xdt In xds.Tables
                '-- check is it allow to save to database 
                If xdt.ExtendedProperties.Contains(SaveDataProp) Then
                    If CInt(xdt.ExtendedProperties(SaveDataProp)) = DsAdapterSaveData.SaveTable Then
                        Item(xdt.TableName).Update(xdt)
                        xdt.AcceptChanges()
                    End If
                End If

            Next
            ' This also marks rows of skipped tables as unchanged, so their edits are no longer
            ' pending.
            xds.AcceptChanges()
            If xState = ConnectionState.Closed Then
                DaConn.ActiveConnection.Close()
            End If
            SaveData = True
        Catch ex As Exception
            ' Errors are reported through SetOnErrMessage and a False result, not rethrown.
            SetOnErrMessage(ex.Message)
            If xState = ConnectionState.Closed Then
                DaConn.ActiveConnection.Close()
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Save table with defined update command
    ''' </summary>
    Public Function SaveData(ByRef xdt As DataTable) As Boolean
        Dim xState As ConnectionState = ConnectionState.Open
        Try
            xState = DaConn.ActiveConnection.State
            If xState = ConnectionState.Closed Then
                DaConn.ActiveConnection.Open()
            End If

            Item(xdt.TableName).Update(xdt)
            xdt.AcceptChanges()
            If xState = ConnectionState.Closed Then
                DaConn.ActiveConnection.Close()
            End If
            SaveData = True
        Catch ex As Exception
            SetOnErrMessage(ex.Message)
            If xState = ConnectionState.Closed Then
                DaConn.ActiveConnection.Close()
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Save rows with defined update command
    ''' </summary>
    Public Function SaveData(ByVal xdrs() As DataRow) As Boolean
        ' An empty array returns False. All rows are sent through the adapter of the first row's
        ' table.
        If xdrs.Length <= 0 Then Return False

        Dim xState As ConnectionState = ConnectionState.Open
        Try
            xState = DaConn.ActiveConnection.State
            If xState = ConnectionState.Closed Then
                DaConn.ActiveConnection.Open()
            End If

            Item(xdrs(0).Table.TableName).Update(xdrs)
            For jj As Integer = 0 To xdrs.Length - 1
                xdrs(jj).AcceptChanges()
            Next
            If xState = ConnectionState.Closed Then
                DaConn.ActiveConnection.Close()
            End If
            SaveData = True
        Catch ex As Exception
            SetOnErrMessage(ex.Message)
            If xState = ConnectionState.Closed Then
                DaConn.ActiveConnection.Close()
            End If
            Return False
        End Try

    End Function

#End Region

    Protected MustOverride Sub InitDataAdapter()

    Public MustOverride Function CreateNewDataSet() As System.Data.DataSet

End Class

#End Region

#End Region
