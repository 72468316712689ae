' Toolbar and Tools-menu event handlers for the tool window, which shows three grids (source code,
' controls, resources) and acts on the projects in ActiveProjects. Every handler except the
' language-column menu ones wraps its work in Try/Catch and passes failures to
' ShowErrorAndCleanUp. Search and advanced copy hand data to other code through the shared
' SearchInfo and CopyInfo objects. The search and copy dialogs fill these before SearchNext,
' SearchPrev or DoCopyOperation run. The all-projects commands turn BulkUpdate on for each
' project's TranslationStore and ProjectInfo, do the work, call StoreDirtyResources, and turn
' BulkUpdate off again in a Finally block.
#Region "Imports statements"

Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.ServiceModel
Imports System.Windows.Forms

Imports EnvDTE
Imports Multilingual.ResourceProvider.Standard
Imports Multilingual.ResourceProvider.MSBuild
Imports Multilingual.ResourceProvider.Facades

#End Region

Partial Public Class ctlToolWindow
	Inherits UserControl


#Region "Non-menu stuff"

	''' <summary>
	''' Toggles the three grids between fixed column widths and Fill mode, applying the same layout
	''' to all three so their columns stay aligned.
	''' </summary>
	Private Sub tsbColumnSizeMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbColumnSizeMode.Click

		Try
			If tsbColumnSizeMode.Checked Then
				' Auto-sizing is switched off first so the fixed widths set below are kept instead
				' of being recomputed by the grid.
				tgvSource.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
				tgvControls.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
				tgvResources.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

				' Only column 1 and the columns from index 4 upward get fixed widths; columns 0, 2
				' and 3 keep whatever width they already have.
				tgvSource.Columns(1).Width = 250
				tgvControls.Columns(1).Width = 250
				tgvResources.Columns(1).Width = 250

				' The bound comes from tgvSource alone, so this relies on the other two grids
				' having at least as many columns. With 7 columns, indices 4, 5 and 6 are each set
				' to 200.
				For i As Integer = 4 To tgvSource.ColumnCount - 1
					tgvSource.Columns(i).Width = 200
					tgvControls.Columns(i).Width = 200
					tgvResources.Columns(i).Width = 200
				Next i
			Else
				tgvSource.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
				tgvControls.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
				tgvResources.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
				' Mono sizes Fill columns only in a layout pass.
				tgvSource.PerformLayout()
				tgvControls.PerformLayout()
				tgvResources.PerformLayout()
			End If

		Catch ex As Exception
			ShowErrorAndCleanUp(ex, "Unhandled error", True)
		End Try

	End Sub

	''' <summary>
	''' Copies the button's checked state into AddInSettings and writes it to the registry before
	''' EnableDisableWordWrap applies it to the display.
	''' </summary>
	Private Sub tsbWrapMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbWrapMode.Click

		Try
			AddInSettings.WrapText = tsbWrapMode.Checked
			AddInSettings.SaveToRegistry()
			EnableDisableWordWrap()
		Catch ex As Exception
			ShowErrorAndCleanUp(ex, "Unhandled error", True)
		End Try

	End Sub

#End Region


#Region "Search"

	''' <summary>
	''' Opens the search dialog, then runs the first search at once in the direction the dialog
	''' leaves in SearchInfo.
	''' </summary>
	Private Sub tsbSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSearch.Click

		Dim dlg As frmSearch
		Dim Result As DialogResult

		Try

			' Resetting the direction before the dialog makes each new search start out forward
			' unless the dialog changes it.
			SearchInfo.Forwards = True

			dlg = New frmSearch
			Try
				Result = dlg.ShowSearchDialog
				If Result = System.Windows.Forms.DialogResult.OK Then
					' The repeat buttons are enabled only when the dialog left SearchInfo valid,
					' since they reuse it without asking again.
					tsbSearchNext.Enabled = SearchInfo.Valid
					tsbSearchPrev.Enabled = SearchInfo.Valid
					If SearchInfo.Forwards Then
						SearchNext()
					Else
						SearchPrev()
					End If
				End If
			Finally
				' Disposed in Finally so the dialog is released even if SearchNext or SearchPrev
				' throws.
				If dlg IsNot Nothing Then dlg.Dispose()
			End Try

		Catch ex As Exception
			ShowErrorAndCleanUp(ex, "Unhandled error", True)
		End Try

	End Sub

	''' <summary>
	''' Repeats the last search forward using the criteria still held in SearchInfo.
	''' </summary>
	Private Sub tsbSearchNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSearchNext.Click
		Try
			SearchNext()
		Catch ex As Exception
			ShowErrorAndCleanUp(ex, "Unhandled error", True)
		End Try
	End Sub

	''' <summary>
	''' Repeats the last search backward using the criteria still held in SearchInfo.
	''' </summary>
	Private Sub tsbSearchPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSearchPrev.Click
		Try
			SearchPrev()
		Catch ex As Exception
			ShowErrorAndCleanUp(ex, "Unhandled error", True)
		End Try
	End Sub

#End Region


#Region "Advanced copy/paste"

	''' <summary>
	''' Collects the current row of the visible grid, records it in CopyInfo, shows the copy dialog
	''' and on OK performs the copy and saves that project's changed resources.
	''' </summary>
	Private Sub tsbAdvancedCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAdvancedCopy.Click

		Dim copyTab As enumTabNumbers
		Dim selectedText As String
		Dim selectedIndex As Integer

		Dim fi As clsFile
		Dim CurrentName As String
		Dim stringID As Integer
		Dim node As clsLanguageGridRow
		Dim MLProject As clsProject

        Dim frm As frmCopy
        Dim res As DialogResult

        Try

            ' The tab index is cast straight to enumTabNumbers, so the tab order must match the
            ' enum values.
            copyTab = CType(Tabber.SelectedIndex, enumTabNumbers)
            ' Defaults used when the row's node type is not enabled or the tab matches no case: no
            ' text, string ID -1, empty component name, no project.
            selectedText = Nothing
			fi = Nothing
			stringID = -1
			CurrentName = ""
			node = Nothing
			MLProject = Nothing

            Select Case copyTab

                Case enumTabNumbers.tnControls
                    ' Each case needs a current row; with none selected, CurrentRow is Nothing and
                    ' the exception ends in the Catch below.
                    selectedIndex = tgvControls.CurrentRow.Index
                    node = DirectCast(tgvControls.GetNodeForVirtualIndex(selectedIndex), clsLanguageGridRow)
                    ' Text and string ID are taken only for enabled node types, but the component
                    ' name and project are taken for every row, so a disabled row still passes its
                    ' file to the dialog with ID -1.
                    If IsEnabled(node.NodeType) Then
                        stringID = node.StringId
                        selectedText = node.OriginalText
                    End If
                    CurrentName = node.ComponentName 'internal name
                    MLProject = node.MLProject

                Case enumTabNumbers.tnSource
                    selectedIndex = tgvSource.CurrentRow.Index
                    node = DirectCast(tgvSource.GetNodeForVirtualIndex(selectedIndex), clsLanguageGridRow)
                    If IsEnabled(node.NodeType) Then
                        stringID = node.StringId
                        selectedText = node.OriginalText
                    End If
                    CurrentName = node.ComponentName 'internal name
                    MLProject = node.MLProject

                Case enumTabNumbers.tnResources
                    selectedIndex = tgvResources.CurrentRow.Index
                    node = DirectCast(tgvResources.GetNodeForVirtualIndex(selectedIndex), clsLanguageGridRow)
                    If IsEnabled(node.NodeType) Then
                        stringID = node.StringId
                        selectedText = node.OriginalText
                    End If
                    CurrentName = node.ComponentName 'internal name
                    MLProject = node.MLProject

            End Select

            ' The file is looked up only when there is a component name, which also guards against
            ' MLProject being Nothing when no tab case matched; otherwise fi stays Nothing.
            If CurrentName.Length > 0 Then fi = MLProject.FormsAndControls.Files.FindByInternalName(CurrentName)

            ' CopyInfo is filled before the dialog because DoCopyOperation reads it after the
            ' dialog closes with OK.
            CopyInfo.CurrentTab = copyTab
            CopyInfo.CurrentIndex = selectedIndex
            CopyInfo.CurrentNode = node
            CopyInfo.StringID = stringID
			CopyInfo.ComponentName = CurrentName
			CopyInfo.MLProject = MLProject

			frm = New frmCopy()
			Try
				res = frm.ShowCopyDialog(MLProject, Nothing, selectedText, stringID, fi)
				If res = System.Windows.Forms.DialogResult.OK Then
					DoCopyOperation()
					' Saves only the project the copied row belongs to.
					StoreDirtyResources(MLProject, True)
				End If
			Finally
				If frm IsNot Nothing Then frm.Dispose()
			End Try

		Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

	End Sub


#End Region


#Region "Properties"

	''' <summary>
	''' Shows the add-in settings dialog and reapplies the settings while the dialog is still alive,
	''' whether or not the user changed anything.
	''' </summary>
	Private Sub tsbProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbProperties.Click

		Try

			Using dlg As New frmAddinProperties

				dlg.ShowSetup()

				InitAccordingToSetupOptions()

			End Using

		Catch ex As Exception
			ShowErrorAndCleanUp(ex, "Unhandled error", True)
		End Try

	End Sub

#End Region


#Region "Language Columms Menu"

    ''' <summary>
    ''' Rebuilds the menu on every opening so it lists the current ActiveLanguages. It holds two
    ''' fixed entries followed by one toggle item per language.
    ''' </summary>
    Private Sub tsbLanguageColummsMenu_DropDownOpening(
    ByVal sender As Object,
    ByVal e As EventArgs) _
    Handles tsbLanguageColummsMenu.DropDownOpening

        Dim Items As ToolStripItemCollection
        Dim mci As MyCultureInfo

        Items = tsbLanguageColummsMenu.DropDownItems
        Items.Clear()

        ' These two items get their own click handlers through AddressOf rather than Handles
        ' clauses.
        Items.Add(New ToolStripMenuItem("Show all languages", Nothing, AddressOf tsmiShowAllLanguageColumns))
        Items.Add(New ToolStripMenuItem("Show no languages", Nothing, AddressOf tsmiShowNoLanguageColumns))

        For Each mci In ActiveLanguages
            Items.Add(New EnableColumnMenuItem(mci))
        Next

    End Sub

    ''' <summary>
    ''' Sets the visibility flag of every active language, then shows or hides every language text
    ''' column in all three grids; columns of other types are left alone.
    ''' </summary>
    Private Sub ShowAllOrNoLanguageColumns(ByVal ShowThem As Boolean)

        Dim mci As MyCultureInfo
        Dim c1, c2, c3 As DataGridViewColumn
        Dim Column As clsDgvLanguageTextColumn

        For Each mci In ActiveLanguages
            mci.ColumnVisible = ShowThem
        Next

        For Each c1 In tgvControls.Columns
            Column = TryCast(c1, clsDgvLanguageTextColumn)
            If Column IsNot Nothing Then
                Column.Visible = ShowThem
            End If
        Next

        For Each c2 In tgvSource.Columns
            Column = TryCast(c2, clsDgvLanguageTextColumn)
            If Column IsNot Nothing Then
                Column.Visible = ShowThem
            End If
        Next

        For Each c3 In tgvResources.Columns
            Column = TryCast(c3, clsDgvLanguageTextColumn)
            If Column IsNot Nothing Then
                Column.Visible = ShowThem
            End If
        Next

    End Sub

    ''' <summary>
    ''' Wired in the drop-down builder above; shows every language column.
    ''' </summary>
    Private Sub tsmiShowAllLanguageColumns(
    ByVal sender As Object,
    ByVal e As EventArgs)

        ShowAllOrNoLanguageColumns(True)

    End Sub

    ''' <summary>
    ''' Wired in the drop-down builder above; hides every language column.
    ''' </summary>
    Private Sub tsmiShowNoLanguageColumns(
    ByVal sender As Object,
    ByVal e As EventArgs)

        ShowAllOrNoLanguageColumns(False)

    End Sub


    ''' <summary>
    ''' Fires for every item in the drop-down, including the two fixed entries; the TryCast lets
    ''' only per-language toggle items through, leaving the fixed ones to their own handlers.
    ''' </summary>
    Private Sub tsbLanguageColummsMenu_DropDownItemClicked(
    ByVal sender As Object,
    ByVal e As ToolStripItemClickedEventArgs) _
    Handles tsbLanguageColummsMenu.DropDownItemClicked

        Dim mc As EnableColumnMenuItem
        Dim mci As MyCultureInfo
        Dim Column As clsDgvLanguageTextColumn
        Dim C1, c2, c3 As DataGridViewColumn

        mc = TryCast(e.ClickedItem, EnableColumnMenuItem)
        If mc IsNot Nothing Then

            mci = mc.mci
            ' The language's stored flag is flipped first and then copied to the columns, so the
            ' flag and the columns agree afterwards.
            mci.ColumnVisible = Not (mci.ColumnVisible)

            'Find the corresponding column
            For Each c1 In tgvControls.Columns
                ' Exit For stops at the first column whose tag matches, so one column per grid is
                ' changed for each language.
                Column = TryCast(c1, clsDgvLanguageTextColumn)
                If (Column IsNot Nothing) AndAlso Column.LanguageIetfTag = mci.IetfTag Then
                    Column.Visible = mci.ColumnVisible
                    Exit For
                End If
            Next

            For Each c2 In tgvSource.Columns
                Column = TryCast(c2, clsDgvLanguageTextColumn)
                If (Column IsNot Nothing) AndAlso Column.LanguageIetfTag = mci.IetfTag Then
                    Column.Visible = mci.ColumnVisible
                    Exit For
                End If
            Next

            For Each c3 In tgvResources.Columns
                Column = TryCast(c3, clsDgvLanguageTextColumn)
                If (Column IsNot Nothing) AndAlso Column.LanguageIetfTag = mci.IetfTag Then
                    Column.Visible = mci.ColumnVisible
                    Exit For
                End If
            Next

        End If

    End Sub


    Private Sub tsbLanguageColummsMenu_DropDownClosed(
    ByVal sender As Object,
    ByVal e As EventArgs) _
        Handles tsbLanguageColummsMenu.DropDownClosed

    End Sub

#End Region


#Region "Tools menu"

	''' <summary>
	''' Refreshes the project that the menu's commands act on and enables or labels the items before
	''' the menu is shown.
	''' </summary>
	Private Sub tsbToolsMenu_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) _
	Handles tsbToolsMenu.DropDownOpening

		Dim projectItem As ProjectItem
		Dim projectOK As Boolean
		Dim projectName As String

		Try

            projectItem = Nothing
            ' Re-read on every opening so MenuCommandProject matches the current selection when a
            ' command is picked.
            GetCurrentProjectItemAndProject(projectItem, MenuCommandProject)

            ' All-projects commands need more than one active project; with exactly one they are
            ' disabled. The Microsoft item additionally needs MTStatus to be mtAvailable.
            If ActiveProjects.Count > 1 Then
                tsmiRemoveSupportAllProjects.Enabled = True
                tsmiRemoveUnusedStringIDsAllProjects.Enabled = True
                tsmiLookInGdbAllProjects.Enabled = True
                tsmiSaveAllToGdbAllProjects.Enabled = True
                tsmiMicrosoftTranslatorAllProjects.Enabled = MTStatus = enumMtStatus.mtAvailable
                tsmiGoogleTranslatorAllProjects.Enabled = True
            Else
                tsmiRemoveSupportAllProjects.Enabled = False
                tsmiRemoveUnusedStringIDsAllProjects.Enabled = False
                tsmiLookInGdbAllProjects.Enabled = False
                tsmiSaveAllToGdbAllProjects.Enabled = False
                tsmiMicrosoftTranslatorAllProjects.Enabled = False
                tsmiGoogleTranslatorAllProjects.Enabled = False
            End If

            ' The project name is shown in the shortcut-key text area of each item, for example
            ' "(Demo)" for a project named Demo. Without a project the localized string 1658 is
            ' shown instead, and the current-project items are disabled.
            If Not MenuCommandProject Is Nothing Then
                projectName = String.Format("({0})", MenuCommandProject.ProjectName)
                projectOK = True
            Else
                projectName = MLString.ml_string(1658, "(Current project)")
                projectOK = False
            End If

            tsmiRemoveSupportCurrentProject.ShortcutKeyDisplayString = projectName
            tsmiRemoveUnusedStringIDsCurrentProject.ShortcutKeyDisplayString = projectName
            tsmiLookInGdbCurrentProject.ShortcutKeyDisplayString = projectName
            tsmiSaveAllToGdbCurrentProject.ShortcutKeyDisplayString = projectName
            tsmiMicrosoftTranslatorCurrentProject.ShortcutKeyDisplayString = projectName
            tsmiGoogleTranslatorCurrentProject.ShortcutKeyDisplayString = projectName
            tsmiImportExistingLocalization.ShortcutKeyDisplayString = projectName
            tsmiUpdateSupportedCultures.ShortcutKeyDisplayString = projectName

            tsmiFilterUsingRegularExpressions.Enabled = projectOK
            tsmiRemoveSupportCurrentProject.Enabled = projectOK
            tsmiRemoveUnusedStringIDsCurrentProject.Enabled = projectOK
            tsmiCleanUpProjectDatabase.Enabled = projectOK
            tsmiMergeDuplicateStringIDs.Enabled = projectOK
            tsmiLookInGdbCurrentProject.Enabled = projectOK
            tsmiSaveAllToGdbCurrentProject.Enabled = projectOK
            tsmiMicrosoftTranslatorCurrentProject.Enabled = projectOK
            tsmiGoogleTranslatorCurrentProject.Enabled = projectOK
            tsmiImportExistingLocalization.Enabled = projectOK
            tsmiUpdateSupportedCultures.Enabled = projectOK
            tsmiUpgradeASP_1p1.Enabled = projectOK

		Catch ex As Exception
			ShowErrorAndCleanUp(ex, "Unhandled error", True)
		End Try

	End Sub

	''' <summary>
	''' Shared by the Tools menu item and three context-menu items, so every entry point runs the
	''' same filter dialog.
	''' </summary>
	Private Sub tsmiFilterUsingRegularExpressionsCurrentProject_Click(ByVal sender As Object, ByVal e As EventArgs) _
	Handles cmiFilterUsingRegex.Click,
	cmiCBFilterRegEx.Click,
	cmiSMFilterRegEx.Click,
	tsmiFilterUsingRegularExpressions.Click

		Dim CaseSensitive As Boolean
		Dim Action As enumFilterAction
		Dim PreserveFiltersOfOtherProjects As Boolean
		Dim Prompted As Boolean
		Dim SearchIn As enumSearchOption

		Dim Text As String = Nothing

		Dim Result As DialogResult = DialogResult.Cancel
		Dim dlg As frmHideByRegEx

		Try

			' Switches to the Source tab first, since the filter is applied to the source code
			' rows.
			Tabber.SelectedIndex = CInt(enumTabNumbers.tnSource)

			dlg = New frmHideByRegEx
			Try
				' The dialog returns its choices through the ByRef arguments; they stay in locals
				' so the dialog can be disposed before filtering runs.
				Result = dlg.ShowFilterDialog(Text, Action, CaseSensitive, Prompted, SearchIn)
			Finally
				If dlg IsNot Nothing Then dlg.Dispose()
			End Try

			If Result = System.Windows.Forms.DialogResult.OK Then
				FilterInSourceCode(Text, Action, CaseSensitive, Prompted, SearchIn)
			End If

		Catch ex As Exception
			ShowErrorAndCleanUp(ex, "Unhandled error", True)
		End Try

	End Sub

	''' <summary>
	''' Shows the global translation database and reapplies the setup options only if the dialog
	''' reports a change.
	''' </summary>
	Private Sub tsmiViewGlobalDatabase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiViewGlobalDatabase.Click

		Dim dlg As frmGlobalTranslations
		Dim Changed As Boolean

		Try

			dlg = New frmGlobalTranslations

			Try
				Changed = False
				dlg.ShowGlobalDatabase(Changed)
				If Changed Then
					InitAccordingToSetupOptions()
				End If
			Finally
				If dlg IsNot Nothing Then dlg.Dispose()
			End Try

		Catch ex As Exception
			ShowErrorAndCleanUp(ex, "Unhandled error", True)
		End Try

	End Sub

	''' <summary>
	''' On OK from the remove-support dialog, closes every project and sets the project combo box
	''' back to NoProject.
	''' </summary>
	Private Sub tsmiRemoveSupportAllProjects_Click(
	ByVal sender As Object,
	ByVal e As EventArgs) _
	Handles tsmiRemoveSupportAllProjects.Click

		Dim dlg As frmRemoveSupportAllProjects

        Dim res As DialogResult

		Try
            dlg = New frmRemoveSupportAllProjects
            Try
                res = dlg.RemoveSupport(Nothing)
                If res = System.Windows.Forms.DialogResult.OK Then
                    CloseAllProjects()
                    cboProjects.SelectedItem = NoProject
                End If
            Finally
                If dlg IsNot Nothing Then dlg.Dispose()
            End Try

		Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

    End Sub


    Private Sub tsmiRemoveUnusedStringIDsAllProjects_Click(
    ByVal sender As Object,
    ByVal e As EventArgs) _
    Handles tsmiRemoveUnusedStringIDsAllProjects.Click

        ' Filled per translation store with the string IDs in use, so the dialog can work out
        ' which IDs are unused.
        Dim UsedStringIDs As Dictionary(Of ITranslationStore, UsedIDsInStore)

        Try

            UsedStringIDs = New Dictionary(Of ITranslationStore, UsedIDsInStore)
            ' Nothing is passed where a project could be given, and the dictionary is filled for
            ' the dialog below.
            ArrayOfUsedStringIDs(Nothing, UsedStringIDs)

            Using dlg As New frmUnusedStringIDs

                dlg.ShowUnusedIDs(UsedStringIDs)

            End Using

        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

    End Sub

    'sub to show global translations for all projects
    Private Sub tsmiLookInGdbAllProjects_Click(
    ByVal sender As Object,
    ByVal e As EventArgs) _
    Handles tsmiLookInGdbAllProjects.Click

        Try

            ' BulkUpdate is reset in Finally so a failing project does not leave its flags on; the
            ' exception still leaves the loop, so the remaining projects are skipped.
            For Each p As clsProject In ActiveProjects
                Try
                    p.TranslationStore.BulkUpdate = True
                    p.ProjectInfo.BulkUpdate = True
                    FindGlobalTranslations(p)
                    ' Saved while BulkUpdate is still on, before the Finally turns it off.
                    StoreDirtyResources(p, True)
                Finally
                    p.TranslationStore.BulkUpdate = False
                    p.ProjectInfo.BulkUpdate = False
                End Try
            Next

        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

    End Sub

    'sub to save all translations to the global gdb for all projects
    Private Sub tsmiSaveAllToGdbAllProjects_Click(
    ByVal sender As Object,
    ByVal e As EventArgs) _
    Handles tsmiSaveAllToGdbAllProjects.Click

        Try

            ' Unlike the other all-projects commands, no BulkUpdate flags are set around this
            ' call.
            For Each p As clsProject In ActiveProjects
                SaveAllToGlobalDB(p)
            Next

        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

    End Sub

    'sub to handle the online translators for all projects

    'handle Microsoft translator
    Private Sub tsmiMicrosoftTranslatorAllProjects_Click(
    ByVal sender As Object,
    ByVal e As EventArgs) _
    Handles tsmiMicrosoftTranslatorAllProjects.Click

        ' Builds one language list from all active projects so a single dialog can choose
        ' languages for all of them, then pushes the choice back into each project.
        Dim MergedLanguages As MyCultureInfoCollection
        Dim Result As DialogResult = DialogResult.Cancel

        Try

            MergedLanguages = New MyCultureInfoCollection

            'get all languages that are selected in any active project
            'and merge them into one collection
            For Each p As clsProject In ActiveProjects
                For Each mci As MyCultureInfo In p.Languages
                    'if the tag does not already exist, then add it
                    If Not MergedLanguages.ExistsByIetfTag(mci.IetfTag) Then
                        ' The first project listing a tag decides its initial selection. If
                        ' project A has "de" selected and project B does not, the merged "de"
                        ' starts selected.
                        Dim mci2 As MyCultureInfo = MergedLanguages.AddIetfTag(mci.IetfTag)
                        mci2.InitMicrosoftTranslatorSupport()
                        mci2.Selected = mci.Selected
                    End If
                Next
            Next

            Using dlg As New frmMicrosoftTranslator
                ' The dialog edits the Selected flags inside MergedLanguages; the projects' own
                ' collections are untouched until OK.
                Result = dlg.GetOnlineTranslationLanguages(MergedLanguages, enumOnlineTranslator.otMicrosoft)
            End Using

            If Result = System.Windows.Forms.DialogResult.OK Then

                For Each p As clsProject In ActiveProjects
                    Try
                        p.TranslationStore.BulkUpdate = True
                        p.ProjectInfo.BulkUpdate = True
                        For Each MCI As MyCultureInfo In p.Languages
                            ' Every project language was added to MergedLanguages above, so GetByIetfTag
                            ' always finds the tag here. This copies the dialog's selection back
                            ' to each project.
                            MCI.Selected = MergedLanguages.GetByIetfTag(MCI.IetfTag).Selected
                        Next
                        ' Runs with the language selection just copied into this project.
                        MicrosoftTranslator(p)
                        StoreDirtyResources(p, True)
                    Finally
                        p.TranslationStore.BulkUpdate = False
                        p.ProjectInfo.BulkUpdate = False
                    End Try
                Next

            End If

        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

    End Sub

    'handle google translator
    Private Sub tsmiGoogleTranslatorAllProjects_Click(
    ByVal sender As Object,
    ByVal e As EventArgs) _
    Handles tsmiGoogleTranslatorAllProjects.Click

        ' Same flow as the Microsoft command, with Google translator support set up on the merged
        ' languages.
        Dim MergedLanguages As MyCultureInfoCollection
        Dim Result As DialogResult = DialogResult.Cancel

        Try

            MergedLanguages = New MyCultureInfoCollection

            'get all languages that are selected in any active project
            'and merge them into one collection
            For Each p As clsProject In ActiveProjects
                For Each mci As MyCultureInfo In p.Languages
                    'if the tag does not already exist, then add it
                    If Not MergedLanguages.ExistsByIetfTag(mci.IetfTag) Then
                        Dim mci2 As MyCultureInfo = MergedLanguages.AddIetfTag(mci.IetfTag)
                        mci2.InitGoogleTranslatorSupport()
                        mci2.Selected = mci.Selected
                    End If
                Next
            Next

            ' The same dialog form serves both translators; the enum argument chooses Google here.
            Using dlg As New frmMicrosoftTranslator
                Result = dlg.GetOnlineTranslationLanguages(MergedLanguages, enumOnlineTranslator.otGoogle)
            End Using

            If Result = System.Windows.Forms.DialogResult.OK Then

                For Each p As clsProject In ActiveProjects
                    Try
                        p.TranslationStore.BulkUpdate = True
                        p.ProjectInfo.BulkUpdate = True
                        For Each MCI As MyCultureInfo In p.Languages
                            ' Every project language was added to MergedLanguages above, so the lookup always
                            ' succeeds.
                            MCI.Selected = MergedLanguages.GetByIetfTag(MCI.IetfTag).Selected
                        Next
                        ' Runs with the language selection just copied into this project, then its
                        ' changes are saved while BulkUpdate is still on.
                        GoogleTranslator(p)
                        StoreDirtyResources(p, True)
                    Finally
                        p.TranslationStore.BulkUpdate = False
                        p.ProjectInfo.BulkUpdate = False
                    End Try
                Next
            End If

        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

    End Sub

#End Region


End Class
