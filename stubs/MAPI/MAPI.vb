' Stand-in for the Simple MAPI mail helper (MAPISendMail of the Windows mail system) that the
' add-in uses to send an error report or feedback with the log file attached. It hands the new
' message to the desktop's mail program (xdg-email) or, where there is none, saves it as an
' unsent .eml message and opens that with the program registered for it.
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Text

Public Class MAPI

    Private ReadOnly mRecipients As New List(Of String)
    Private ReadOnly mAttachments As New List(Of String)

    Public Sub AddRecipientTo(ByVal Address As String)
        mRecipients.Add(Address)
    End Sub

    Public Sub AddAttachment(ByVal FilePath As String)
        mAttachments.Add(FilePath)
    End Sub

    ''' <summary>
    ''' Opens the message in the user's mail program for editing and sending. Returns the path of
    ''' the .eml file when the message was saved as one, else Nothing.
    ''' </summary>
    Public Function SendMailPopup(ByVal Subject As String, ByVal Body As String) As String
        If SendWithXdgEmail(Subject, Body) Then Return Nothing
        Dim EmlPath As String = WriteEml(Subject, Body)
        Try
            Process.Start(New ProcessStartInfo(EmlPath) With {.UseShellExecute = True}).Dispose()
        Catch ex As Exception
            ' No program opens .eml files here: the saved message stays for the user.
        End Try
        Return EmlPath
    End Function

    Private Function SendWithXdgEmail(ByVal Subject As String, ByVal Body As String) As Boolean
        If Environment.OSVersion.Platform <> PlatformID.Unix Then Return False
        Dim Tool As String = Nothing
        For Each Dir As String In (If(Environment.GetEnvironmentVariable("PATH"), "")).Split(Path.PathSeparator)
            If Dir.Length > 0 AndAlso File.Exists(Path.Combine(Dir, "xdg-email")) Then
                Tool = Path.Combine(Dir, "xdg-email")
                Exit For
            End If
        Next
        If Tool Is Nothing Then Return False

        Dim Args As New StringBuilder("--utf8 --subject " & Quote(Subject) & " --body " & Quote(Body))
        For Each Attachment As String In mAttachments
            Args.Append(" --attach ").Append(Quote(Attachment))
        Next
        For Each Recipient As String In mRecipients
            Args.Append(" "c).Append(Quote(Recipient))
        Next
        Try
            Using p As Process = Process.Start(New ProcessStartInfo(Tool, Args.ToString()) With {.UseShellExecute = False})
                ' Some mail programs keep xdg-email waiting while the message is open.
                If Not p.WaitForExit(10000) Then Return True
                Return p.ExitCode = 0
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' One command-line argument, quoted so that it reaches the program unchanged.
    ''' </summary>
    Private Shared Function Quote(ByVal Arg As String) As String
        Dim sb As New StringBuilder("""")
        Dim Backslashes As Integer = 0
        For Each c As Char In Arg
            If c = "\"c Then
                Backslashes += 1
                Continue For
            End If
            If c = """"c Then
                sb.Append("\"c, Backslashes * 2 + 1)
            Else
                sb.Append("\"c, Backslashes)
            End If
            Backslashes = 0
            sb.Append(c)
        Next
        sb.Append("\"c, Backslashes * 2)
        Return sb.Append(""""c).ToString()
    End Function

    ''' <summary>
    ''' Saves the message, marked as unsent, with its attachments in the temp folder.
    ''' </summary>
    Private Function WriteEml(ByVal Subject As String, ByVal Body As String) As String
        Dim EmlPath As String = Path.Combine(Path.GetTempPath(), "MultiLang-mail-" & DateTime.Now.ToString("yyyyMMdd-HHmmss") & ".eml")
        Dim Boundary As String = "----=_" & Guid.NewGuid().ToString("N")
        Using w As New StreamWriter(EmlPath, False, New UTF8Encoding(False))
            w.NewLine = vbCrLf
            w.WriteLine("To: " & String.Join(", ", mRecipients.ToArray()))
            w.WriteLine("Subject: =?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(Subject)) & "?=")
            w.WriteLine("X-Unsent: 1")
            w.WriteLine("MIME-Version: 1.0")
            w.WriteLine("Content-Type: multipart/mixed; boundary=""" & Boundary & """")
            w.WriteLine()
            w.WriteLine("--" & Boundary)
            w.WriteLine("Content-Type: text/plain; charset=utf-8")
            w.WriteLine("Content-Transfer-Encoding: base64")
            w.WriteLine()
            WriteBase64(w, Encoding.UTF8.GetBytes(Body))
            For Each Attachment As String In mAttachments
                ' The log file is still open for writing by the add-in.
                Dim Data() As Byte
                Using fs As New FileStream(Attachment, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    ReDim Data(CInt(fs.Length) - 1)
                    fs.Read(Data, 0, Data.Length)
                End Using
                Dim Name As String = Path.GetFileName(Attachment)
                w.WriteLine("--" & Boundary)
                w.WriteLine("Content-Type: application/octet-stream; name=""" & Name & """")
                w.WriteLine("Content-Disposition: attachment; filename=""" & Name & """")
                w.WriteLine("Content-Transfer-Encoding: base64")
                w.WriteLine()
                WriteBase64(w, Data)
            Next
            w.WriteLine("--" & Boundary & "--")
        End Using
        Return EmlPath
    End Function

    Private Shared Sub WriteBase64(ByVal w As StreamWriter, ByVal Data() As Byte)
        Dim Text As String = Convert.ToBase64String(Data)
        For i As Integer = 0 To Text.Length - 1 Step 76
            w.WriteLine(Text.Substring(i, Math.Min(76, Text.Length - i)))
        Next
    End Sub

End Class
