' Stand-in for SqlCeConnection and SqlCeTransaction of System.Data.SqlServerCe (SQL Server
' Compact, Windows-only): the database is a SQLite file opened through Mono.Data.Sqlite.
Imports System.Data.Common
Imports System.Globalization
Imports Mono.Data.Sqlite

''' <summary>
''' "Data Source=file.sdf;..." opens file.sdf as a SQLite database. As with SQL Server Compact the file
''' must exist (a new one: sqlite3 file.sdf < GlobalDatabaseSchema.sql); "Mode=Read..." opens it read-only,
''' and a password is ignored (SQLite here has no encryption).
''' </summary>
Public NotInheritable Class SqlCeConnection
    Inherits DbConnection

    Private mConnectionString As String = ""
    Private mInner As SqliteConnection

    Shared Sub New()
        SqliteFunction.RegisterFunction(GetType(SqlCeTextCollation))
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(connectionString As String)
        Me.ConnectionString = connectionString
    End Sub

    Public Overrides Property ConnectionString As String
        Get
            Return mConnectionString
        End Get
        Set(value As String)
            mConnectionString = If(value, "")
        End Set
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return FileName(mConnectionString)
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            ' The version is fixed text here, whereas SQL Server Compact reports the version of
            ' its own engine.
            Return "3.5 (SQLite)"
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            If mInner Is Nothing Then Return ConnectionState.Closed
            Return mInner.State
        End Get
    End Property

    Friend ReadOnly Property Inner As SqliteConnection
        Get
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
            Return mInner
        End Get
    End Property

    ''' <summary>The file named by Data Source (|DataDirectory| resolved).</summary>
    Friend Shared Function FileName(connectionString As String) As String
        Dim b As New DbConnectionStringBuilder() With {.ConnectionString = connectionString}
        Dim file As Object = Nothing
        If Not b.TryGetValue("Data Source", file) AndAlso Not b.TryGetValue("DataSource", file) Then
            Throw New ArgumentException("The connection string has no Data Source.")
        End If
        Dim dataDir = If(TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String), AppDomain.CurrentDomain.BaseDirectory)
        Return CStr(file).Replace("|DataDirectory|", dataDir.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar)
    End Function

    Public Overrides Sub Open()
        If mInner IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
        Dim b As New DbConnectionStringBuilder() With {.ConnectionString = mConnectionString}
        Dim file = FileName(mConnectionString)
        If Not IO.File.Exists(file) Then
            Throw New IO.FileNotFoundException("The database file cannot be found. Check the path to the database. [ Data Source = " & file & " ]", file)
        End If
        Dim mode As Object = Nothing
        Dim readOnlyMode = b.TryGetValue("Mode", mode) AndAlso CStr(mode).Trim().StartsWith("Read", StringComparison.OrdinalIgnoreCase) _
                           AndAlso Not CStr(mode).Trim().Equals("Read Write", StringComparison.OrdinalIgnoreCase)
        Dim sb As New SqliteConnectionStringBuilder() With {.DataSource = file, .FailIfMissing = True, .ReadOnly = readOnlyMode}
        Dim c As New SqliteConnection(sb.ConnectionString)
        c.Open()
        ' SQL Server Compact enforces the foreign keys of the tables.
        Using cmd As New SqliteCommand("PRAGMA foreign_keys = ON", c)
            cmd.ExecuteNonQuery()
        End Using
        mInner = c
    End Sub

    Public Overrides Sub Close()
        If mInner IsNot Nothing Then
            mInner.Dispose()
            mInner = Nothing
        End If
    End Sub

    Public Overrides Sub ChangeDatabase(databaseName As String)
        Throw New NotSupportedException()
    End Sub

    Public Shadows Function BeginTransaction() As SqlCeTransaction
        Return CType(BeginDbTransaction(IsolationLevel.Unspecified), SqlCeTransaction)
    End Function

    Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
        ' The isolation level passed in is ignored, and SQLite's default transaction is begun,
        ' whereas SQL Server Compact applies the level that was asked for.
        Return New SqlCeTransaction(Me, Inner.BeginTransaction())
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New SqlCeCommand("", Me)
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then Close()
        MyBase.Dispose(disposing)
    End Sub
End Class

Public NotInheritable Class SqlCeTransaction
    Inherits DbTransaction

    Private ReadOnly mConnection As SqlCeConnection
    Friend ReadOnly Inner As SqliteTransaction

    Friend Sub New(connection As SqlCeConnection, inner As SqliteTransaction)
        mConnection = connection
        Me.Inner = inner
    End Sub

    Protected Overrides ReadOnly Property DbConnection As DbConnection
        Get
            Return mConnection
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
End Class

''' <summary>
''' SQL Server Compact compares text ignoring case and trailing spaces. Columns declared COLLATE NOCASE
''' get that behaviour here: this replaces SQLite's ASCII-only NOCASE on every connection.
''' </summary>
<SqliteFunction(Name:="NOCASE", FuncType:=FunctionType.Collation)>
Friend NotInheritable Class SqlCeTextCollation
    Inherits SqliteFunction

    Public Overrides Function Compare(param1 As String, param2 As String) As Integer
        Return CultureInfo.InvariantCulture.CompareInfo.Compare(param1.TrimEnd(" "c), param2.TrimEnd(" "c),
                    CompareOptions.IgnoreCase Or CompareOptions.IgnoreKanaType Or CompareOptions.IgnoreWidth)
    End Function
End Class
