' A modal dialog for editing search options. It copies the shared SearchInfo settings and search
' history into its controls on Load, and on the Search click writes the user's choices back into
' SearchInfo. SearchInfo.Valid records whether a non-empty search text was accepted. Captions come
' from MLString and are refreshed on each runtime language change. The constructor subscribes to
' that event and the Disposed handler unsubscribes.
Option Explicit On

Imports System.Windows.Forms
Imports System.Resources
Imports MlRuntime

Friend Class frmSearch
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Captions are set only after InitializeComponent has created the controls; later language
        ' changes call the same method through the event.
        ml_UpdateControls()
        Me.HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        ' The matching RemoveHandler in frmSearch_Disposed detaches this again, so a disposed form
        ' is not updated on later language changes.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' ShowSearchDialog
    ''' </summary>
    Public Function ShowSearchDialog() As DialogResult
        ' Runs modally; the result is whatever DialogResult the closing button or code sets.
        Return ShowDialog()
    End Function

    ''' <summary>
    ''' frmSearch_Load
    ''' </summary>
    Private Sub frmSearch_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim myMyCultureInfo As MyCultureInfo

        ' The history is created on first use so that the loop below and IndexOf/Add in
        ' btSearch_Click never see Nothing.
        If SearchInfo.SearchHistory Is Nothing Then
            SearchInfo.SearchHistory = New ArrayList
        End If

        chkCaseSensitive.Checked = SearchInfo.CaseSensitive
        ' Forwards is shown as Down and backwards as Up; btSearch_Click maps it back from optDown
        ' alone.
        If SearchInfo.Forwards Then
            optDown.Checked = True
        Else
            optUp.Checked = True
        End If
        chkFullString.Checked = SearchInfo.MatchFullString
        chkIgnoreAnd.Checked = SearchInfo.IgnoreAndSigns
        chkSearchHidden.Checked = SearchInfo.SearchHidden

        ' If LanguageMode holds none of these values, no language option is checked.
        Select Case SearchInfo.LanguageMode
            Case enumSearchLanguages.slAllLanguages
                optAllLanguages.Checked = True
            Case enumSearchLanguages.slAllLanguagesAndCurrentText
                optAllLangsAndCurrentText.Checked = True
            Case enumSearchLanguages.slCurrentText
                optCurrentText.Checked = True
            Case enumSearchLanguages.slSelectedLanguage
                optSelectedLanguage.Checked = True
        End Select

        Select Case SearchInfo.SearchMode
            Case enumSearchMode.smControls
                optControls.Checked = True
            Case enumSearchMode.smSourceCode
                optSourceCode.Checked = True
            Case enumSearchMode.smAdditionalResources
                optAdditionalResources.Checked = True
            Case enumSearchMode.smAll
                optBoth.Checked = True
        End Select
        optAdditionalResources.Enabled = True

        cboLanguages.Items.Clear()

        ' Every active language is listed, and the one whose culture name equals the stored tag is
        ' selected, e.g. a stored "de-DE" selects the German entry.
        For Each myMyCultureInfo In ActiveLanguages
            cboLanguages.Items.Add(myMyCultureInfo)
            If myMyCultureInfo.CultureInfo.Name = SearchInfo.SearchLangIetfTag Then
                cboLanguages.SelectedItem = myMyCultureInfo
            End If
        Next

        ' When no entry matches the stored tag, the first language is selected; an empty list
        ' stays at -1.
        If cboLanguages.SelectedIndex = -1 Then
            If cboLanguages.Items.Count > 0 Then
                cboLanguages.SelectedIndex = 0
            End If
        End If

        Dim idx As Integer

        cboSearchText.Items.Clear()
        ' New entries are appended in btSearch_Click, so the history is oldest first; walking it
        ' backwards puts the newest on top, e.g. [a, b, c] is listed c, b, a.
        For idx = SearchInfo.SearchHistory.Count - 1 To 0 Step -1
            cboSearchText.Items.Add(SearchInfo.SearchHistory.Item(idx))
        Next
        ' With no text preselected, Search starts disabled until cboSearchText_TextChanged sees
        ' some text.
        cboSearchText.SelectedItem = Nothing
        btSearch.Enabled = False
    End Sub

    Private Sub btSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSearch.Click
        Dim myMyCultureInfo As MyCultureInfo

        SearchInfo.CaseSensitive = chkCaseSensitive.Checked
        SearchInfo.MatchFullString = chkFullString.Checked
        SearchInfo.IgnoreAndSigns = chkIgnoreAnd.Checked
        SearchInfo.SearchHidden = chkSearchHidden.Checked
        SearchInfo.Forwards = optDown.Checked

        ' The first checked option wins; if none is checked, LanguageMode keeps its previous
        ' value.
        If optAllLanguages.Checked Then
            SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguages
        Else
            If optAllLangsAndCurrentText.Checked Then
                SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguagesAndCurrentText
            Else
                If optCurrentText.Checked Then
                    SearchInfo.LanguageMode = enumSearchLanguages.slCurrentText
                Else
                    If optSelectedLanguage.Checked Then
                        SearchInfo.LanguageMode = enumSearchLanguages.slSelectedLanguage
                        ' The language tag is updated only in selected-language mode, so other
                        ' modes keep the last chosen language for the next opening.
                        myMyCultureInfo = CType(cboLanguages.SelectedItem, MyCultureInfo)
                        If myMyCultureInfo IsNot Nothing Then
                            SearchInfo.SearchLangIetfTag = myMyCultureInfo.CultureInfo.Name
                        End If
                    End If
                End If
            End If
        End If

        ' As with the language options, an unchecked group leaves SearchMode unchanged.
        If optControls.Checked Then
            SearchInfo.SearchMode = enumSearchMode.smControls
        Else
            If optSourceCode.Checked Then
                SearchInfo.SearchMode = enumSearchMode.smSourceCode
            Else

                If optAdditionalResources.Checked Then
                    SearchInfo.SearchMode = enumSearchMode.smAdditionalResources
                Else

                    If optBoth.Checked Then
                        SearchInfo.SearchMode = enumSearchMode.smAll
                    End If
                End If
            End If
        End If

        SearchInfo.SearchText = cboSearchText.Text

        ' A non-empty text moves to the end of the history: a matching entry (ArrayList.IndexOf
        ' uses Equals, so the match is case-sensitive) is removed first, then the text is
        ' appended, e.g. [a, b, c] searched for "a" becomes [b, c, a].
        If SearchInfo.SearchText.Length > 0 Then
            Dim index As Integer

            index = SearchInfo.SearchHistory.IndexOf(SearchInfo.SearchText)
            If index <> -1 Then
                SearchInfo.SearchHistory.RemoveAt(index)
            End If
            SearchInfo.SearchHistory.Add(New String(SearchInfo.SearchText))
            SearchInfo.Valid = True
        Else
            SearchInfo.Valid = False
        End If
    End Sub

    Private Sub cboSearchText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSearchText.TextChanged
        ' Keeps Search unusable for empty text, which btSearch_Click would mark as not valid.
        btSearch.Enabled = (cboSearchText.Text.Length > 0)
    End Sub

    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btHelp.Click
        Try
            ' Any failure while opening help is shown in frmError instead of propagating out of
            ' the click handler.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch myException As Exception
            Dim newErrorForm As frmError
            newErrorForm = New frmError()
            newErrorForm.ShowError(myException, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Each caption is looked up by number with an English fallback; 169 is shared by the title,
    ''' the button and the label. The "&amp;&amp;" in the fallback text displays a single ampersand.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = MLString.ml_string(169, "Search")
        btCancel.Text = MLString.ml_string(43, "Cancel")
        btHelp.Text = MLString.ml_string(44, "Help")
        btSearch.Text = MLString.ml_string(169, "Search")
        chkCaseSensitive.Text = MLString.ml_string(183, "Case Sensitive")
        chkFullString.Text = MLString.ml_string(186, "Full string only")
        chkIgnoreAnd.Text = MLString.ml_string(185, "Ignore && character")
        chkSearchHidden.Text = MLString.ml_string(184, "also search in hidden strings")
        frameDirection.Text = MLString.ml_string(175, "Search Direction")
        frameLanguage.Text = MLString.ml_string(178, "Language to search")
        frameWhere.Text = MLString.ml_string(171, "Where to search")
        lblSearchDialog.Text = MLString.ml_string(169, "Search")
        lblSearchFor.Text = MLString.ml_string(170, "Search for ...")
        optAdditionalResources.Text = MLString.ml_string(1334, "in additional resources")
        optAllLangsAndCurrentText.Text = MLString.ml_string(180, "All languages and current text")
        optAllLanguages.Text = MLString.ml_string(181, "All languages")
        optBoth.Text = MLString.ml_string(172, "in All")
        optControls.Text = MLString.ml_string(174, "in Controls")
        optCurrentText.Text = MLString.ml_string(182, "Current text in project")
        optDown.Text = MLString.ml_string(177, "Down")
        optSelectedLanguage.Text = MLString.ml_string(179, "Selected language")
        optSourceCode.Text = MLString.ml_string(173, "in Source Code")
        optUp.Text = MLString.ml_string(176, "Up")
    End Sub

    Private Sub frmSearch_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Disposed
        ' Mirrors the AddHandler in the constructor.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
