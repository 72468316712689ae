Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Windows.Forms


''' <summary>
''' Resolves the global database connection from the add-in settings and keeps the shared gdb object
''' in step with it. OpenGlobalDatabaseConnection first builds a connection string for the
''' configured mode, checking file names and file existence. It reuses gdb only when its connection
''' string matches; otherwise it closes gdb and opens a new GlobalDatabase or GdbSqlCompact. Any
''' failure leaves gdb as Nothing and shows a localized message. TrimAndRemoveDoubleSpaces and
''' InsertAccelerator are separate string helpers that normalize captions and place an ampersand
''' accelerator.
''' </summary>
Module modGlobalDbUtil

''' <summary>
''' Open the global database
''' </summary>
Friend Sub OpenGlobalDatabaseConnection()
    Dim ConnectionString As String
    Dim ConnectionShort As String
    Dim Ok As Boolean

    Try

        ' Ok stays False unless a mode below yields a usable connection string, so a mode that
        ' matches no Case falls through to the branch that closes gdb.
        ConnectionString = vbNullString
        Ok = False
        Select Case AddInSettings.GlobalDBConnectionMode

            Case clsAddInSettings.enumGbdConnectionMode.Access

                ConnectionShort = AddInSettings.GlobalDBAccessFileName
                ' An empty file name is reported apart from a missing file, and neither case
                ' builds a connection string.
                If ConnectionShort.Length = 0 Then
                    clsMessage.ShowMessage(MLString.ml_string(955, "Cannot open global database.") + vbCrLf + _
                        MLString.ml_string(958, "Database is configured to use an Access database (.mdb) file.") + vbCrLf + _
                        MLString.ml_string(959, "The filename is empty."), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
                ElseIf Not System.IO.File.Exists(ConnectionShort) Then
                    clsMessage.ShowMessage(MLString.ml_string(955, "Cannot open global database.") + vbCrLf + _
                        MLString.ml_string(960, "Database is configured to use the Access database file:") + vbCrLf + _
                        ConnectionShort + vbCrLf + _
                        MLString.ml_string(961, "The file does not exist."), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
                Else
                    Ok = True
                    ' Only an existing file reaches MakeAccessConnectionString, so the string
                    ' later compared with gdb's is the built one, not the bare path.
                    ConnectionString = MakeAccessConnectionString(ConnectionShort)
                End If

            Case clsAddInSettings.enumGbdConnectionMode.ConnectionString

                ' The configured string is used as is; only emptiness is checked here, and whether
                ' it works shows only when gdb.Open runs.
                ConnectionString = AddInSettings.GlobalDBConnectString
                If ConnectionString.Length > 0 Then
                    Ok = True
                Else
                    clsMessage.ShowMessage(MLString.ml_string(955, "Cannot open global database.") + vbCrLf + _
                        MLString.ml_string(956, "Database is configured to use a connection string.") + vbCrLf + _
                        MLString.ml_string(957, "The connection string is empty."), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
                End If

            Case clsAddInSettings.enumGbdConnectionMode.SQLServerCompact

                ' Same checks as the Access branch, but MakeSQLCompactConnectionString turns the
                ' file into a connection string.
                ConnectionShort = AddInSettings.GlobalDBSQLCompactFileName
                If ConnectionShort.Length = 0 Then
                    clsMessage.ShowMessage(MLString.ml_string(955, "Cannot open global database.") + vbCrLf + _
                        MLString.ml_string(1250, "Database is configured to use an SQL Server Compact file (.sdf).") + vbCrLf + _
                        MLString.ml_string(959, "The filename is empty."), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
                ElseIf Not System.IO.File.Exists(ConnectionShort) Then
                    clsMessage.ShowMessage(MLString.ml_string(955, "Cannot open global database.") + vbCrLf + _
                        MLString.ml_string(1249, "Database is configured to use the SQL Server Compact file:") + vbCrLf + _
                        ConnectionShort + vbCrLf + _
                        MLString.ml_string(961, "The file does not exist."), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
                Else
                    Ok = True
                    ConnectionString = MakeSQLCompactConnectionString(ConnectionShort)
                End If

        End Select

        If Ok Then
            If Not gdb Is Nothing Then
                ' Reopening is skipped when the new string equals the current one, so repeated
                ' calls with unchanged settings keep the existing connection; any change closes
                ' and drops the old object first.
                If gdb.ConnectionString <> ConnectionString Then
                    gdb.Close()
                    gdb = Nothing
                End If
            End If
            If gdb Is Nothing Then
                ' The object type follows the mode: Access files and raw connection strings share
                ' GlobalDatabase, while Compact files need GdbSqlCompact.
                Select Case AddInSettings.GlobalDBConnectionMode

                    Case clsAddInSettings.enumGbdConnectionMode.Access, _
                         clsAddInSettings.enumGbdConnectionMode.ConnectionString

                        gdb = New GlobalDatabase
                        gdb.Open(ConnectionString)

                    Case clsAddInSettings.enumGbdConnectionMode.SQLServerCompact

                        gdb = New GdbSqlCompact
                        gdb.Open(ConnectionString)

                End Select

                ' Open may return without throwing yet leave the connection closed; gdb is cleared
                ' in that case, so a gdb that is not Nothing is open after this method.
                If Not (Not gdb Is Nothing AndAlso gdb.State = ConnectionState.Open) Then
                    gdb = Nothing
                    Select Case AddInSettings.GlobalDBConnectionMode
                        Case clsAddInSettings.enumGbdConnectionMode.Access
                            clsMessage.ShowMessage(MLString.ml_string(962, "Failed to open global database.") + _
                                                      vbCrLf + _
                                                      MLString.ml_string(960, "Database is configured to use the Access database file:") + _
                                                      vbCrLf + _
                                                      AddInSettings.GlobalDBAccessFileName + vbCrLf + _
                                                      MLString.ml_string(964, "The connection string used was:") + vbCrLf + _
                                                      ConnectionString, _
                                                      MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1 _
                                                      )
                        Case clsAddInSettings.enumGbdConnectionMode.ConnectionString
                            clsMessage.ShowMessage(MLString.ml_string(962, "Failed to open global database.") + _
                                                      vbCrLf + _
                                                      MLString.ml_string(963, "Database is configured to use the connection string:") + vbCrLf + _
                                                      ConnectionString, _
                                                      MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1 _
                                                      )
                        Case clsAddInSettings.enumGbdConnectionMode.SQLServerCompact
                            clsMessage.ShowMessage(MLString.ml_string(962, "Failed to open global database.") + _
                                                      vbCrLf + _
                                                      MLString.ml_string(1249, "Database is configured to use the SQL Server Compact file:") + _
                                                      vbCrLf + _
                                                      AddInSettings.GlobalDBSQLCompactFileName + vbCrLf + _
                                                      MLString.ml_string(964, "The connection string used was:") + vbCrLf + _
                                                      ConnectionString, _
                                                      MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1 _
                                                      )
                    End Select
                End If

            End If

        Else
            ' With no valid configuration any existing connection is closed, so gdb never keeps a
            ' database the settings no longer describe.
            If Not gdb Is Nothing Then
                gdb.Close()
            End If
            gdb = Nothing
        End If

    Catch ex As Exception
        ' An exception at any step, including inside Open, leaves gdb as Nothing before the error
        ' form is shown.
        gdb = Nothing
        Dim frm As New frmError
        frm.ShowError(ex, "Unhandled error")
    End Try

End Sub


''' <summary>
''' Convert Text to lowercase and remove compound spaces
''' removes "&amp;" and replaces line breaks and tabs with spaces
''' </summary>
Friend Function TrimAndRemoveDoubleSpaces(ByVal Text As String, ByVal ci As System.Globalization.CultureInfo) As String
    Dim Length As Integer
    Dim LastLength As Integer

    ' Make lowercase and trim off leading and trailing spaces.
    If ci Is Nothing Then
        ' Without a culture the current culture's lowercasing rules apply.
        Text = Text.ToLower
    Else
        Text = Text.ToLower(ci)
    End If
    ' Removing every ampersand strips accelerator markers, so "&File" and "File" compare equal
    ' after lowering.
    Text = Text.Replace("&", "")
    ' CRLF is replaced before lone CR and LF, so the pair becomes one space rather than two.
    Text = Text.Replace(vbCrLf, " ")
    Text = Text.Replace(vbCr, " ")
    Text = Text.Replace(vbLf, " ")
    Text = Text.Replace(vbTab, " ")
    Text = Text.Trim

    ' Replace double spaces
    Length = Text.Length
    ' Each pass replaces non-overlapping pairs and shrinks a run roughly by half; a run of five
    ' spaces goes 5, 3, 2, 1, and the loop ends on the first pass that leaves the length
    ' unchanged. Example: "  &File" CRLF tab "Open " becomes "file open".
    Do
        LastLength = Length
        Text = Text.Replace("  ", " ")
        Length = Text.Length
    Loop While Length < LastLength

    TrimAndRemoveDoubleSpaces = Text
End Function


''' <summary>
''' Inserts accelerator before given character position of given string
''' </summary>
Friend Function InsertAccelerator(ByVal BaseString As String, ByVal AccPos As Integer) As String
    ' Positions outside the string leave it unchanged, so a position equal to the length cannot
    ' append an ampersand at the end.
    If AccPos < 0 Then Return BaseString
    If AccPos >= BaseString.Length Then Return BaseString

    ' Example: "Open" with position 1 gives "O&pen".
    Return BaseString.Substring(0, AccPos) + "&" + BaseString.Substring(AccPos)
End Function


End Module
