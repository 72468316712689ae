' A modal dialog for choosing a language to add to the active projects, with options for where its
' translations come from. AddLanguage seeds the checkboxes, shows the dialog and copies the chosen
' culture and checkbox states back through its ByRef parameters, but only when Response is OK.
' Only btOk_Click sets OK, and only when at least one active project lacks the selected language.
' Changing the selection decides which translator checkboxes are enabled. Captions are localized
' in the constructor and again on every runtime LanguageChanged event until the form is disposed.
Imports MlRuntime

Friend Class frmAddLanguage

    ''' <summary>
    ''' Only btOk_Click sets this to OK, so closing the window any other way returns Cancel.
    ''' </summary>
    Private Response As DialogResult
    ''' <summary>
    ''' Holds the culture picked on OK; AddLanguage hands it back only when Response is OK.
    ''' </summary>
    Private mciNew As MyCultureInfo

    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        ' A shared event keeps a reference to this form; the Disposed handler removes it so it
        ' stops calling into a disposed form.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub


    Public Function AddLanguage(ByRef mciNewLanguage As MyCultureInfo, ByRef UseGlobalDatabase As Boolean, ByRef UseMicrosoftTranslator As Boolean, ByRef UseGoogleTranslator As Boolean) As System.Windows.Forms.DialogResult

        ' Reset so that an OK from an earlier call on the same form does not carry over.
        Response = DialogResult.Cancel

        Me.cbGlobalDatabase.Checked = UseGlobalDatabase

        ' Checked only when both the add-in setting and the caller allow it; it stays disabled
        ' until LangList_CultureChanged decides otherwise.
        Me.cbMicrosoftTranslator.Checked = AddInSettings.UseMicrosoftTranslator AndAlso UseMicrosoftTranslator
        Me.cbMicrosoftTranslator.Enabled = False

        Me.cbGoogleTranslator.Checked = AddInSettings.UseGoogleTranslator AndAlso UseGoogleTranslator
        Me.cbGoogleTranslator.Enabled = False


        ' The return value of ShowDialog is ignored; the button handlers record the outcome in
        ' Response.
        Me.ShowDialog()

        ' On cancel, all ByRef arguments are left as the caller passed them.
        If Response = DialogResult.OK Then
            mciNewLanguage = Me.mciNew

            UseGlobalDatabase = Me.cbGlobalDatabase.Checked
            UseMicrosoftTranslator = Me.cbMicrosoftTranslator.Checked
            UseGoogleTranslator = Me.cbGoogleTranslator.Checked

        End If

        Return Response

    End Function

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click

        ' Counts the active projects that do not yet have the selected language.
        Dim count As Integer = 0

        Me.mciNew = LangList.SelectedMyCulture

        ' With no selection, OK does nothing and the dialog stays open.
        If Me.mciNew IsNot Nothing Then
            For Each proj As clsProject In ActiveProjects
                If Not proj.Languages.ExistsByIetfTag(Me.mciNew.CultureInfo.Name) Then count += 1
            Next
            ' For three projects where two already have the language, count is 1 and the dialog
            ' closes with OK; if all three have it, count is 0, a warning appears and the dialog
            ' stays open.
            If count > 0 Then
                Response = DialogResult.OK
                Me.Close()
            Else
                If ActiveProjects.Count > 1 Then
                    clsMessage.ShowMessage(String.Format(MLString.ml_string(1662, "{0} is already present in all projects"), Me.mciNew.CultureInfo.DisplayName), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Else
                    clsMessage.ShowMessage(String.Format(MLString.ml_string(1663, "{0} is already present in the project"), Me.mciNew.CultureInfo.DisplayName), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If
            End If
        End If
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Response = DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub LangList_CultureChanged(ByVal sender As ctlLanguageList2, ByVal e As System.EventArgs) Handles LangList.CultureChanged
        Try

            Dim mci As MyCultureInfo = sender.SelectedMyCulture
            Dim bMicrosoftTranslatorSupport As Boolean
            Dim bGoogleTranslatorSupport As Boolean

            ' These initializers run before the support flags below are read.
            mci.InitMicrosoftTranslatorSupport()
            mci.InitGoogleTranslatorSupport()

            bMicrosoftTranslatorSupport = False
            bGoogleTranslatorSupport = False

            ' Enabled only when at least one project lacking the language has an original language
            ' the same service supports; the loop stops at the first such project.
            If mci.MicrosoftTranslatorSupport AndAlso MTStatus = enumMtStatus.mtAvailable AndAlso AddInSettings.UseMicrosoftTranslator Then
                For Each proj As clsProject In ActiveProjects
                    If Not proj.Languages.ExistsByIetfTag(mci.IetfTag) Then
                        If proj.OriginalLanguage IsNot Nothing AndAlso proj.OriginalLanguage.MicrosoftTranslatorSupport Then
                            bMicrosoftTranslatorSupport = True
                            Exit For
                        End If
                    End If
                Next
            End If

            If mci.GoogleTranslatorSupport AndAlso AddInSettings.UseGoogleTranslator Then
                For Each proj As clsProject In ActiveProjects
                    If Not proj.Languages.ExistsByIetfTag(mci.IetfTag) Then
                        If proj.OriginalLanguage IsNot Nothing AndAlso proj.OriginalLanguage.GoogleTranslatorSupport Then
                            bGoogleTranslatorSupport = True
                            Exit For
                        End If
                    End If
                Next
            End If

            ' Only Enabled changes here, and Checked keeps its seeded value; AddLanguage reads
            ' Checked whether or not the box is enabled.
            Me.cbMicrosoftTranslator.Enabled = bMicrosoftTranslatorSupport
            Me.cbGoogleTranslator.Enabled = bGoogleTranslatorSupport

        Catch ex As Exception
            ' The error is shown rather than rethrown, so the checkbox states stay as they were
            ' before.
            Using frm As New frmError
                frm.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub

    Private Sub LangList_DoubleClick(ByVal sender As ctlLanguageList2, ByVal e As System.EventArgs) Handles LangList.DoubleClick
        ' A double-click goes through the same checks as the OK button.
        btOk_Click(sender, e)
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Try
            ' The topic comes from the help keyword HelpProvider1 holds for this form.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, Me.HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Using frm As New frmError
                frm.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Runs from the constructor and on each LanguageChanged event; each string falls back to its
    ''' English text.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = MLString.ml_string(42, "Add Language")
        Me.btCancel.Text = MLString.ml_string(43, "Cancel")
        Me.btHelp.Text = MLString.ml_string(44, "Help")
        Me.btOk.Text = MLString.ml_string(40, "OK")
        Me.cbGlobalDatabase.Text = MLString.ml_string(1257, "Get translations from global database")
        Me.cbGoogleTranslator.Text = MLString.ml_string(1344, "Get translations from Google Translator")
        Me.cbMicrosoftTranslator.Text = MLString.ml_string(1258, "Get translations from Microsoft Translator")
        Me.lblNewLanguage.Text = MLString.ml_string(45, "Select the new language")
    End Sub

    Private Sub frmAddLanguage_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
