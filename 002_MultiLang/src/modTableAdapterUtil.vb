Imports System.Data.Common

''' <summary>
''' Shared steps of the global database table adapters (GdbSqlCompactTableAdapters and
''' GlobalDatabaseTableAdapters): run a select into a typed table, or run a scalar or non-query
''' command, with the values given in the order of the command's parameters.
''' </summary>
Friend Module modTableAdapterUtil

    ''' <summary>
    ''' Makes command the adapter's select command and fills dataTable with its result; the table is
    ''' emptied first when clearBeforeFill is set. Returns the number of rows added.
    ''' </summary>
    Friend Function FillByCommand(ByVal adapter As DbDataAdapter, ByVal command As DbCommand, ByVal dataTable As DataTable, ByVal clearBeforeFill As Boolean, ByVal ParamArray values() As Object) As Integer
        SetValues(command, values)
        adapter.SelectCommand = command
        If clearBeforeFill Then
            dataTable.Clear()
        End If
        Return adapter.Fill(dataTable)
    End Function

    ''' <summary>
    ''' Runs command (opening its connection for the call if it is closed) and returns the first
    ''' column of the first row (scalar) or the number of rows affected.
    ''' </summary>
    Friend Function ExecuteCommand(ByVal command As DbCommand, ByVal scalar As Boolean, ByVal ParamArray values() As Object) As Object
        SetValues(command, values)
        Dim previousConnectionState As ConnectionState = command.Connection.State
        If ((command.Connection.State And ConnectionState.Open) <> ConnectionState.Open) Then
            command.Connection.Open()
        End If
        Try
            If scalar Then
                Return command.ExecuteScalar()
            End If
            Return command.ExecuteNonQuery()
        Finally
            If (previousConnectionState = ConnectionState.Closed) Then
                command.Connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' An integer scalar as the typed adapters return it: no value for NULL or no row.
    ''' </summary>
    Friend Function ToNullableInteger(ByVal value As Object) As Nullable(Of Integer)
        If value Is Nothing OrElse TypeOf value Is DBNull Then
            Return New Nullable(Of Integer)()
        End If
        Return New Nullable(Of Integer)(CType(value, Integer))
    End Function

    Private Sub SetValues(ByVal command As DbCommand, ByVal values() As Object)
        For i As Integer = 0 To values.Length - 1
            If values(i) Is Nothing Then
                Throw New ArgumentNullException(command.Parameters(i).ParameterName)
            End If
            command.Parameters(i).Value = values(i)
        Next
    End Sub

End Module
