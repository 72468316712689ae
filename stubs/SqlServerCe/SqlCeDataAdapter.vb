' Stand-in for SqlCeDataAdapter and SqlCeDataReader of System.Data.SqlServerCe (SQL Server Compact,
' Windows-only): the adapter is the framework's DbDataAdapter over SqlCeCommand; the reader reads a
' Mono.Data.Sqlite result.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Public NotInheritable Class SqlCeDataAdapter
    Inherits DbDataAdapter

    Public Sub New()
    End Sub

    Public Sub New(selectCommand As SqlCeCommand)
        Me.SelectCommand = selectCommand
    End Sub

    Public Shadows Property SelectCommand As SqlCeCommand
        Get
            Return CType(MyBase.SelectCommand, SqlCeCommand)
        End Get
        Set(value As SqlCeCommand)
            MyBase.SelectCommand = value
        End Set
    End Property

    Public Shadows Property InsertCommand As SqlCeCommand
        Get
            Return CType(MyBase.InsertCommand, SqlCeCommand)
        End Get
        Set(value As SqlCeCommand)
            MyBase.InsertCommand = value
        End Set
    End Property

    Public Shadows Property UpdateCommand As SqlCeCommand
        Get
            Return CType(MyBase.UpdateCommand, SqlCeCommand)
        End Get
        Set(value As SqlCeCommand)
            MyBase.UpdateCommand = value
        End Set
    End Property

    Public Shadows Property DeleteCommand As SqlCeCommand
        Get
            Return CType(MyBase.DeleteCommand, SqlCeCommand)
        End Get
        Set(value As SqlCeCommand)
            MyBase.DeleteCommand = value
        End Set
    End Property
End Class

''' <summary>Forward-only reader; closing it also ends the SQLite command it came from.</summary>
Public NotInheritable Class SqlCeDataReader
    Inherits DbDataReader

    Private ReadOnly mCommand As SqliteCommand
    Private ReadOnly mReader As SqliteDataReader

    Friend Sub New(command As SqliteCommand, reader As SqliteDataReader)
        mCommand = command
        mReader = reader
    End Sub

    Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
        Get
            Return mReader(ordinal)
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(name As String) As Object
        Get
            Return mReader(name)
        End Get
    End Property

    Public Overrides ReadOnly Property Depth As Integer
        Get
            Return mReader.Depth
        End Get
    End Property

    Public Overrides ReadOnly Property FieldCount As Integer
        Get
            Return mReader.FieldCount
        End Get
    End Property

    Public Overrides ReadOnly Property HasRows As Boolean
        Get
            Return mReader.HasRows
        End Get
    End Property

    Public Overrides ReadOnly Property IsClosed As Boolean
        Get
            Return mReader.IsClosed
        End Get
    End Property

    Public Overrides ReadOnly Property RecordsAffected As Integer
        Get
            Return mReader.RecordsAffected
        End Get
    End Property

    Public Overrides Sub Close()
        mReader.Close()
        mCommand.Dispose()
    End Sub

    Public Overrides Function Read() As Boolean
        Return mReader.Read()
    End Function

    Public Overrides Function NextResult() As Boolean
        Return mReader.NextResult()
    End Function

    Public Overrides Function GetSchemaTable() As DataTable
        Return mReader.GetSchemaTable()
    End Function

    Public Overrides Function GetEnumerator() As IEnumerator
        Return New DbEnumerator(Me)
    End Function

    Public Overrides Function GetName(ordinal As Integer) As String
        Return mReader.GetName(ordinal)
    End Function

    Public Overrides Function GetOrdinal(name As String) As Integer
        Return mReader.GetOrdinal(name)
    End Function

    Public Overrides Function GetDataTypeName(ordinal As Integer) As String
        ' This gives the type name that SQLite reports for the column, which need not match the
        ' SQL Server Compact type name the real reader returns.
        Return mReader.GetDataTypeName(ordinal)
    End Function

    Public Overrides Function GetFieldType(ordinal As Integer) As Type
        Return mReader.GetFieldType(ordinal)
    End Function

    Public Overrides Function GetValue(ordinal As Integer) As Object
        Return mReader.GetValue(ordinal)
    End Function

    Public Overrides Function GetValues(values() As Object) As Integer
        Return mReader.GetValues(values)
    End Function

    Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
        Return mReader.IsDBNull(ordinal)
    End Function

    Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
        Return mReader.GetBoolean(ordinal)
    End Function

    Public Overrides Function GetByte(ordinal As Integer) As Byte
        Return mReader.GetByte(ordinal)
    End Function

    Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
        Return mReader.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function

    Public Overrides Function GetChar(ordinal As Integer) As Char
        Return mReader.GetChar(ordinal)
    End Function

    Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
        Return mReader.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function

    Public Overrides Function GetDateTime(ordinal As Integer) As Date
        Return mReader.GetDateTime(ordinal)
    End Function

    Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
        Return mReader.GetDecimal(ordinal)
    End Function

    Public Overrides Function GetDouble(ordinal As Integer) As Double
        Return mReader.GetDouble(ordinal)
    End Function

    Public Overrides Function GetFloat(ordinal As Integer) As Single
        Return mReader.GetFloat(ordinal)
    End Function

    Public Overrides Function GetGuid(ordinal As Integer) As Guid
        Return mReader.GetGuid(ordinal)
    End Function

    Public Overrides Function GetInt16(ordinal As Integer) As Short
        Return mReader.GetInt16(ordinal)
    End Function

    Public Overrides Function GetInt32(ordinal As Integer) As Integer
        Return mReader.GetInt32(ordinal)
    End Function

    Public Overrides Function GetInt64(ordinal As Integer) As Long
        Return mReader.GetInt64(ordinal)
    End Function

    Public Overrides Function GetString(ordinal As Integer) As String
        Return mReader.GetString(ordinal)
    End Function
End Class
