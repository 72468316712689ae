''' <summary>
''' Shows a modal dialog that describes an exception and lets the user save or email a plain-text
''' report about it. ShowError stores the exception and the extra text in fields, fills the labels,
''' writes the details to Log, then blocks in ShowDialog. The button handlers later read those
''' fields through ReportString, so ShowError must run before any report is built. Captions come
''' from ml_UpdateControls, which runs at construction and again on each MlRuntime.LanguageChanged
''' event until the form is disposed and the handler is removed.
''' </summary>
Friend Class frmError
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set only by ShowError and read by ReportString; mInfo holds the caller's text plus any
	''' file-name line added for file-loading exceptions.
	''' </summary>
	Private mExc As Exception
    Private mInfo As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Captions are filled before the handler is attached, so the form shows the current
        ' language's text even if the language never changes.
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' The shared event keeps a reference to this form; only frmError_Disposed removes it, so
        ' each instance must be disposed to be released.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Sub ShowError(ByVal Exc As Exception, ByVal AdditionalInfo As String)
        mExc = Exc
        mInfo = AdditionalInfo
        ' AdditionalInfo must not be Nothing, since its Length is read here. For a file-loading
        ' exception the file name is appended after a line break when info already exists:
        ' "Loading" becomes "Loading", CrLf, then "File: x.dll".
        If TypeOf (Exc) Is System.IO.FileNotFoundException Then
            If mInfo.Length > 0 Then
                mInfo += vbCrLf
            End If
            Dim x As System.IO.FileNotFoundException = Exc
            mInfo += String.Format(ml_string(869, "File: {0}"), x.FileName)
        ElseIf TypeOf (Exc) Is System.BadImageFormatException Then
            If mInfo.Length > 0 Then
                mInfo += vbCrLf
            End If
            Dim x As System.BadImageFormatException = Exc
            mInfo += String.Format(ml_string(869, "File: {0}"), x.FileName)
        End If

        lblVersion.Text = VersionString
        lblInfo.Text = mInfo
        lblDescription.Text = Exc.Message
        txtStackTrace.Text = Exc.StackTrace
        lblException.Text = Exc.GetType.ToString

        ' Details are logged before the dialog opens, so they reach the log even if the user only
        ' presses Continue.
        Log("Exception occured: {0}", Exc.GetType.ToString)
        Log("Description: {0}", Exc.Message)
        Log("Additional info: {0}", mInfo)
        Log("Stack trace:")
        Log(Exc.StackTrace)

        ' Blocks until the form closes; the caller still owns the form and must dispose it, as
        ' btHelp_Click does.
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds header lines, then description, info and stack sections separated by blank lines. The
    ''' development environment version comes from the file version of oDTE.FullName: parts 8, 0,
    ''' 50727 and 42 give "8.0.50727.42".
    ''' </summary>
    Private Function ReportString() As String
        Dim sReport As New System.Text.StringBuilder
        Dim sVSVersion As String
        Dim sVsPath As String = oDTE.FullName
        Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(sVsPath)

        sVSVersion = String.Format("{0}.{1}.{2}.{3}", _
            fvi.FileMajorPart, fvi.FileMinorPart, fvi.FileBuildPart, fvi.FilePrivatePart)

        sReport.Append("Date:  " & Now & vbCrLf)
        sReport.Append("Vers:  " & VersionString & vbCrLf)
        sReport.Append("Win:   " & Environment.OSVersion.VersionString & vbCrLf)
        sReport.Append("VS:    " & sVSVersion & vbCrLf)
        sReport.Append("Excep: " & mExc.GetType.ToString & vbCrLf)
        sReport.Append(vbCrLf)

        sReport.Append("Description:" & vbCrLf)
        sReport.Append(vbCrLf)
        sReport.Append(mExc.Message & vbCrLf)
        sReport.Append(vbCrLf)

        sReport.Append("Additional Info:" & vbCrLf)
        sReport.Append(vbCrLf)
        sReport.Append(mInfo & vbCrLf)
        sReport.Append(vbCrLf)

        sReport.Append("Stack Trace:" & vbCrLf)
        sReport.Append(vbCrLf)
        sReport.Append(mExc.StackTrace & vbCrLf)

        ' File-loading exceptions add FileName, Source and FusionLog, the record of how the
        ' runtime tried to locate and load the file.
        If TypeOf mExc Is System.IO.FileNotFoundException Then
            sReport.Append("FileNotFoundException:" & vbCrLf)
            Dim x As System.IO.FileNotFoundException = mExc
            sReport.Append("FileName: " & x.FileName & vbCrLf)
            sReport.Append("Source:   " & x.Source & vbCrLf)
            sReport.Append("FusionLog: " & vbCrLf)
            sReport.Append(x.FusionLog & vbCrLf)
        ElseIf TypeOf mExc Is System.BadImageFormatException Then
            sReport.Append("BadImageFormatException:" & vbCrLf)
            Dim x As System.BadImageFormatException = mExc
            sReport.Append("FileName: " & x.FileName & vbCrLf)
            sReport.Append("Source:   " & x.Source & vbCrLf)
            sReport.Append("FusionLog: " & vbCrLf)
            sReport.Append(x.FusionLog & vbCrLf)
        End If

        Return sReport.ToString
    End Function

    Private Sub btContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btContinue.Click
        Me.Close()
    End Sub

    Private Sub btReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btReport.Click
        Dim objStream As System.IO.FileStream
        Dim objWriter As System.IO.StreamWriter
        Dim objFileDialog As New SaveFileDialog

        objFileDialog.Filter = ml_string(317, "txt files (*.txt)|*.txt|All files (*.*)|*.*")
        objFileDialog.FilterIndex = 1
        objFileDialog.RestoreDirectory = True
        objFileDialog.FileName = "MlError.txt"

        Try
            ' Canceling the dialog writes nothing; failures while opening or writing the file are
            ' caught below and shown in a message.
            If objFileDialog.ShowDialog = DialogResult.OK Then
                objStream = objFileDialog.OpenFile
                Try
                    objWriter = New System.IO.StreamWriter(objStream)
                    objWriter.Write(Me.ReportString)
                    ' Closing the writer flushes its buffered text; the Finally still closes the
                    ' stream if writing throws.
                    objWriter.Close()
                Finally
                    objStream.Close()
                End Try
            End If
        Catch ex As Exception
            clsMessage.ShowMessage(ml_string(318, "Error saving report.") & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEmail.Click
        Try
            Dim s As String = Me.ReportString

            Dim sEmail As String = "support@vendor.example"
            Dim sSubject As String = ml_string(868, "Error in Multi-Language Add-In for Visual Studio.NET")
            Dim oMapi As New MAPI

            ' The log file named by LogName is attached, so the entries written by ShowError
            ' travel with the report text passed as the body.
            oMapi.AddAttachment(LogName)
            oMapi.AddRecipientTo("support@vendor.example")
            oMapi.SendMailPopup(sSubject, s)
        Catch ex As Exception
            ' When sending fails, the message tells the user to save a report file and send it by
            ' hand.
            clsMessage.ShowMessage(ml_string(321, "Error sending email.") & vbCrLf & ex.Message & vbCrLf & vbCrLf _
                & ml_string(322, "Please save the information to a report file and ") & vbCrLf _
                & ml_string(323, "send it via email to support@vendor.example"), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            ' A help failure opens a second error dialog, disposed after it closes so its language
            ' handler is removed.
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Overridable, so a derived form can set its own captions; each text is fetched by its number,
    ''' with a fallback string.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Text = ml_string(94, "Multi-Language Add-In for Visual Studio.NET")
        btContinue.Text = ml_string(101, "Continue")
        btEmail.Text = ml_string(103, "Email Report")
        btHelp.Text = ml_string(44, "Help")
        btReport.Text = ml_string(102, "Save Report")
        lblDescriptionCaption.Text = ml_string(100, "Description")
        lblEceptionCaption.Text = ml_string(104, "Exception")
        lblInfoCaption.Text = ml_string(750, "Additional Information")
        lblProgramError.Text = ml_string(95, "Program Error")
        lblStackCaption.Text = ml_string(749, "Stack Trace")
        lblVersionCaption.Text = ml_string(96, "Version")
    End Sub

    ''' <summary>
    ''' Detaching here lets the disposed form be collected and stops language changes from touching
    ''' its disposed controls.
    ''' </summary>
    Private Sub frmError_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
