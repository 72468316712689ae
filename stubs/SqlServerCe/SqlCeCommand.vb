' Stand-in for SqlCeCommand, SqlCeParameter and SqlCeParameterCollection of System.Data.SqlServerCe
' (SQL Server Compact, Windows-only): each execution runs as a Mono.Data.Sqlite command.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public NotInheritable Class SqlCeCommand
    Inherits DbCommand

    Private mCommandText As String = ""
    Private mConnection As SqlCeConnection
    Private mTransaction As SqlCeTransaction
    Private ReadOnly mParameters As New SqlCeParameterCollection()

    Public Sub New()
    End Sub

    Public Sub New(commandText As String)
        Me.CommandText = commandText
    End Sub

    Public Sub New(commandText As String, connection As SqlCeConnection)
        Me.CommandText = commandText
        mConnection = connection
    End Sub

    Public Overrides Property CommandText As String
        Get
            Return mCommandText
        End Get
        Set(value As String)
            mCommandText = If(value, "")
        End Set
    End Property

    Public Overrides Property CommandTimeout As Integer

    ''' <summary>Only CommandType.Text is supported.</summary>
    Public Overrides Property CommandType As CommandType = CommandType.Text

    Public Overrides Property DesignTimeVisible As Boolean

    Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

    Public Shadows Property Connection As SqlCeConnection
        Get
            Return mConnection
        End Get
        Set(value As SqlCeConnection)
            mConnection = value
        End Set
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return mConnection
        End Get
        Set(value As DbConnection)
            mConnection = CType(value, SqlCeConnection)
        End Set
    End Property

    Public Shadows Property Transaction As SqlCeTransaction
        Get
            Return mTransaction
        End Get
        Set(value As SqlCeTransaction)
            mTransaction = value
        End Set
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return mTransaction
        End Get
        Set(value As DbTransaction)
            mTransaction = CType(value, SqlCeTransaction)
        End Set
    End Property

    Public Shadows ReadOnly Property Parameters As SqlCeParameterCollection
        Get
            Return mParameters
        End Get
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return mParameters
        End Get
    End Property

    Public Overrides Sub Cancel()
    End Sub

    Public Overrides Sub Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New SqlCeParameter()
    End Function

    ''' <summary>
    ''' The SQLite command for one execution. SQL Server Compact's SELECT @@IDENTITY (last identity value
    ''' inserted on this connection) becomes last_insert_rowid().
    ''' </summary>
    Private Function MakeCommand() As SqliteCommand
        ' Command types other than Text throw NotSupportedException here when the command is run,
        ' whereas SQL Server Compact also runs CommandType.TableDirect.
        If CommandType <> CommandType.Text Then Throw New NotSupportedException("Only CommandType.Text is supported.")
        If mConnection Is Nothing Then Throw New InvalidOperationException("The command has no connection.")
        ' Only @@IDENTITY is rewritten. Any other SQL Server Compact syntax reaches SQLite
        ' unchanged, so SQLite's dialect, not SQL Server Compact's, decides whether the text runs.
        Dim sql = Regex.Replace(mCommandText, "@@IDENTITY\b", "last_insert_rowid()", RegexOptions.IgnoreCase)
        Dim c As New SqliteCommand(sql, mConnection.Inner)
        If mTransaction IsNot Nothing Then c.Transaction = mTransaction.Inner
        For Each p As SqlCeParameter In mParameters
            ' Only the name and value reach SQLite, and a Nothing value is sent as DBNull.
            ' SqlDbType, DbType, Size, Direction, Precision and Scale are ignored, whereas SQL
            ' Server Compact uses them to type and bind the parameter.
            c.Parameters.Add(New SqliteParameter(p.ParameterName, If(p.Value, DBNull.Value)))
        Next
        Return c
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Using c = MakeCommand()
            Return c.ExecuteNonQuery()
        End Using
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Using c = MakeCommand()
            Return c.ExecuteScalar()
        End Using
    End Function

    Public Shadows Function ExecuteReader() As SqlCeDataReader
        Return ExecuteReader(CommandBehavior.Default)
    End Function

    Public Shadows Function ExecuteReader(behavior As CommandBehavior) As SqlCeDataReader
        Dim c = MakeCommand()
        Return New SqlCeDataReader(c, c.ExecuteReader(behavior))
    End Function

    Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
        Return ExecuteReader(behavior)
    End Function
End Class

Public NotInheritable Class SqlCeParameter
    Inherits DbParameter

    Public Sub New()
    End Sub

    Public Sub New(parameterName As String, value As Object)
        Me.ParameterName = parameterName
        Me.Value = value
    End Sub

    Public Sub New(parameterName As String, dbType As SqlDbType, size As Integer, direction As ParameterDirection,
                   isNullable As Boolean, precision As Byte, scale As Byte, sourceColumn As String,
                   sourceVersion As DataRowVersion, value As Object)
        Me.ParameterName = parameterName
        Me.SqlDbType = dbType
        Me.Size = size
        Me.Direction = direction
        Me.IsNullable = isNullable
        Me.Precision = precision
        Me.Scale = scale
        Me.SourceColumn = sourceColumn
        Me.SourceVersion = sourceVersion
        Me.Value = value
    End Sub

    ''' <summary>
    ''' SqlDbType and DbType are two independent values in this stub. In SQL Server Compact, setting
    ''' one also updates the other.
    ''' </summary>
    Public Property SqlDbType As SqlDbType = SqlDbType.NVarChar
    Public Overrides Property DbType As DbType = DbType.String
    Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
    Public Overrides Property IsNullable As Boolean
    Public Overrides Property ParameterName As String = ""
    Public Overrides Property Size As Integer
    Public Overrides Property SourceColumn As String = ""
    Public Overrides Property SourceColumnNullMapping As Boolean
    Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
    Public Overrides Property Value As Object
    Public Shadows Property Precision As Byte
    Public Shadows Property Scale As Byte

    Public Overrides Sub ResetDbType()
        DbType = DbType.String
    End Sub
End Class

Public NotInheritable Class SqlCeParameterCollection
    Inherits DbParameterCollection

    Private ReadOnly mList As New List(Of SqlCeParameter)

    Public Overloads Function Add(value As SqlCeParameter) As SqlCeParameter
        mList.Add(value)
        Return value
    End Function

    Public Overloads Overrides Function Add(value As Object) As Integer
        mList.Add(CType(value, SqlCeParameter))
        Return mList.Count - 1
    End Function

    Public Function AddWithValue(parameterName As String, value As Object) As SqlCeParameter
        Return Add(New SqlCeParameter(parameterName, value))
    End Function

    Public Overrides Sub AddRange(values As Array)
        For Each v In values
            Add(v)
        Next
    End Sub

    Default Public Shadows Property Item(index As Integer) As SqlCeParameter
        Get
            Return mList(index)
        End Get
        Set(value As SqlCeParameter)
            mList(index) = value
        End Set
    End Property

    Default Public Shadows Property Item(parameterName As String) As SqlCeParameter
        Get
            Return mList(IndexOf(parameterName))
        End Get
        Set(value As SqlCeParameter)
            mList(IndexOf(parameterName)) = value
        End Set
    End Property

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

    Public Overrides Function Contains(value As Object) As Boolean
        Return mList.Contains(TryCast(value, SqlCeParameter))
    End Function

    Public Overrides Function Contains(value As String) As Boolean
        Return IndexOf(value) >= 0
    End Function

    Public Overrides Sub CopyTo(array As Array, index As Integer)
        CType(mList, ICollection).CopyTo(array, index)
    End Sub

    Public Overrides Function GetEnumerator() As IEnumerator
        Return mList.GetEnumerator()
    End Function

    Protected Overrides Function GetParameter(index As Integer) As DbParameter
        Return mList(index)
    End Function

    Protected Overrides Function GetParameter(parameterName As String) As DbParameter
        Return Me(parameterName)
    End Function

    Public Overrides Function IndexOf(value As Object) As Integer
        Return mList.IndexOf(TryCast(value, SqlCeParameter))
    End Function

    Public Overrides Function IndexOf(parameterName As String) As Integer
        Return mList.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Overrides Sub Insert(index As Integer, value As Object)
        mList.Insert(index, CType(value, SqlCeParameter))
    End Sub

    Public Overrides Sub Remove(value As Object)
        mList.Remove(CType(value, SqlCeParameter))
    End Sub

    Public Overrides Sub RemoveAt(index As Integer)
        mList.RemoveAt(index)
    End Sub

    Public Overrides Sub RemoveAt(parameterName As String)
        mList.RemoveAt(IndexOf(parameterName))
    End Sub

    Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
        mList(index) = CType(value, SqlCeParameter)
    End Sub

    Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
        mList(IndexOf(parameterName)) = CType(value, SqlCeParameter)
    End Sub
End Class
