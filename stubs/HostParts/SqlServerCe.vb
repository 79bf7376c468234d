' Stand-in for Microsoft SQL Server Compact 3.5 (System.Data.SqlServerCe), not to be had here:
' an ADO.NET provider over SQLite (Mono.Data.Sqlite) that LINQ to SQL takes for a connection
' string whose Data Source ends in .sdf, through DbProviderFactories under the invariant name
' System.Data.SqlServerCe.3.5. LINQ to SQL looks for the reader type by its name in the
' connection's assembly.
Imports System.Data
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' Only CreateConnection is overridden here, so CreateCommand, CreateParameter and the other
    ''' factory methods keep DbProviderFactory's defaults and return Nothing; the real
    ''' SqlCeProviderFactory builds its own objects.
    ''' </summary>
    Public NotInheritable Class SqlCeProviderFactory
        Inherits DbProviderFactory

        Public Shared ReadOnly Instance As New SqlCeProviderFactory

        Public Overrides Function CreateConnection() As DbConnection
            Return New SqlCeConnection
        End Function
    End Class

    ''' <summary>
    ''' The real SqlCeConnection reads SQL Server Compact .sdf files and also takes the connection
    ''' string in a constructor. This one has only the parameterless constructor and passes the Data
    ''' Source to SQLite, which opens it as an SQLite file.
    ''' </summary>
    Public Class SqlCeConnection
        Inherits DbConnection

        Friend ReadOnly Inner As New SqliteConnection

        Public Overrides Property ConnectionString As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(value As String)
                Inner.ConnectionString = value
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

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        Public Overrides Sub Open()
            Inner.Open()
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlCeCommand(Me)
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return New SqlCeTransaction(Me, Inner.BeginTransaction(isolationLevel))
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class SqlCeTransaction
        Inherits DbTransaction

        Private ReadOnly _connection As SqlCeConnection
        Friend ReadOnly Inner As SqliteTransaction

        Friend Sub New(connection As SqlCeConnection, inner As SqliteTransaction)
            _connection = connection
            Me.Inner = inner
        End Sub

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return Inner.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            Inner.Commit()
        End Sub

        Public Overrides Sub Rollback()
            Inner.Rollback()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' Turns LINQ to SQL's T-SQL into SQLite's: no [dbo]. prefix, and a leading SELECT TOP (n)
    ''' becomes a trailing LIMIT n. SQLite takes the rest as it is.
    ''' </summary>
    Public Class SqlCeCommand
        Inherits DbCommand

        Private ReadOnly inner As New SqliteCommand
        Private _connection As SqlCeConnection
        Private _transaction As SqlCeTransaction

        ''' <summary>
        ''' This Friend constructor is the only one, so commands must come from the connection's
        ''' CreateCommand; the real SqlCeCommand also has public constructors.
        ''' </summary>
        Friend Sub New(connection As SqlCeConnection)
            DbConnection = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return inner.CommandText
            End Get
            Set(value As String)
                ' Unlike the real SqlCeCommand, the getter returns the rewritten text: SELECT TOP
                ' (1) [t0].[id] FROM [dbo].[T] AS [t0] is kept as SELECT [t0].[id] FROM [T] AS
                ' [t0] LIMIT 1.
                value = value.Replace("[dbo].", "")
                Dim top = Regex.Match(value, "^\s*SELECT TOP \((\d+)\) (.*)$", RegexOptions.Singleline)
                If top.Success Then value = "SELECT " & top.Groups(2).Value & " LIMIT " & top.Groups(1).Value
                inner.CommandText = value
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return inner.CommandTimeout
            End Get
            Set(value As Integer)
                inner.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return inner.CommandType
            End Get
            Set(value As CommandType)
                inner.CommandType = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean

        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return inner.UpdatedRowSource
            End Get
            Set(value As UpdateRowSource)
                inner.UpdatedRowSource = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
            Set(value As DbConnection)
                _connection = CType(value, SqlCeConnection)
                inner.Connection = _connection?.Inner
            End Set
        End Property

        ''' <summary>
        ''' Parameters live in SQLite's own collection, and CreateDbParameter gives a
        ''' SqliteParameter, whereas the real SqlCeCommand uses SqlCeParameter and
        ''' SqlCeParameterCollection.
        ''' </summary>
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return inner.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _transaction
            End Get
            Set(value As DbTransaction)
                _transaction = CType(value, SqlCeTransaction)
                inner.Transaction = _transaction?.Inner
            End Set
        End Property

        Public Overrides Sub Cancel()
            inner.Cancel()
        End Sub

        Public Overrides Sub Prepare()
            inner.Prepare()
        End Sub

        Public Overrides Function ExecuteNonQuery() As Integer
            Return inner.ExecuteNonQuery()
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return inner.ExecuteScalar()
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return inner.CreateParameter()
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return New SqlCeDataReader(inner.ExecuteReader(behavior))
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' Passes every read on to SQLite's reader.
    ''' </summary>
    Public Class SqlCeDataReader
        Inherits DbDataReader

        Private ReadOnly inner As DbDataReader

        Friend Sub New(inner As DbDataReader)
            Me.inner = inner
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return inner.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return inner.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return inner.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return inner.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return inner.RecordsAffected
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return inner(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return inner(name)
            End Get
        End Property

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return inner.GetBoolean(ordinal)
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return inner.GetByte(ordinal)
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return inner.GetChar(ordinal)
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return inner.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As DateTime
            Return inner.GetDateTime(ordinal)
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return inner.GetDecimal(ordinal)
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return inner.GetDouble(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return inner.GetEnumerator()
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return inner.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return inner.GetFloat(ordinal)
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return inner.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return inner.GetInt16(ordinal)
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return inner.GetInt32(ordinal)
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return inner.GetInt64(ordinal)
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return inner.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return inner.GetOrdinal(name)
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return inner.GetSchemaTable()
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return inner.GetString(ordinal)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return inner.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Return inner.GetValues(values)
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return inner.IsDBNull(ordinal)
        End Function

        Public Overrides Function NextResult() As Boolean
            Return inner.NextResult()
        End Function

        Public Overrides Function Read() As Boolean
            Return inner.Read()
        End Function

        Public Overrides Sub Close()
            inner.Close()
        End Sub
    End Class

End Namespace
