Imports MultiLang.SourceScanResultsCache

Friend Class frmUnusedStringIDs
    ' Form to display Unused StringIDs in a dataGridView. For each unused stringid, the ITranslationStore
    ' is also available
    Private mMapOfUsedIDs As Dictionary(Of ITranslationStore, UsedIDsInStore)
    ' List of Unused IDs that have been deleted
    Private mRemoved As List(Of UnusedID)
    Private mBlTranslations As SortableBindingList(Of clsBooleanAndTranslation)

    ''' <summary>
    ''' Pairs a deleted ID with its store, because an ID number alone does not name an entry across
    ''' stores.
    ''' </summary>
    Private Class UnusedID
        Public TransStore As ITranslationStore
        Public StringID As Integer

        Public Sub New(ByVal ts As ITranslationStore,
                       ByVal id As Integer)

            TransStore = ts
            StringID = id

        End Sub
    End Class

    Private Enum enumCheckBoxImages
        cbiChecked = 0
        cbiUnchecked = 1
    End Enum

    Private Enum enumUpDownImages
        imageUp = 0
        imageDown = 1
    End Enum

    Public Sub New()
        InitializeComponent()
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        ' This is removed again in the Disposed handler, so the shared event does not keep calling
        ' a disposed form.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Function ShowUnusedIDs(ByVal MapOfUsedIDs As Dictionary(Of ITranslationStore, UsedIDsInStore)) As System.Windows.Forms.DialogResult
        ' Display the unused stringIDs.
        ' Dictionary MapOfUsedIDs maps the used Stringids defined in the controls to the TranslationStore
        ' they are part of

        ' As well as the string ID, the text and the project(s)
        ' the ID is used in, are also displayed
        Me.mMapOfUsedIDs = MapOfUsedIDs
        ' Record IDs that have been removed
        mRemoved = New List(Of UnusedID)
        ' Populate dgv
        mBlTranslations = New Multilang.SortableBindingList(Of clsBooleanAndTranslation)
        For Each ubs As UsedIDsInStore In MapOfUsedIDs.Values
            ' Each store must list at least one project, otherwise Item(0) throws. Only the first
            ' project's language is read to find the unused IDs.
            Dim languageTag As String = ubs.ProjectList.Item(0).OriginalIetfTag
            Dim ts As ITranslationStore = ubs.TransStore
            ' read all translations so we can work out which are not yet used
            ' (only in the language of the first project)
            Dim trans As ICollection(Of ITranslation)
            trans = ts.TranslationsForLang(languageTag, ITranslationStore.SortTranslations.stStringIDAscending)
            ' Prepare string listing each project which uses this translation store:
            Dim projectNames As String = ""
            ' Builds a comma-separated list; projects "Core" and "UI" give "Core,UI".
            For Each proj In ubs.ProjectList
                If projectNames.Length = 0 Then
                    projectNames = proj.ProjectName
                Else
                    projectNames &= "," & proj.ProjectName
                End If
            Next
            For Each t As ITranslation In trans
                ' An entry is listed only when the store's UsedIDs reports its ID as not used.
                If Not ubs.UsedIDs(t.ID) Then
                    mBlTranslations.Add(New clsBooleanAndTranslation(t, ts, projectNames))
                End If
            Next
        Next
        dgvStrings.AutoGenerateColumns = False
        dgvStrings.DataSource = mBlTranslations
        ' Rows start out sorted by String ID, whatever order the stores are visited in.
        dgvStrings.Sort(colStringID, System.ComponentModel.ListSortDirection.Ascending)

        ' Displays the dialog
        Dim res As DialogResult = ShowDialog()

        ' This runs after the dialog closes, whatever the result. mRemoved holds the IDs from
        ' every Delete click made while it was open.
        RemoveReferencesToRemovedIDs(mRemoved)
        Return res

    End Function

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        Try
            ' Remove the selected unused StringIDs.
            ' Put the translation stores into bulk update mode whilst
            ' we are deleting the checked IDs
            For Each Ts As ITranslationStore In mMapOfUsedIDs.Keys
                ' Every store in the map is put into bulk update mode before anything is removed.
                ' They are switched back at the end, also after an error.
                Ts.BulkUpdate = True
            Next

            '' Find selected items
            For i As Integer = mBlTranslations.Count - 1 To 0 Step -1
                ' Walking from the last index down means RemoveAt(i) below only shifts items that
                ' have already been visited, so no selected entry is skipped.
                Dim blt As clsBooleanAndTranslation = mBlTranslations(i)
                If blt.Selected Then
                    ' The Item is selected
                    Dim id As Integer = blt.ID
                    Dim tsr As ITranslationStore = blt.TranslationStore
                    ' Remove the string from all projects which use this ID.
                    If AddInSettings.CacheAdditionalInformation Then
                        Dim usdIDsInsrt As UsedIDsInStore = mMapOfUsedIDs.Item(blt.TranslationStore)
                        For Each mlp As clsProject In usdIDsInsrt.ProjectList
                            ' The filter is built from the integer ID, for example "StringID =
                            ' 42". Matching rows keep their entry but lose the ID, and each
                            ' project's results are saved once after its rows are cleared.
                            For Each selrows As SourceScanResultsCache.SourceScanResultsRow In mlp.GetSourceScanResults.Select("StringID = " & id)
                                selrows.SetStringIDNull()
                            Next
                            mlp.SaveSourceScanResults()
                        Next
                    End If
                    ' Remove the ID
                    Dim sid As IStringID = tsr.GetStringID(id)
                    ' The ID is still recorded as removed and its row is still dropped when the
                    ' store no longer has it.
                    If Not sid Is Nothing Then
                        tsr.RemoveStringID(sid)
                    End If
                    ' We have now deleted the StringID
                    mRemoved.Add(New UnusedID(tsr, id))
                    mBlTranslations.RemoveAt(i)
                End If
            Next
            dgvStrings.Refresh()
        Catch ex As Exception
            Dim mfrmError As New frmError
            mfrmError.ShowError(ex, "Unhandled error")
        Finally
            ' Leaving bulk update mode saves the stores; a failing save is shown like the errors above.
            Try
                For Each Ts As ITranslationStore In mMapOfUsedIDs.Keys
                    Ts.BulkUpdate = False
                Next
            Catch ex As Exception
                Dim mfrmError As New frmError
                mfrmError.ShowError(ex, "Unhandled error")
            End Try
        End Try
    End Sub

    Private Sub btAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAll.Click
        'Select All.
        Try
            ' The bound items are changed in place, so the grid is repainted afterwards to show
            ' the new check states.
            For Each rw As clsBooleanAndTranslation In mBlTranslations
                rw.Selected = True
            Next
            dgvStrings.Refresh()
        Catch ex As Exception
            Dim mfrmError As New frmError
            mfrmError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNone.Click
        'Select None. 
        Try
            For Each rw As clsBooleanAndTranslation In mBlTranslations
                rw.Selected = False
            Next
            dgvStrings.Refresh()
        Catch ex As Exception
            Dim mfrmError As New frmError
            mfrmError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btInvert.Click
        'Toggle selection. 
        Try
            For Each rw As clsBooleanAndTranslation In mBlTranslations
                rw.Selected = Not rw.Selected
            Next
            dgvStrings.Refresh()
        Catch ex As Exception
            Dim mfrmError As New frmError
            mfrmError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Protected Overridable Sub ml_UpdateControls()
        'This function translates the various captions used.
        'This function should be called after any code that changes the language of the application
        'It is probably not necessary to call it on Form_Load as this form is created as it is shown.

        Me.Text = MLString.ml_string(494, "Unused String IDs") 'Unused String IDs
        Me.btAll.Text = MLString.ml_string(123, "All")
        Me.btClose.Text = MLString.ml_string(63, "Close")
        Me.btDelete.Text = MLString.ml_string(493, "Delete selected String IDs") 'Delete selected String IDs
        Me.btHelp.Text = MLString.ml_string(44, "Help")
        Me.btInvert.Text = MLString.ml_string(125, "Invert")
        Me.btNone.Text = MLString.ml_string(124, "None")
        Me.colStringID.HeaderText = MLString.ml_string(1172, "String ID")
        Me.colText.HeaderText = MLString.ml_string(984, "Text")
        Me.lblTitle.Text = MLString.ml_string(492, "Delete unused String IDs") 'Delete unused String IDs
        Me.Projects.HeaderText = MLString.ml_string(1606, "Projects")
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        ' ContextID (name of the help topic) is obtained from the code by writing a line of text in the code. Eg 
        ' HelpProvider1.SetHelpKeyword(Me, "Main_Dialog_Box.htm")
        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim mfrmError As New frmError
            mfrmError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub frmUnusedStringIDs_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Private Sub RemoveReferencesToRemovedIDs(lr As List(Of UnusedID))
        ' remove any references in the Lauguage Grids to removed IDs
        Dim llgr As New List(Of clsLanguageGridRow)
        GetTranslatableNodes(tgvControlsGlobal.Nodes, llgr)
        GetTranslatableNodes(tgvSourceGlobal.Nodes, llgr)
        GetTranslatableNodes(tgvResourcesGlobal.Nodes, llgr)

        For Each lgr As clsLanguageGridRow In llgr
            ' Rows whose StringId is -1 have no ID and are skipped.
            If IsNotEnabled(lgr.NodeType) AndAlso lgr.StringId <> -1 Then
                Dim ts As ITranslationStore = lgr.MLProject.TranslationStore
                For Each ui As UnusedID In lr
                    ' Both the store identity and the number must match, because the same ID
                    ' number can exist in different stores.
                    If ui.TransStore Is ts AndAlso ui.StringID = lgr.StringId Then
                        lgr.StringId = -1
                        lgr.InvalidateRow()
                    End If
                Next
            End If
        Next
    End Sub
End Class
