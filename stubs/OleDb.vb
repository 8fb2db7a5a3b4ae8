' STAND-IN for the Jet / Access OleDb provider, which Mono does not implement (its OleDbConnection
' throws). It declares, in System.Data.OleDb, only the classes and members that cDaConn and cDaMng
' call, and hands the work on to SQLite through Mono.Data.Sqlite. Data Source= in the code's
' connection string names the file (backslashes become /); the file must exist, as with Jet.
' MELVANEX compiles this file in when it is not built on Windows.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        Empty = 0
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        [Date] = 7
        [Boolean] = 11
        [Decimal] = 14
        UnsignedTinyInt = 17
        BigInt = 20
        VarWChar = 202
    End Enum

    Public Class OleDbConnection
        Inherits DbConnection

        Friend ReadOnly Inner As New SqliteConnection()
        Private mConnectionString As String = ""

        Public Sub New(ByVal xConnectionString As String)
            ConnectionString = xConnectionString
        End Sub

        ''' <summary>
        ''' Keeps the Jet string as given; the SQLite connection gets only its data source.
        ''' </summary>
        Public Overrides Property ConnectionString As String
            Get
                Return mConnectionString
            End Get
            Set(ByVal value As String)
                mConnectionString = value
                Dim lFile As String = ""
                ' Only the Data Source key is kept. Provider and every other key are dropped, so a
                ' string with no Provider opens here, whereas OleDbConnection throws an
                ' ArgumentException for it.
                For Each lPart As String In value.Split(";"c)
                    Dim lPos As Integer = lPart.IndexOf("="c)
                    If lPos > 0 AndAlso lPart.Substring(0, lPos).Trim.ToLower = "data source" Then
                        lFile = lPart.Substring(lPos + 1).Trim.Replace("\"c, "/"c)
                    End If
                Next
                Inner.ConnectionString = "Data Source=" & lFile & ";FailIfMissing=True"
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Inner.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Inner.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Overrides Sub Open()
            Inner.Open()
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            ' isolationLevel is ignored and SQLite's default transaction is begun, unlike
            ' OleDbConnection, which passes the level on to the provider.
            Return Inner.BeginTransaction()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function
    End Class

    Public Class OleDbParameter
        Inherits DbParameter

        Public Overrides Property DbType As DbType
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        ''' <summary>
        ''' Empty body: DbType keeps whatever was last set, unlike OleDbParameter, which returns it
        ''' to the type inferred from Value.
        ''' </summary>
        Public Overrides Sub ResetDbType()
        End Sub
    End Class

    ''' <summary>
    ''' Parameters bind by position to the "?" marks of the command text, as in OleDb.
    ''' </summary>
    Public Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly mList As New List(Of OleDbParameter)

        ''' <summary>
        ''' xType is ignored and the parameter keeps the default DbType, unlike
        ''' OleDbParameterCollection.Add, which sets its OleDbType to it.
        ''' </summary>
        Public Overloads Function Add(ByVal xName As String, ByVal xType As OleDbType, ByVal xSize As Integer, ByVal xSourceColumn As String) As OleDbParameter
            Dim lParam As New OleDbParameter With {.ParameterName = xName, .Size = xSize, .SourceColumn = xSourceColumn}
            mList.Add(lParam)
            Return lParam
        End Function

        Public Overrides Function Add(ByVal value As Object) As Integer
            mList.Add(DirectCast(value, OleDbParameter))
            Return mList.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each lValue As Object In values
                Add(lValue)
            Next
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return mList
            End Get
        End Property

        Public Overrides Sub Clear()
            mList.Clear()
        End Sub

        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return mList.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            DirectCast(mList, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return mList.GetEnumerator()
        End Function

        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return mList.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return mList.FindIndex(Function(p) p.ParameterName = parameterName)
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            mList.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            mList.Remove(TryCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal index As Integer)
            mList.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            mList.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return mList(index)
        End Function

        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return mList(IndexOf(parameterName))
        End Function

        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            mList(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            mList(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub
    End Class

    ''' <summary>
    ''' Runs its text as given on the SQLite connection, with the parameter values in order.
    ''' </summary>
    Public Class OleDbCommand
        Inherits DbCommand

        Private mConnection As OleDbConnection
        Private ReadOnly mParameters As New OleDbParameterCollection

        Public Sub New(ByVal xSql As String, ByVal xConnection As DbConnection)
            CommandText = xSql
            mConnection = DirectCast(xConnection, OleDbConnection)
        End Sub

        Public Overrides Property CommandText As String
        ''' <summary>
        ''' CommandTimeout starts at 0 and never reaches the SQLite command, unlike OleDbCommand,
        ''' whose default is 30 seconds.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource
        Protected Overrides Property DbTransaction As DbTransaction

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return mParameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return mParameters
            End Get
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return mConnection
            End Get
            Set(ByVal value As DbConnection)
                mConnection = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Private Function CreateInner() As SqliteCommand
            Dim lCmd As SqliteCommand = mConnection.Inner.CreateCommand()
            lCmd.CommandText = CommandText
            lCmd.Transaction = TryCast(DbTransaction, SqliteTransaction)
            For Each lParam As OleDbParameter In mParameters
                ' Only Value is passed on, with Nothing sent as DBNull. Direction, Size and type
                ' are dropped, so output parameters get nothing back, unlike OleDbCommand.
                lCmd.Parameters.Add(New SqliteParameter With {.Value = If(lParam.Value, DBNull.Value)})
            Next
            Return lCmd
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return CreateInner().ExecuteReader(behavior)
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using lCmd As SqliteCommand = CreateInner()
                Return lCmd.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using lCmd As SqliteCommand = CreateInner()
                Return lCmd.ExecuteScalar()
            End Using
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter
        End Function

        ''' <summary>
        ''' Cancel and Prepare do nothing in this stub, whereas OleDbCommand hands both on to the
        ''' provider.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Sub New(ByVal xSql As String, ByVal xConnection As DbConnection)
            SelectCommand = New OleDbCommand(xSql, xConnection)
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.DeleteCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property
    End Class

End Namespace
