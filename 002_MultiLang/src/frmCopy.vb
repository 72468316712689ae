''' <summary>
''' Shows a modal dialog in which the user picks where texts are copied from, where they go and how
''' wide the copy reaches, and it remembers those choices between calls. ShowCopyDialog fills both
''' language lists from the project. It presets the radio buttons from the saved CopyInfo settings,
''' or from a passed language, then shows the form and writes the checked options back to CopyInfo
''' only on OK. The event handlers keep the combo boxes and scope options enabled to match the
''' choices and refresh the preview label. Captions come from ml_UpdateControls, which runs again on
''' each LanguageChanged event until the form is disposed.
''' </summary>
Friend Class frmCopy

    Private mMLProject As clsProject
    ''' <summary>
    ''' Translations of the current string keyed by culture name, or Nothing when no string ID was
    ''' passed; the source-language preview reads from it.
    ''' </summary>
    Private TranslationForID As Dictionary(Of String, ITranslation) ' mMLProject.TranslationStore.TranslationsMapForID(StringID)
    ''' <summary>
    ''' Text shown in the preview whenever no translation for the chosen source language can be
    ''' used.
    ''' </summary>
    Private mCurrentText As String

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        ' The handler is detached in frmCopy_Disposed, so the runtime event does not keep calling
        ' into a disposed form.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' A StringID of -1 means no single text is selected, and cf Nothing means no component is
    ''' selected; both limit the scope options offered. The fields set here must be filled before
    ''' ShowDialog, because the event handlers read them.
    ''' </summary>
    Public Function ShowCopyDialog(ByVal MLProject As clsProject, ByVal SelectedLang As MyCultureInfo, ByVal CurrentText As String, ByVal StringID As Integer, ByVal cf As clsFile) As DialogResult
        Dim ML As MyCultureInfo
        Dim Res As DialogResult

        mMLProject = MLProject
        mCurrentText = CurrentText
        If StringID <> -1 Then TranslationForID = mMLProject.TranslationStore.TranslationsMapForID(StringID) Else TranslationForID = Nothing

        'Sprachen eintragen
        MyCultureInfo.mNameMode = MyCultureInfo.enumCultureName.cnSystem

        ' Both lists hold the same languages in project order, so each index 0 fallback below
        ' selects the first project language.
        With cbFromLanguage.Items
            .Clear()
            For Each ML In mMLProject.Languages
                .Add(ML)
            Next
        End With

        With cbToLanguage.Items
            .Clear()
            For Each ML In mMLProject.Languages
                .Add(ML)
            Next
        End With

        'Einstellungen eintragen
        If SelectedLang Is Nothing Then
            ' CopyInfo has no source button for ctAllLanguages or ctNone, so a saved value of
            ' either falls back to the current texts.
            Select Case CopyInfo.SourceSelect
                Case enumCopySelect.ctAllLanguages, enumCopySelect.ctCurrentText, enumCopySelect.ctNone
                    rbFromCurrent.Checked = True
                Case enumCopySelect.ctSelectedLang
                    rbFromSelected.Checked = True
                Case enumCopySelect.ctResources
                    rbFromResources.Checked = True
            End Select

            If CopyInfo.SourceLang Is Nothing Then
                cbFromLanguage.SelectedIndex = 0
            Else
                ' If the saved language cannot be selected, the first language in the list is used
                ' instead.
                Try
                    cbFromLanguage.SelectedItem = CopyInfo.SourceLang
                Catch
                    cbFromLanguage.SelectedIndex = 0
                End Try
            End If

            Select Case CopyInfo.DestSelect
                ' ctNone and ctResources have no destination button, so either falls back to the
                ' current texts.
                Case enumCopySelect.ctCurrentText, enumCopySelect.ctNone, enumCopySelect.ctResources
                    rbToCurrent.Checked = True
                Case enumCopySelect.ctSelectedLang
                    rbToSelected.Checked = True
                Case enumCopySelect.ctAllLanguages
                    rbToAll.Checked = True
            End Select

            If CopyInfo.DestLang Is Nothing Then
                cbToLanguage.SelectedIndex = 0
            Else
                Try
                    cbToLanguage.SelectedItem = CopyInfo.DestLang
                Catch
                    cbToLanguage.SelectedIndex = 0
                End Try
            End If
        Else
            ' A passed language overrides the saved settings: copy from the current texts into
            ' that language, with both lists pointing at it.
            rbFromCurrent.Checked = True
            rbToSelected.Checked = True

            cbFromLanguage.SelectedItem = SelectedLang
            cbToLanguage.SelectedItem = SelectedLang
        End If

        Select Case CopyInfo.Scope1
            Case enumCopyScope.csNone, enumCopyScope.csSingleText
                ' With no saved scope or a saved single-text scope, single text is used only when a
                ' string ID exists; otherwise the component scope is used.
                If StringID <> -1 Then rbScopeSingle.Checked = True Else rbScopeComponent.Checked = True
            Case enumCopyScope.csComponent
                rbScopeComponent.Checked = True
            Case enumCopyScope.csProject
                rbScopeProject.Checked = True
        End Select

        Select Case CopyInfo.Scope2
            Case enumSearchMode.smControls
                rbControls.Checked = True
            Case enumSearchMode.smSourceCode
                rbSourceCode.Checked = True
            Case enumSearchMode.smAdditionalResources
                rbAdditionalResources.Checked = True
            Case enumSearchMode.smAll
                rbAll.Checked = True
        End Select
        rbAdditionalResources.Enabled = True

        lblSelectedText.Text = CurrentText
        If cf Is Nothing Then lblComponent.Text = "" Else lblComponent.Text = cf.InternalName

        ' The Checked assignments above only raise CheckedChanged when a value actually changes,
        ' so enabled states are set explicitly here rather than left to the handlers.
        cbFromLanguage.Enabled = rbFromSelected.Checked
        cbToLanguage.Enabled = rbToSelected.Checked
        rbScopeSingle.Enabled = (StringID <> -1)
        rbScopeComponent.Enabled = (cf IsNot Nothing)
        ' A single text needs no second scope, so that group and its options are disabled while
        ' the single-text option is checked.
        gbMode.Enabled = Not rbScopeSingle.Checked
        rbControls.Enabled = Not rbScopeSingle.Checked
        rbSourceCode.Enabled = Not rbScopeSingle.Checked
        rbAll.Enabled = Not rbScopeSingle.Checked

        ' Runs modally; the handlers below update the form while it is open.
        Res = ShowDialog()
        ' Only OK stores the choices, so Cancel leaves CopyInfo as it was. SourceLang and DestLang
        ' are written only when their selected-language option is chosen, so otherwise the earlier
        ' language is kept for the next call.
        If Res = System.Windows.Forms.DialogResult.OK Then
            If rbFromCurrent.Checked = True Then
                CopyInfo.SourceSelect = enumCopySelect.ctCurrentText
            Else
                If rbFromSelected.Checked = True Then
                    CopyInfo.SourceSelect = enumCopySelect.ctSelectedLang
                    CopyInfo.SourceLang = cbFromLanguage.SelectedItem
                Else
                    If rbFromResources.Checked = True Then CopyInfo.SourceSelect = enumCopySelect.ctResources
                End If
            End If

            If rbToCurrent.Checked = True Then
                CopyInfo.DestSelect = enumCopySelect.ctCurrentText
            Else
                If rbToAll.Checked = True Then
                    CopyInfo.DestSelect = enumCopySelect.ctAllLanguages
                Else
                    If rbToSelected.Checked = True Then
                        CopyInfo.DestSelect = enumCopySelect.ctSelectedLang
                        CopyInfo.DestLang = cbToLanguage.SelectedItem
                    End If
                End If
            End If

            ' The four option chains mirror the presets above, turning each checked button back
            ' into its enum value.
            If rbScopeSingle.Checked = True Then
                CopyInfo.Scope1 = enumCopyScope.csSingleText
            Else
                If rbScopeComponent.Checked = True Then
                    CopyInfo.Scope1 = enumCopyScope.csComponent
                Else
                    If rbScopeProject.Checked = True Then CopyInfo.Scope1 = enumCopyScope.csProject
                End If
            End If

            If rbControls.Checked = True Then
                CopyInfo.Scope2 = enumSearchMode.smControls
            Else
                If rbSourceCode.Checked = True Then
                    CopyInfo.Scope2 = enumSearchMode.smSourceCode
                Else
                    If rbAdditionalResources.Checked = True Then
                        CopyInfo.Scope2 = enumSearchMode.smAdditionalResources
                    Else
                        If rbAll.Checked = True Then CopyInfo.Scope2 = enumSearchMode.smAll
                    End If
                End If
            End If
        End If

        Return Res
    End Function

    ''' <summary>
    ''' Mirrors the enable logic used before ShowDialog, so the second scope follows the single-text
    ''' option while the dialog is open.
    ''' </summary>
    Private Sub rbScopeSingle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbScopeSingle.CheckedChanged
        gbMode.Enabled = Not rbScopeSingle.Checked
        rbControls.Enabled = Not rbScopeSingle.Checked
        rbSourceCode.Enabled = Not rbScopeSingle.Checked
        rbAll.Enabled = Not rbScopeSingle.Checked
    End Sub

    Private Sub rbFromSelected_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFromSelected.CheckedChanged
        cbFromLanguage.Enabled = rbFromSelected.Checked
        ' Switching to a selected source language reuses the combo handler so the preview shows
        ' that language's text at once.
        If rbFromSelected.Checked Then cbFromLanguage_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub rbToSelected_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbToSelected.CheckedChanged
        cbToLanguage.Enabled = rbToSelected.Checked
    End Sub

    Private Sub cbFromLanguage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFromLanguage.SelectedIndexChanged
        Dim CurrentText As String
        Dim ML As MyCultureInfo

        ' Example: if TranslationForID has an entry under "de-DE" and that culture is picked, the
        ' label shows its Text. A culture without an entry, or a call without a string ID, shows
        ' mCurrentText.
        If cbFromLanguage.SelectedItem Is Nothing OrElse TranslationForID Is Nothing Then
            CurrentText = mCurrentText
        Else
            ML = cbFromLanguage.SelectedItem
            If TranslationForID.ContainsKey(ML.CultureInfo.Name) Then CurrentText = TranslationForID(ML.CultureInfo.Name).Text Else CurrentText = mCurrentText
        End If

        lblSelectedText.Text = CurrentText
    End Sub

    Private Sub rbFromCurrent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFromCurrent.CheckedChanged
        ' Switching back to the current texts restores the text passed to ShowCopyDialog.
        If rbFromCurrent.Checked Then lblSelectedText.Text = mCurrentText
    End Sub

    Private Sub rbFromResources_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFromResources.CheckedChanged
        ' Resources offer no single text to preview, so the label is cleared.
        If rbFromResources.Checked Then lblSelectedText.Text = ""
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click

        Try
            ' Opens the help file at the keyword assigned to this form; any failure is shown
            ' through frmError rather than thrown to the caller.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim frmError As New frmError
            frmError.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Each caption is looked up by its number, with the English default used when no translation
    ''' exists. Some numbers, such as 78, 81 and 82, are shared by controls that show the same
    ''' wording.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()

        Me.Text = ml_string(78, "Copy Texts")
        Me.btCancel.Text = ml_string(43, "Cancel")
        Me.btCopy.Text = ml_string(92, "Copy")
        Me.btHelp.Text = ml_string(44, "Help")
        Me.gbFrom.Text = ml_string(79, "From")
        Me.gbMode.Text = ml_string(89, "Scope (2)")
        Me.gbScope.Text = ml_string(85, "Scope (1)")
        Me.gbTo.Text = ml_string(83, "To")
        Me.Label1.Text = ml_string(78, "Copy Texts")
        Me.rbAdditionalResources.Text = ml_string(1335, "Additional resources")
        Me.rbAll.Text = ml_string(123, "All")
        Me.rbControls.Text = ml_string(25, "Controls")
        Me.rbFromCurrent.Text = ml_string(82, "Current texts in the project")
        Me.rbFromResources.Text = ml_string(80, "Resources")
        Me.rbFromSelected.Text = ml_string(81, "Selected Language")
        Me.rbScopeComponent.Text = ml_string(86, "Selected component")
        Me.rbScopeProject.Text = ml_string(87, "Complete project")
        Me.rbScopeSingle.Text = ml_string(88, "Selected text only")
        Me.rbSourceCode.Text = ml_string(90, "Source code")
        Me.rbToAll.Text = ml_string(84, "All Languages")
        Me.rbToCurrent.Text = ml_string(82, "Current texts in the project")
        Me.rbToSelected.Text = ml_string(81, "Selected Language")
    End Sub

    Private Sub frmCopy_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
        ' Pairs with the AddHandler in the constructor.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
