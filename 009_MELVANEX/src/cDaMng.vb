' Keeps a named set of data adapters that run on one cDaConn's connection, creating and filling
' them through it and writing a DataTable's changes back through the adapter stored under a name.
' Adapters are keyed by string, usually the table name, and UpdateData looks them up again by that
' key. A transaction is begun on the shared connection, and while it is set, UpdateData enlists
' each write command in it. The expected order is BeginTransaction, UpdateData calls, CommitTrans
' or RollbackTrans, then EndTransaction.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class cDaMng
    Public DaConn As cDaConn
    '-- List Adapter
    Public ActiveTransaction As DbTransaction
    ''' <summary>
    ''' VB Collection: keys match case-insensitively, a duplicate key throws, and numeric indexes
    ''' start at 1.
    ''' </summary>
    Private mAdapters As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Rebinds each stored adapter's commands to the new connection object so adapters filled
    ''' earlier can still update through it.
    ''' </summary>
    Public Sub SetChangeDaConn(ByRef xDaConn As cDaConn)
        DaConn = xDaConn
        Dim xda As DbDataAdapter
        For Each xda In mAdapters
            If xda.SelectCommand Is Nothing = False Then
                xda.SelectCommand.Connection = DaConn.ActiveConnection
            End If
            If xda.UpdateCommand Is Nothing = False Then
                xda.UpdateCommand.Connection = DaConn.ActiveConnection
            End If
            If xda.InsertCommand Is Nothing = False Then
                xda.InsertCommand.Connection = DaConn.ActiveConnection
            End If
            If xda.DeleteCommand Is Nothing = False Then
                xda.DeleteCommand.Connection = DaConn.ActiveConnection
            End If
        Next
    End Sub

    ''' <summary>
    ''' For non-OLE DB providers GetSelectData reads nothing and returns Nothing, and that is what
    ''' gets stored.
    ''' </summary>
    Public Sub AddAdapterAndFill(ByVal xsql As String, ByRef xDs As DataSet, ByVal xAdptName As String)
        Dim xAdapter As DbDataAdapter
        xAdapter = DaConn.GetSelectData(xsql, xDs, xAdptName)
        mAdapters.Add(xAdapter, xAdptName)
    End Sub
    Public Sub AddAdapterAndFill(ByVal xsql As String, ByRef xDt As DataTable, ByVal xAdptName As String)
        Dim xAdapter As DbDataAdapter
        xAdapter = DaConn.GetSelectData(xsql, xDt)
        mAdapters.Add(xAdapter, xAdptName)
    End Sub
    ''' <summary>
    ''' The CType requires the OLE DB provider. xdtSchema is replaced by a new table with the
    ''' select's schema, and the adapter is stored under xTableName, the name UpdateData needs.
    ''' </summary>
    Public Function AddBuildAdapter(ByVal xSql As String, ByVal xTableName As String, ByRef xdtSchema As DataTable) As DbDataAdapter
        Dim xadp As DbDataAdapter
        xadp = DaConn.CreateAdapter(xSql)
        xadp.MissingSchemaAction = MissingSchemaAction.AddWithKey
        xdtSchema = DaConn.BuildOledbUpdateCommand(CType(xadp, OleDb.OleDbDataAdapter), xTableName)
        AddAdapter(xadp, xTableName)
        Return xadp
    End Function
    ''' <summary>
    ''' xdtSchema must already exist, and its TableName becomes the key. Only the select command is
    ''' set, so UpdateData can't use this adapter until write commands are added.
    ''' </summary>
    Public Function AddAdapterAndFillSchema(ByVal xSql As String, ByRef xdtSchema As DataTable) As DbDataAdapter
        Dim xadp As DbDataAdapter
        xadp = DaConn.CreateAdapter(xSql)
        xadp.MissingSchemaAction = MissingSchemaAction.AddWithKey
        xadp.FillSchema(xdtSchema, SchemaType.Source)
        AddAdapter(xadp, xdtSchema.TableName)
        Return xadp
    End Function
    Public Sub AddAdapter(ByRef xDa As DbDataAdapter, ByVal xAdapterName As String)
        mAdapters.Add(xDa, xAdapterName)
    End Sub
    ''' <summary>
    ''' xIndex is a 1-based position or a string key; an unknown one throws.
    ''' </summary>
    Public Function Item(ByVal xIndex As Object) As DbDataAdapter
        Return mAdapters.Item(xIndex)
    End Function
    Public Function Count() As Integer
        Return mAdapters.Count
    End Function
    Public Function GetEnumurator() As Collections.IEnumerator
        Return mAdapters.GetEnumerator
    End Function
    Public Sub Clear()
        mAdapters.Clear()
    End Sub
    Public Sub Remove(ByVal xIndex As Integer)
        mAdapters.Remove(xIndex)
    End Sub
    Public Sub Remove(ByVal xKey As String)
        mAdapters.Remove(xKey)
    End Sub
    ''' <summary>
    ''' Returns False on any error, including an unknown name, without keeping the message. The
    ''' adapter must have all three write commands, as the builder methods create.
    ''' </summary>
    Public Function UpdateData(ByRef xDt As DataTable, ByVal xAdapterName As String) As Boolean
        Try
            Dim xda As DbDataAdapter
            xda = Item(xAdapterName)
            ' Commands are enlisted only for this call and cleared in Finally, so they don't keep
            ' a transaction that EndTransaction later disposes.
            If ActiveTransaction Is Nothing = False Then
                xda.UpdateCommand.Transaction = ActiveTransaction
                xda.InsertCommand.Transaction = ActiveTransaction
                xda.DeleteCommand.Transaction = ActiveTransaction
                Try
                    xda.Update(xDt)
                Finally
                    xda.UpdateCommand.Transaction = Nothing
                    xda.InsertCommand.Transaction = Nothing
                    xda.DeleteCommand.Transaction = Nothing
                End Try
            Else
                xda.Update(xDt)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The shared connection must already be open; this class does not open it.
    ''' </summary>
    Public Sub BeginTransaction()
        ActiveTransaction = DaConn.ActiveConnection.BeginTransaction()
    End Sub
    Public Sub CommitTrans()
        ActiveTransaction.Commit()
    End Sub
    Public Sub RollbackTrans()
        ActiveTransaction.Rollback()
    End Sub
    ''' <summary>
    ''' Call after CommitTrans or RollbackTrans; clearing ActiveTransaction sends UpdateData back to
    ''' running without a transaction.
    ''' </summary>
    Public Sub EndTransaction()
        ActiveTransaction.Dispose()
        ActiveTransaction = Nothing
    End Sub
End Class
