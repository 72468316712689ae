' Stand-in for ADODB.Connection (the ADO COM library): the connection object that the Data Link
' dialog (MSDASC stand-in) hands back; only its connection string is used.
Namespace ADODB

    Public Class Connection
        Public Property ConnectionString As String = ""
    End Class

End Namespace
