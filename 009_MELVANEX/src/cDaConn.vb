' Wraps one ADO.NET connection for a chosen provider (SQL Server, OLE DB or ODBC) and runs SQL
' through it. The constructor fixes the provider and derives FileType from the provider and
' connection string. It then builds the connection, one reusable command and one reusable adapter,
' both bound to that connection. The Execute methods and FillSelectData reuse those two objects,
' so each call overwrites the previous SQL text. Date helpers use FileType to pick SQL Server or
' Access syntax, and the OLE DB builder methods generate positional Insert, Update and Delete
' commands from a table's columns and keys so DataAdapter.Update can write changes back.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Public Class cDaConn
    ''' <summary>
    ''' Text of the last exception caught by SettingConnection or FillSelectData; a later successful
    ''' call does not clear it.
    ''' </summary>
    Private mErrMessage As String

    ''' <summary>
    ''' Chooses which provider classes CreateConnection, CreateCommand and CreateAdapter build; all
    ''' three return Nothing for a value they don't match.
    ''' </summary>
    Public ProviderType As DataProviderType
    Public ConnectionString As String
    ''' <summary>
    ''' Command timeout in seconds, copied onto the commands this class creates or reruns.
    ''' </summary>
    Public Timeout As Integer
    ''' <summary>
    ''' Shared by cmd, mdaCommon and the adapters built here, so assigning a new object leaves those
    ''' still bound to the old one.
    ''' </summary>
    Public ActiveConnection As DbConnection
    ''' <summary>
    ''' Picks the SQL dialect for dates and the current-time function, worked out from ProviderType
    ''' and the connection string.
    ''' </summary>
    Public FileType As DataFileType

    ''' <summary>
    ''' Single command reused by ExecuteNonQuery, ExecuteScalar, ExecuteReader and GetSystemDate;
    ''' each of those calls replaces its text.
    ''' </summary>
    Private cmd As DbCommand

    ''' <summary>
    ''' Leaves the connection, cmd and mdaCommon as Nothing, so the Execute and FillSelectData
    ''' methods work only after the other constructor.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal xProviderType As DataProviderType, ByVal xConnectionString As String, ByVal xTimeout As Integer)
        ProviderType = xProviderType
        ConnectionString = xConnectionString
        Timeout = xTimeout
        ' Access is the default; an OLE DB string naming neither the Jet provider nor SQLOLEDB,
        ' and any ODBC connection, keep it.
        FileType = DataFileType.Access
        If ProviderType = DataProviderType.MsSql Then
            FileType = DataFileType.MsSql
        ElseIf ProviderType = DataProviderType.OleDb Then
            ' InStr with vbTextCompare matches case-insensitively, so
            ' 'provider=microsoft.jet.oledb.' also selects Access.
            If InStr(1, ConnectionString, "Microsoft.Jet.OLEDB.", vbTextCompare) > 0 Then
                FileType = DataFileType.Access
            ElseIf InStr(1, ConnectionString, "SQLOLEDB.", vbTextCompare) > 0 Then
                FileType = DataFileType.MsSql
            End If
        End If
        ' Order matters: CreateCommand and CreateAdapter bind to ActiveConnection, so the
        ' connection must exist before them.
        ActiveConnection = CreateConnection()
        cmd = CreateCommand("")
        mdaCommon = CreateAdapter("")
    End Sub

    ''' <summary>
    ''' Points the existing connection object at a new string instead of creating one, so cmd,
    ''' mdaCommon and adapters built earlier stay bound to it; ProviderType does not change. Returns
    ''' False with ErrMessage set if closing fails, by which point ConnectionString and FileType
    ''' already hold the new values while the connection keeps its old string.
    ''' </summary>
    Public Function SettingConnection(ByVal xConnectionString As String) As Boolean

        ConnectionString = xConnectionString
        FileType = DataFileType.Access
        If ProviderType = DataProviderType.MsSql Then
            FileType = DataFileType.MsSql
        ElseIf ProviderType = DataProviderType.OleDb Then
            If InStr(1, ConnectionString, "Microsoft.Jet.OLEDB.", vbTextCompare) > 0 Then
                FileType = DataFileType.Access
            ElseIf InStr(1, ConnectionString, "SQLOLEDB.", vbTextCompare) > 0 Then
                FileType = DataFileType.MsSql
            Else
                FileType = DataFileType.Access
            End If
        End If
        Try
            ' A connection's string can only be assigned while it is closed, so an open connection
            ' is closed first and left closed.
            If ActiveConnection.State <> ConnectionState.Closed Then ActiveConnection.Close()
        Catch ex As Exception
            mErrMessage = ex.Message
            Return False
        End Try
        ActiveConnection.ConnectionString = ConnectionString
        Return True
    End Function
    ''' <summary>
    ''' Builds a new, closed connection of the class matching ProviderType from the current
    ''' ConnectionString.
    ''' </summary>
    Public Function CreateConnection() As DbConnection
        Select Case ProviderType
            Case DataProviderType.MsSql
                Return New SqlConnection(ConnectionString)
            Case DataProviderType.OleDb
                Return New OleDbConnection(ConnectionString)
            Case DataProviderType.Odbc
                Return New OdbcConnection(ConnectionString)
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' The connection is passed as DbConnection; with Option Strict Off each typed constructor
    ''' casts it at run time, so ActiveConnection must belong to the same provider as ProviderType,
    ''' as it does when CreateConnection built it.
    ''' </summary>
    Public Function CreateCommand(ByVal xsql As String) As DbCommand
        Select Case ProviderType
            Case DataProviderType.MsSql
                Dim xCommand As New System.Data.SqlClient.SqlCommand(xsql, ActiveConnection)
                xCommand.CommandTimeout = Timeout
                Return xCommand
            Case DataProviderType.OleDb
                Dim xCommand As New System.Data.OleDb.OleDbCommand(xsql, ActiveConnection)
                xCommand.CommandTimeout = Timeout
                Return xCommand
            Case DataProviderType.Odbc
                Dim xCommand As New System.Data.Odbc.OdbcCommand(xsql, ActiveConnection)
                xCommand.CommandTimeout = Timeout
                Return xCommand
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns an adapter with only a SelectCommand on ActiveConnection; the constructor passes no
    ''' SQL here and FillSelectData sets the text on each call.
    ''' </summary>
    Public Function CreateAdapter(ByVal xsql As String) As DbDataAdapter
        Select Case ProviderType
            Case DataProviderType.MsSql
                Return New SqlDataAdapter(xsql, ActiveConnection)
            Case DataProviderType.OleDb
                Return New OleDbDataAdapter(xsql, ActiveConnection)
            Case DataProviderType.Odbc
                Return New OdbcDataAdapter(xsql, ActiveConnection)
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Uses the table's schema as given, without asking the database: the select reads every column
    ''' of the table named by xdtSchema.TableName, and the write commands come from xdtSchema's
    ''' columns and PrimaryKey. Returns Nothing only if the builder reports False.
    ''' </summary>
    Public Function CreateOledbUpdateAdapter(ByRef xdtSchema As DataTable) As OleDb.OleDbDataAdapter
        Dim xSql As String = "Select " & xdtSchema.TableName & ".* from " & xdtSchema.TableName
        Dim xdaret As New OleDb.OleDbDataAdapter(xSql, ActiveConnection)

        ' AddWithKey makes a later Fill add missing columns with key information, keeping the
        ' primary key the Update and Delete WHERE clauses depend on.
        xdaret.MissingSchemaAction = MissingSchemaAction.AddWithKey
        If BuildOledbCommandFromSchema(xdaret, xdtSchema) = False Then
            Return Nothing
        Else
            Return xdaret
        End If

    End Function
    ''' <summary>
    ''' Unlike the first overload, BuildOledbCommand reads the schema of xSql from the database into
    ''' xdtSchema, creating the table when the caller passes Nothing; ByRef hands that table back.
    ''' </summary>
    Public Function CreateOledbUpdateAdapter(ByVal xSql As String, ByRef xdtSchema As DataTable) As OleDb.OleDbDataAdapter
        Dim xdaret As New OleDb.OleDbDataAdapter(xSql, ActiveConnection)
        xdaret.MissingSchemaAction = MissingSchemaAction.AddWithKey

        If BuildOledbCommand(xdaret, xdtSchema) = False Then
            Return Nothing
        Else
            Return xdaret
        End If
    End Function
    ''' <summary>
    ''' Builds commands into a new table named xTableName and adds it to xDataset, where Tables.Add
    ''' throws if a table of that name is already there.
    ''' </summary>
    Public Function CreateOledbUpdateAdapter(ByVal xSql As String, ByRef xDataset As DataSet, ByVal xTableName As String) As OleDb.OleDbDataAdapter
        Dim xdaret As New OleDb.OleDbDataAdapter(xSql, ActiveConnection)
        Dim xdt As New DataTable(xTableName)
        xdaret.MissingSchemaAction = MissingSchemaAction.AddWithKey
        ' The table made above only supplies its name; it is replaced by the table
        ' BuildOledbUpdateCommand fills.
        xdt = BuildOledbUpdateCommand(xdaret, xdt.TableName)
        xDataset.Tables.Add(xdt)
        Return xdaret
    End Function
    ''' <summary>
    ''' Returns the date as a number string to splice into SQL text. OLE Automation day 0 is 30 Dec
    ''' 1899, while SQL Server datetime counts from 1 Jan 1900, two days later, hence the -2.
    ''' Example: 1 Jan 1900 at noon is OADate 2.5, giving '0.5' for MsSql and '2.5' for Access; the
    ''' invariant culture keeps '.' as the separator.
    ''' </summary>
    Public Function ConvToDBDate(ByVal xDate As Date) As String
        Select Case Me.FileType
            Case DataFileType.MsSql
                Return (xDate.ToOADate - 2).ToString("0.0######", System.Globalization.CultureInfo.InvariantCulture)
            Case DataFileType.Access
                Return xDate.ToOADate.ToString("0.0######", System.Globalization.CultureInfo.InvariantCulture)
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Opens the connection only when it is closed and closes it again in Finally, even on error; a
    ''' connection the caller already opened, for example for a transaction, is left open.
    ''' </summary>
    Public Sub ExecuteNonQuery(ByVal xSql As String)
        Dim xReOpen As Boolean
        xReOpen = ActiveConnection.State = ConnectionState.Closed
        If xReOpen = True Then ActiveConnection.Open()
        cmd.CommandText = xSql
        cmd.CommandTimeout = Timeout
        cmd.CommandType = CommandType.Text
        Try
            cmd.ExecuteNonQuery()
        Finally
            If xReOpen = True Then ActiveConnection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same open and close handling as ExecuteNonQuery; returns the first column of the first row,
    ''' as DbCommand.ExecuteScalar gives it.
    ''' </summary>
    Public Function ExecuteScalar(ByVal xSql As String) As Object
        Dim xRet As Object
        Dim xReOpen As Boolean
        xReOpen = ActiveConnection.State = ConnectionState.Closed
        If xReOpen = True Then ActiveConnection.Open()
        cmd.CommandText = xSql
        cmd.CommandTimeout = Timeout
        cmd.CommandType = CommandType.Text
        Try
            xRet = cmd.ExecuteScalar()
        Finally
            If xReOpen = True Then ActiveConnection.Close()
        End Try
        Return xRet
    End Function
    ''' <summary>
    ''' The connection can't be closed here because the reader still needs it. When this call opened
    ''' it, CommandBehavior.CloseConnection hands that job to the reader, so the caller must close
    ''' the reader; an already open connection stays open.
    ''' </summary>
    Public Function ExecuteReader(ByVal xSql As String) As DbDataReader
        Dim xdr As DbDataReader
        Dim xReOpen As Boolean
        xReOpen = ActiveConnection.State = ConnectionState.Closed
        If xReOpen = True Then ActiveConnection.Open()
        cmd.CommandText = xSql
        cmd.CommandTimeout = Timeout
        cmd.CommandType = CommandType.Text
        If xReOpen = True Then
            xdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Else
            xdr = cmd.ExecuteReader()
        End If
        Return xdr
    End Function
    ''' <summary>
    ''' Asks the database rather than the local clock for its current time, using GetDate() for SQL
    ''' Server, Now for Access and Date() for any other FileType, the same mapping as
    ''' GetSysDateTimeString.
    ''' </summary>
    Public Function GetSystemDate() As Date
        Dim xReOpen As Boolean
        Dim xFxCode As String

        Select Case Me.FileType
            Case DataFileType.MsSql
                xFxCode = "GetDate()"
            Case DataFileType.Access
                xFxCode = "Now"
            Case Else
                xFxCode = "Date()"
        End Select
        cmd.CommandText = "Select " & xFxCode & " as SystemDate "
        cmd.CommandType = CommandType.Text

        ' cmd.Connection is ActiveConnection; it is opened only if closed, and closed in Finally
        ' only if opened here.
        If cmd.Connection.State = ConnectionState.Closed Then
            xReOpen = True
            cmd.Connection.Open()
        End If
        Dim xdate As Date
        Try
            xdate = CDate(cmd.ExecuteScalar())
            If IsDBNull(xdate) Then
                xdate = Now
            End If
        Finally
            If xReOpen = True Then
                cmd.Connection.Close()
            End If
        End Try
        Return xdate
    End Function
    ''' <summary>
    ''' Returns the same function text GetSystemDate sends, for callers splicing the database's
    ''' current time into their own SQL.
    ''' </summary>
    Public Function GetSysDateTimeString() As String
        Select Case Me.FileType
            Case DataFileType.MsSql
                Return "GetDate()"
            Case DataFileType.Access
                Return "Now"
            Case Else
                Return "Date()"
        End Select
    End Function
    ''' <summary>
    ''' Only the OLE DB provider reads anything; for MsSql and any other provider nothing is filled
    ''' and Nothing is returned. The returned adapter holds just a select command, so calling Update
    ''' on it needs write commands added first.
    ''' </summary>
    Public Function GetSelectData(ByVal xSql As String, ByRef xDs As DataSet, ByVal xTableName As String) As DbDataAdapter
        Select Case ProviderType
            Case DataProviderType.MsSql
                Return Nothing
            Case DataProviderType.OleDb
                Dim xda As New OleDbDataAdapter(xSql, ActiveConnection)
                xda.MissingSchemaAction = MissingSchemaAction.AddWithKey
                ' Fill opens and closes a closed connection itself and creates the table
                ' xTableName in xDs if it is missing; AddWithKey brings in key columns too.
                xda.Fill(xDs, xTableName)
                Return xda
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Same as the DataSet overload, but fills the given DataTable directly.
    ''' </summary>
    Public Function GetSelectData(ByVal xSql As String, ByRef xDt As DataTable) As DbDataAdapter
        Select Case ProviderType
            Case DataProviderType.MsSql
                Return Nothing
            Case DataProviderType.OleDb
                Dim xDa As New OleDbDataAdapter(xSql, ActiveConnection)
                xDa.MissingSchemaAction = MissingSchemaAction.AddWithKey
                xDa.Fill(xDt)
                Return xDa
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Adapter created once by the constructor and reused by both FillSelectData overloads, which
    ''' only swap its select text.
    ''' </summary>
    Private mdaCommon As DbDataAdapter
    ''' <summary>
    ''' Fills xdt from any SQL through the shared adapter. On error it stores the message in
    ''' ErrMessage and returns False instead of throwing. Rows are added to whatever xdt already
    ''' holds, because the table is not cleared first.
    ''' </summary>
    Public Function FillSelectData(ByVal xSql As String, ByRef xdt As DataTable) As Boolean
        Try
            mdaCommon.SelectCommand.CommandText = xSql
            mdaCommon.Fill(xdt)
            Return True
        Catch ex As Exception
            mErrMessage = ex.Message
            Return False
        End Try
    End Function
    Public Function FillSelectData(ByVal xdt As DataTable) As Boolean
        Try
            ' Example: a table named Items gives 'Select Items.* from Items', so xdt.TableName
            ' must be the database table's name.
            mdaCommon.SelectCommand.CommandText = String.Format("Select {0}.* from {0}", xdt.TableName)
            mdaCommon.Fill(xdt)
            Return True
        Catch ex As Exception
            mErrMessage = ex.Message
            Return False
        End Try
    End Function
    Public ReadOnly Property ErrMessage() As String
        Get
            Return mErrMessage
        End Get
    End Property
    ''' <summary>
    ''' Generates OLE DB Update, Insert and Delete commands for xda from xdtSchema alone. OLE DB
    ''' parameters are positional '?' marks, so parameters are added in exactly the order their
    ''' marks appear: non-auto-increment columns first, then primary-key columns. Key parameters
    ''' read the row's Original version, so an edited key still finds the stored row. Returns True.
    ''' </summary>
    Public Function BuildOledbCommandFromSchema(ByRef xda As OleDb.OleDbDataAdapter, ByRef xdtSchema As DataTable) As Boolean
        Dim xdcol As DataColumn
        Dim xDeleteSql As String
        Dim xUpdateSql As String
        Dim xInsertSql As String
        Dim xInsertValues As String

        ' Write commands share the select command's connection and timeout.
        xda.UpdateCommand = New OleDb.OleDbCommand("", xda.SelectCommand.Connection)
        xda.UpdateCommand.CommandTimeout = xda.SelectCommand.CommandTimeout
        xda.InsertCommand = New OleDb.OleDbCommand("", xda.SelectCommand.Connection)
        xda.InsertCommand.CommandTimeout = xda.SelectCommand.CommandTimeout
        xda.DeleteCommand = New OleDb.OleDbCommand("", xda.SelectCommand.Connection)
        xda.DeleteCommand.CommandTimeout = xda.SelectCommand.CommandTimeout

        xUpdateSql = "Update " & xdtSchema.TableName & " Set "
        xInsertSql = "Insert Into " & xdtSchema.TableName & "("
        xDeleteSql = "Delete from " & xdtSchema.TableName
        xInsertValues = " Values("
        Dim xColName As String
        For Each xdcol In xdtSchema.Columns
            xColName = xdcol.ColumnName
            ' Names found in this list are wrapped in brackets, matched case-insensitively by
            ' whole bracketed name: 'user' becomes '[user]', while 'UserID' stays as it is because
            ' '[UserID]' is not in the list.
            If InStr("[Language] , [User] , [Trim]", "[" & xColName & "]", CompareMethod.Text) > 0 Then
                xColName = "[" & xColName & "]"
            End If
            '-- Set Update Command
            If xdcol.AutoIncrement = False Then
                xUpdateSql = xUpdateSql & xColName & "=?,"
                xda.UpdateCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName).IsNullable = True
            End If

            '-- Set Insert Command
            If xdcol.AutoIncrement = False Then
                xInsertSql = xInsertSql & xColName & ","
                xInsertValues = xInsertValues & "?,"
                xda.InsertCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName).IsNullable = True
            Else
                '-- Can Update AutoIncrement Value
                xdcol.AutoIncrementSeed = -1
                ' Auto-increment columns are left out of Insert and Update so the database assigns
                ' them; seed and step -1 give new rows local keys -1, -2, -3 and so on, apart from
                ' existing positive keys, and ReadOnly False lets those values be overwritten.
                xdcol.AutoIncrementStep = -1
                xdcol.ReadOnly = False
            End If
        Next
        ' Drops the trailing comma. Example for table T with auto-increment key ID, Name and Qty:
        ' 'Update T Set Name=?,Qty=? Where  (ID=?) ', 'Insert Into T(Name,Qty)  Values(?,?) ' and
        ' 'Delete from T Where  (ID=?) '.
        xUpdateSql = xUpdateSql.Remove(xUpdateSql.Length - 1)
        xUpdateSql = xUpdateSql & " Where "
        xInsertSql = xInsertSql.Remove(xInsertSql.Length - 1) & ") "
        xInsertSql = xInsertSql & xInsertValues.Remove(xInsertValues.Length - 1) & ") "
        xDeleteSql = xDeleteSql & " Where "
        ' Each key column adds a condition joined by And, and the last 'And' is cut off below; the
        ' schema is expected to have at least one primary-key column.
        For Each xdcol In xdtSchema.PrimaryKey
            xUpdateSql = xUpdateSql & " (" & xdcol.ColumnName & "=?) And"
            xda.UpdateCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName).SourceVersion = DataRowVersion.Original

            xDeleteSql = xDeleteSql & " (" & xdcol.ColumnName & "=?) And"
            xda.DeleteCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName).SourceVersion = DataRowVersion.Original
        Next
        xUpdateSql = xUpdateSql.Remove(xUpdateSql.Length - 3)
        xDeleteSql = xDeleteSql.Remove(xDeleteSql.Length - 3)
        xda.UpdateCommand.CommandText = xUpdateSql
        xda.InsertCommand.CommandText = xInsertSql
        xda.DeleteCommand.CommandText = xDeleteSql
        Return True
    End Function
    ''' <summary>
    ''' Same generation as BuildOledbCommandFromSchema, but first reads the schema of xDa's select
    ''' from the database into xdt, so columns, AutoIncrement and PrimaryKey reflect the source; no
    ''' names are bracketed and IsNullable is not set.
    ''' </summary>
    Public Function BuildOledbCommand(ByRef xDa As OleDb.OleDbDataAdapter, ByRef xdt As DataTable) As Boolean
        Dim xdcol As DataColumn
        Dim xDeleteSql As String
        Dim xUpdateSql As String
        Dim xInsertSql As String
        Dim xInsertValues As String

        If xdt Is Nothing Then xdt = New DataTable()
        ' SchemaType.Source keeps the database column names; FillSchema opens and closes a closed
        ' connection itself and loads the key and auto-increment flags the loops below test.
        xDa.FillSchema(xdt, SchemaType.Source)

        xDa.UpdateCommand = New OleDb.OleDbCommand("", xDa.SelectCommand.Connection)
        xDa.UpdateCommand.CommandTimeout = xDa.SelectCommand.CommandTimeout
        xDa.InsertCommand = New OleDb.OleDbCommand("", xDa.SelectCommand.Connection)
        xDa.InsertCommand.CommandTimeout = xDa.SelectCommand.CommandTimeout
        xDa.DeleteCommand = New OleDb.OleDbCommand("", xDa.SelectCommand.Connection)
        xDa.DeleteCommand.CommandTimeout = xDa.SelectCommand.CommandTimeout

        xUpdateSql = "Update " & xdt.TableName & " Set "
        xInsertSql = "Insert Into " & xdt.TableName & "("
        xDeleteSql = "Delete from " & xdt.TableName
        xInsertValues = " Values("

        For Each xdcol In xdt.Columns()
            '-- Set Update Command
            If xdcol.AutoIncrement = False Then
                xUpdateSql = xUpdateSql & xdcol.ColumnName & "=?,"
                xDa.UpdateCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName)
            End If

            '-- Set Insert Command
            If xdcol.AutoIncrement = False Then
                xInsertSql = xInsertSql & xdcol.ColumnName & ","
                xInsertValues = xInsertValues & "?,"
                xDa.InsertCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName)
            Else
                '-- Can Update AutoIncrement Value
                xdcol.AutoIncrementSeed = -1
                xdcol.AutoIncrementStep = -1
                xdcol.ReadOnly = False
            End If
        Next
        xUpdateSql = xUpdateSql.Remove(xUpdateSql.Length - 1)
        xUpdateSql = xUpdateSql & " Where "
        xInsertSql = xInsertSql.Remove(xInsertSql.Length - 1) & ") "
        xInsertSql = xInsertSql & xInsertValues.Remove(xInsertValues.Length - 1) & ") "
        xDeleteSql = xDeleteSql & " Where "
        For Each xdcol In xdt.PrimaryKey
            xUpdateSql = xUpdateSql & " (" & xdcol.ColumnName & "=?) And"
            xDa.UpdateCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName).SourceVersion = DataRowVersion.Original

            xDeleteSql = xDeleteSql & " (" & xdcol.ColumnName & "=?) And"
            xDa.DeleteCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName).SourceVersion = DataRowVersion.Original
        Next
        xUpdateSql = xUpdateSql.Remove(xUpdateSql.Length - 3)
        xDeleteSql = xDeleteSql.Remove(xDeleteSql.Length - 3)
        xDa.UpdateCommand.CommandText = xUpdateSql
        xDa.InsertCommand.CommandText = xInsertSql
        xDa.DeleteCommand.CommandText = xDeleteSql

        Return True
    End Function
    ''' <summary>
    ''' Returns a new table named xTableName holding the schema of xDa's select, after giving xDa
    ''' the same generated commands as BuildOledbCommand; the SQL uses xTableName, not the name
    ''' inside the select.
    ''' </summary>
    Public Function BuildOledbUpdateCommand(ByRef xDa As OleDb.OleDbDataAdapter, ByVal xTableName As String) As DataTable
        Dim xdt As New DataTable()
        xdt.TableName = xTableName
        Dim xdcol As DataColumn
        Dim xDeleteSql As String
        Dim xUpdateSql As String
        Dim xInsertSql As String
        Dim xInsertValues As String

        xDa.FillSchema(xdt, SchemaType.Source)

        xDa.UpdateCommand = New OleDb.OleDbCommand("", xDa.SelectCommand.Connection)
        xDa.UpdateCommand.CommandTimeout = xDa.SelectCommand.CommandTimeout
        xDa.InsertCommand = New OleDb.OleDbCommand("", xDa.SelectCommand.Connection)
        xDa.InsertCommand.CommandTimeout = xDa.SelectCommand.CommandTimeout
        xDa.DeleteCommand = New OleDb.OleDbCommand("", xDa.SelectCommand.Connection)
        xDa.DeleteCommand.CommandTimeout = xDa.SelectCommand.CommandTimeout

        xUpdateSql = "Update " & xTableName & " Set "
        xInsertSql = "Insert Into " & xTableName & "("
        xDeleteSql = "Delete from " & xTableName
        xInsertValues = " Values("

        For Each xdcol In xdt.Columns()
            '-- Set Update Command
            If xdcol.AutoIncrement = False Then
                xUpdateSql = xUpdateSql & xdcol.ColumnName & "=?,"
                xDa.UpdateCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName)
            End If

            '-- Set Insert Command
            If xdcol.AutoIncrement = False Then
                xInsertSql = xInsertSql & xdcol.ColumnName & ","
                xInsertValues = xInsertValues & "?,"
                xDa.InsertCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName)
            Else
                '-- Can Update AutoIncrement Value
                xdcol.AutoIncrementSeed = -1
                xdcol.AutoIncrementStep = -1
                xdcol.ReadOnly = False
            End If
        Next
        xUpdateSql = xUpdateSql.Remove(xUpdateSql.Length - 1)
        xUpdateSql = xUpdateSql & " Where "
        xInsertSql = xInsertSql.Remove(xInsertSql.Length - 1) & ") "
        xInsertSql = xInsertSql & xInsertValues.Remove(xInsertValues.Length - 1) & ") "
        xDeleteSql = xDeleteSql & " Where "
        For Each xdcol In xdt.PrimaryKey
            xUpdateSql = xUpdateSql & " (" & xdcol.ColumnName & "=?) And"
            xDa.UpdateCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName).SourceVersion = DataRowVersion.Original

            xDeleteSql = xDeleteSql & " (" & xdcol.ColumnName & "=?) And"
            xDa.DeleteCommand.Parameters.Add("@" & xdcol.ColumnName, ConvertToOleDbType(xdcol.DataType), 0, xdcol.ColumnName).SourceVersion = DataRowVersion.Original
        Next
        xUpdateSql = xUpdateSql.Remove(xUpdateSql.Length - 3)
        xDeleteSql = xDeleteSql.Remove(xDeleteSql.Length - 3)
        xDa.UpdateCommand.CommandText = xUpdateSql
        xDa.InsertCommand.CommandText = xInsertSql
        xDa.DeleteCommand.CommandText = xDeleteSql

        Return xdt
    End Function
    ''' <summary>
    ''' Maps a .NET column type to the OleDbType for generated parameters by comparing full type
    ''' names. A type not listed, such as System.Guid, leaves the Select and the function returns
    ''' OleDbType's default value 0 (OleDbType.Empty).
    ''' </summary>
    Public Function ConvertToOleDbType(ByVal xDataType As Type) As OleDb.OleDbType
        Select Case xDataType.ToString
            Case "System.Byte" : Return OleDbType.UnsignedTinyInt
            Case "System.Int16" : Return OleDbType.SmallInt
            Case "System.Int32" : Return OleDbType.Integer
            Case "System.Int64" : Return OleDbType.BigInt
            Case "System.Single" : Return OleDbType.Single
            Case "System.Double" : Return OleDbType.Double

            ' OleDbType.Date is the OLE Automation date, the same day count ConvToDBDate writes.
            Case "System.DateTime" : Return OleDbType.Date

            ' Strings are passed as variable-length Unicode text.
            Case "System.String" : Return OleDbType.VarWChar
            Case "System.Decimal" : Return OleDbType.Decimal
            Case "System.Boolean" : Return OleDbType.Boolean


        End Select


    End Function

End Class
