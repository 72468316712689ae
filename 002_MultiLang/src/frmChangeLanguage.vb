' Provides a dialog that re-identifies a language already used by the active projects as a
' different culture, then moves each affected project's translations over to that culture. The
' constructor localizes the captions and subscribes to the runtime's language-change event, and
' the Disposed handler unsubscribes. ChangeLanguage preselects the current culture and shows the
' form modally. On OK with a different tag, it sorts the projects, may ask the user to confirm,
' and migrates each qualifying project's translation store, language list and original language.
Imports System.Text

Friend Class frmChangeLanguage

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    ''' <summary>
    ''' ciNew stays Nothing unless the user confirms with OK, and the dialog result is returned
    ''' either way.
    ''' </summary>
    Function ChangeLanguage(mci As MyCultureInfo, ByRef ciNew As MyCultureInfo) As DialogResult

        ciNew = Nothing
        lblChangeLangName.Text = mci.CultureInfo.DisplayName
        Me.LangList.SelectedIetfTag = mci.CultureInfo.Name

        Dim Res As System.Windows.Forms.DialogResult = Me.ShowDialog
        If Res = System.Windows.Forms.DialogResult.OK Then
            ciNew = Me.LangList.SelectedMyCulture
            Dim ietfTagNew As String = ciNew.CultureInfo.Name
            Dim ietfTagOld As String = mci.CultureInfo.Name
            If ietfTagNew <> ietfTagOld Then
                ' check if the selected language is already used in any projects
                Dim projOldLang As New List(Of clsProject)
                Dim projNewLang As New List(Of clsProject)
                ' Projects without the old tag are skipped. Projects holding both tags go to
                ' projNewLang and are only reported, because the new language already exists
                ' there. Projects holding only the old tag go to projOldLang and are migrated.
                For Each p In ActiveProjects
                    If p.TranslationStore.GetLanguage(ietfTagOld) IsNot Nothing Then
                        If p.TranslationStore.GetLanguage(ietfTagNew) IsNot Nothing Then
                            projNewLang.Add(p)
                        Else
                            projOldLang.Add(p)
                        End If
                    End If
                Next
                ' The prompt appears only when both lists are non-empty. Cancelling it clears
                ' projOldLang, so no project changes, but ciNew is still set and OK is still
                ' returned.
                If projNewLang.Count > 0 Then
                    If projOldLang.Count > 0 Then
                        Dim s As New StringBuilder
                        s.AppendLine(ml_string(1552, "The selected language is already used in the following projects:"))
                        For Each p In projNewLang
                            s.AppendLine(p.Project.Name)
                        Next
                        s.AppendLine()
                        s.AppendLine(ml_string(1553, "The change will only apply to the following projects:"))
                        For Each p In projOldLang
                            s.AppendLine(p.Project.Name)
                        Next
                        Dim ResMsg = clsMessage.ShowMessage(s.ToString, MessageBoxButtons.OKCancel,
                                                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                        If ResMsg <> System.Windows.Forms.DialogResult.OK Then
                            projOldLang.Clear()
                        End If
                    End If
                End If
                If projOldLang.Count > 0 Then
                    ' These culture-wide setup steps run once before the per-project loop.
                    ciNew.AddSpecificAndNeutralToGDB()
                    ciNew.InitMicrosoftTranslatorSupport()
                    ciNew.InitGoogleTranslatorSupport()
                    For Each p In projOldLang
                        ' get and id for the new language
                        Dim id As Integer = ciNew.GetOrCreateIDForNewLangInProj(p.TranslationStore)
                        ' The new store reuses the old ColumnNumber. Its contents are transferred
                        ' before the old store is removed.
                        Dim langOld As ILanguage = p.TranslationStore.GetLanguage(ietfTagOld)
                        ' add a new language to the project language store
                        Dim langStore As ILanguage = p.TranslationStore.AddLanguage(ietfTagNew, id,
                            ciNew.CultureInfo.DisplayName, langOld.ColumnNumber)
                        ' replace the language store contents
                        p.TranslationStore.Transfer(langStore, langOld)
                        ' remove the store, cultures for the old language
                        p.TranslationStore.RemoveLanguage(langOld)
                        ' The project's culture list swaps the old entry for ciNew so it matches
                        ' the translation store.
                        p.Languages.RemoveByIetfTag(ietfTagOld)
                        p.Languages.Add(ciNew)

                        ' If the changed language was the project's original language, the
                        ' original is moved to the new tag as well.
                        If p.IsOriginalLanguage(mci) Then
                            p.ChangeOriginalLanguage(ciNew.IetfTag)
                        End If
                    Next
                End If
            End If
        End If
        Return Res
    End Function

    ''' <summary>
    ''' A double-click accepts the highlighted language exactly as OK would.
    ''' </summary>
    Private Sub LangList_DoubleClick(sender As ctlLanguageList2, e As System.EventArgs) Handles LangList.DoubleClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btHelp_Click(sender As Object, _
                             e As EventArgs) Handles btHelp.Click
        Try
            ' Errors from opening help are shown through frmError instead of escaping the click
            ' handler.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' This runs once from the constructor and again on every LanguageChanged event, so the
    ''' captions follow the UI language while the form is open.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(73, "Change Language")
        btCancel.Text = ml_string(43, "Cancel")
        btHelp.Text = ml_string(44, "Help")
        btOk.Text = ml_string(40, "OK")
        Label1.Text = ml_string(74, "Change the language identification of")
    End Sub
    Private Sub frmChangeLanguage_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        ' The event is shared on MlRuntime. Removing the handler stops it from calling into a
        ' disposed form.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
