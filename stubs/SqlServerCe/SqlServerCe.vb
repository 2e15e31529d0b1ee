' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which is not to be had on Linux. It
' holds only the members Setup_SQLCEDB calls and hands on to SQLite through Mono.Data.Sqlite, so
' the database file is an SQLite file and the SQL runs as written.
Imports Mono.Data.Sqlite

Public Class SqlCeConnection
    Friend ReadOnly Inner As SqliteConnection
    Private ReadOnly dataSource As String

    ''' <summary>
    ''' Only Data Source is used; Max Database Size and Persist Security Info mean nothing to SQLite.
    ''' </summary>
    Public Sub New(ByVal connectionString As String)
        Dim builder As New Common.DbConnectionStringBuilder()
        builder.ConnectionString = connectionString
        dataSource = CStr(builder("Data Source"))
        Inner = New SqliteConnection("Data Source=" & dataSource)
    End Sub

    Public Sub Open()
        ' SQL Server Compact opens only an existing database, where SQLite would create an empty one.
        If Not IO.File.Exists(dataSource) Then
            Throw New IO.FileNotFoundException("The database file cannot be found: " & dataSource, dataSource)
        End If
        Inner.Open()
    End Sub

    Public Sub Close()
        Inner.Close()
    End Sub

    Public Function BeginTransaction() As SqlCeTransaction
        Return New SqlCeTransaction(Inner.BeginTransaction())
    End Function
End Class

Public Class SqlCeTransaction
    Friend ReadOnly Inner As SqliteTransaction

    Friend Sub New(ByVal tx As SqliteTransaction)
        Inner = tx
    End Sub

    Public Sub Commit()
        Inner.Commit()
    End Sub

    Public Sub Rollback()
        Inner.Rollback()
    End Sub
End Class

Public Class SqlCeCommand
    Private ReadOnly inner As SqliteCommand
    Private tx As SqlCeTransaction

    ''' <summary>
    ''' SQLite has no INFORMATION_SCHEMA: its own list of tables answers for INFORMATION_SCHEMA.TABLES.
    ''' </summary>
    Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
        inner = New SqliteCommand(commandText.Replace("INFORMATION_SCHEMA.TABLES", _
            "(SELECT name AS TABLE_NAME FROM sqlite_master WHERE type = 'table')"), connection.Inner)
    End Sub

    Public Property Transaction() As SqlCeTransaction
        Get
            Return tx
        End Get
        Set(ByVal value As SqlCeTransaction)
            tx = value
            inner.Transaction = value.Inner
        End Set
    End Property

    Public ReadOnly Property Parameters() As SqlCeParameterCollection
        Get
            Return New SqlCeParameterCollection(inner.Parameters)
        End Get
    End Property

    Public Function ExecuteNonQuery() As Integer
        Return inner.ExecuteNonQuery()
    End Function

    Public Function ExecuteScalar() As Object
        Return inner.ExecuteScalar()
    End Function
End Class

Public Class SqlCeParameterCollection
    Private ReadOnly inner As SqliteParameterCollection

    Friend Sub New(ByVal parameters As SqliteParameterCollection)
        inner = parameters
    End Sub

    Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
        inner.AddWithValue(parameterName, value)
    End Sub
End Class
