' Runs the tool window's menu and toolbar commands, most of them against the project held in
' MenuCommandProject, and holds two converters that rewrite source between ml_string calls and
' named resources. Most handlers open a modal form in a Using block, act only when it returns OK,
' and pass any exception to ShowErrorAndCleanUp with the "Unhandled error" caption. Long project
' operations turn BulkUpdate on for both the project's TranslationStore and its ProjectInfo, do
' their work, write dirty resources with StoreDirtyResources, and turn BulkUpdate off again in a
' Finally block. The converters open each affected source file once through a TextViewWrapper,
' edit its statements row by row, and save the project's resources and scan results at the end.
#Region "Imports statements"

Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Linq
Imports Microsoft.VisualStudio.Shell
Imports MultiLang.DataSets
Imports EnvDTE
Imports System.Threading.Thread
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports System.IO
Imports Microsoft.VisualStudio.OLE.Interop
Imports Wintellect.PowerCollections
Imports MultiLang.TreeGridViewVirtual
Imports MlRuntime
Imports TranslationServices

#End Region

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region "Member Variables"

#End Region

#Region "Properties"


#End Region

#Region "Menu Command Handlers"

    ''' <summary>
    ''' Removes support from the one project in MenuCommandProject; the dialog's RemoveSupport
    ''' result decides whether the tool window must forget the project.
    ''' </summary>
    Private Sub tsmiRemoveSupportCurrentProject_Click(sender As Object, e As EventArgs) Handles tsmiRemoveSupportCurrentProject.Click
        Try
            Using frm As New frmRemoveSupportAllProjects()
                Dim Res As DialogResult
                Res = frm.RemoveSupport(MenuCommandProject)
                ' Only on OK is the project closed and the project selector moved to NoProject; on
                ' Cancel the project stays loaded and selected.
                If Res = System.Windows.Forms.DialogResult.OK Then
                    ' Only the one project, so need to update MlProjects and ActiveProjects, 
                    ' AddInInstance and the UI
                    ProjectClose(MenuCommandProject)
                    cboProjects.SelectedItem = NoProject
                End If
            End Using
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Collects the string IDs each translation store still uses, then shows the unused ones in a
    ''' dialog.
    ''' </summary>
    Private Sub tsmiRemoveUnusedStringIDsCurrentProject_Click(sender As Object, e As EventArgs) Handles tsmiRemoveUnusedStringIDsCurrentProject.Click
        Try
            Dim AllIDsInUseByStore As Dictionary(Of ITranslationStore, UsedIDsInStore) = New Dictionary(Of ITranslationStore, UsedIDsInStore)
            ' ArrayOfUsedStringIDs fills the empty dictionary passed in, with one UsedIDsInStore
            ' entry per ITranslationStore, so the dialog receives the grouping already made.
            ArrayOfUsedStringIDs(MenuCommandProject, AllIDsInUseByStore)
            Using frm As New frmUnusedStringIDs()
                Dim Res As DialogResult = frm.ShowUnusedIDs(AllIDsInUseByStore)
            End Using
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the cleanup dialog for the project database, then repaints the three grids.
    ''' </summary>
    Private Sub tsmiCleanUpProjectDatabase_Click(sender As Object, e As EventArgs) Handles tsmiCleanUpProjectDatabase.Click
        Try
            Using frm As New frmCleanup()
                Dim Res As DialogResult = frm.ShowCleanupDialog
            End Using
            ' The three invalidations run whatever the dialog returned, so each grid repaints from
            ' data the cleanup may have changed.
            tgvControls.Invalidate()
            tgvSource.Invalidate()
            tgvResources.Invalidate()
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the global database for translations for the current project's strings and writes
    ''' what changed.
    ''' </summary>
    Private Sub tsmiLookInGdbCurrentProject_Click(sender As Object, e As EventArgs) Handles tsmiLookInGdbCurrentProject.Click
        Try
            Try
                ' BulkUpdate is turned on for both stores before the search, so the many single
                ' changes it makes run in bulk mode; the inner Finally turns it off again even if
                ' the search or the write throws, and the outer Catch then reports the error.
                MenuCommandProject.TranslationStore.BulkUpdate = True
                MenuCommandProject.ProjectInfo.BulkUpdate = True

                FindGlobalTranslations(MenuCommandProject)

                ' Dirty resources are written while bulk mode is still on, before the Finally
                ' block resets it.
                StoreDirtyResources(MenuCommandProject, True)
            Finally
                MenuCommandProject.TranslationStore.BulkUpdate = False
                MenuCommandProject.ProjectInfo.BulkUpdate = False
            End Try

        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the whole current project to SaveAllToGlobalDB; no dialog or bulk mode is set here.
    ''' </summary>
    Private Sub tsmiSaveAllToGdbCurrentProject_Click(sender As Object, e As EventArgs) Handles tsmiSaveAllToGdbCurrentProject.Click
        Try
            SaveAllToGlobalDB(MenuCommandProject)
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Asks which languages to translate online, then runs the translation with the otMicrosoft
    ''' selector.
    ''' </summary>
    Private Sub tsmiMicrosoftTranslatorCurrentProject_Click(sender As Object, e As EventArgs) Handles tsmiMicrosoftTranslatorCurrentProject.Click
        Try
            ' Res starts as Cancel, so if the dialog throws before returning, nothing is
            ' translated.
            Dim Res As DialogResult = DialogResult.Cancel
            Using frm As New frmMicrosoftTranslator()
                Res = frm.GetOnlineTranslationLanguages(MenuCommandProject.Languages, enumOnlineTranslator.otMicrosoft)
            End Using
            ' The translation and the write of dirty resources run only after OK, inside the same
            ' BulkUpdate on and off pattern as the global database lookup.
            If Res = System.Windows.Forms.DialogResult.OK Then
                Try
                    MenuCommandProject.TranslationStore.BulkUpdate = True
                    MenuCommandProject.ProjectInfo.BulkUpdate = True

                    MicrosoftTranslator(MenuCommandProject)

                    StoreDirtyResources(MenuCommandProject, True)
                Finally
                    MenuCommandProject.TranslationStore.BulkUpdate = False
                    MenuCommandProject.ProjectInfo.BulkUpdate = False
                End Try
            End If

        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same frmMicrosoftTranslator dialog as the handler above; only the otGoogle selector
    ''' passed to GetOnlineTranslationLanguages and the GoogleTranslator call differ.
    ''' </summary>
    Private Sub tsmiGoogleTranslatorCurrentProject_Click(sender As Object, e As EventArgs) Handles tsmiGoogleTranslatorCurrentProject.Click
        Try
            Dim Res As DialogResult = DialogResult.Cancel
            Using frm As New frmMicrosoftTranslator()
                Res = frm.GetOnlineTranslationLanguages(MenuCommandProject.Languages, enumOnlineTranslator.otGoogle)
            End Using
            If Res = System.Windows.Forms.DialogResult.OK Then
                Try
                    MenuCommandProject.TranslationStore.BulkUpdate = True
                    MenuCommandProject.ProjectInfo.BulkUpdate = True

                    GoogleTranslator(MenuCommandProject)

                    StoreDirtyResources(MenuCommandProject, True)
                Finally
                    MenuCommandProject.TranslationStore.BulkUpdate = False
                    MenuCommandProject.ProjectInfo.BulkUpdate = False
                End Try
            End If

        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Imports localization from an existing project, then rescans the source and shows the Source
    ''' tab.
    ''' </summary>
    Private Sub tsmiImportExistingLocalization_Click(sender As Object, e As EventArgs) Handles tsmiImportExistingLocalization.Click
        Try
            ' LanguageAdded is passed to ShowImportLocalization and read after the dialog closes,
            ' to tell whether the import added a language.
            Dim LanguageAdded As Boolean = False
            Dim Res As DialogResult
            Using frm As New frmImportLocalization()
                Res = frm.ShowImportLocalization(MenuCommandProject, LanguageAdded)
            End Using
            If Res = DialogResult.OK Then
                Log("Reinitialising after ImportExistingLocalization()")
                ' The full reinitialisation runs only when a language was added; a source scan
                ' follows on every OK, because imported strings change what the source tab must
                ' show.
                If LanguageAdded Then ReinitAfterAddingLanguage(MenuCommandProject, True)
                SourceScanOnly(MenuCommandProject)
                Me.Tabber.SelectedIndex = CInt(enumTabNumbers.tnSource)
            End If
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Test command: after the user confirms, regenerates the SupportedCultures list for the
    ''' current project; Cancel does nothing.
    ''' </summary>
    Private Sub tsmiUpdateSupportedCultures_Click(sender As Object, e As EventArgs) Handles tsmiUpdateSupportedCultures.Click
        Try

            Dim Res As DialogResult = clsMessage.ShowMessage( _
            "This is a test function, which will update the definitions of SupportedCultures" & _
            " and RootNamespace in the MlString module." & vbCrLf & _
            "These updates are performed automatically when you add or remove a language," & _
            " so there should be no need to use this function.",
            MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            If Res = System.Windows.Forms.DialogResult.OK Then
                MenuCommandProject.GenerateSupportedCulturesList()
            End If

        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiHelp_Click(sender As System.Object, e As System.EventArgs) Handles tsmiHelp.Click
        Try
            ' Opens the add-in help file at the introduction topic, with the tool window as the
            ' owner.
            System.Windows.Forms.Help.ShowHelp(Me, AddInSettings.HelpFileName, "Introducing_the_Multi-Language_Add-In_for_VisualStudio.NET.htm")
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAbout.Click
        Try
            Using frm As New frmAbout()
                frm.ShowAboutBox()
            End Using
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiChangeLanguage_Click(sender As Object, e As EventArgs) Handles tsmiChangeLanguage.Click
        Try
            Using frm As New SelectLanguage()
                frm.LoadSettingsAndShow(True)
            End Using
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the MultiLang\Tutorials folder under the shared Common Documents folder.
    ''' </summary>
    Private Sub tsmiTutorialsDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTutorialsDirectory.Click
        Try
            Dim strDocPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
            Dim strTutorialsDir As String = strDocPath & "\MultiLang\Tutorials"

            Dim Process As New System.Diagnostics.Process
            Process.StartInfo.FileName = strTutorialsDir
            ' With UseShellExecute set, the shell opens the folder path itself in the file
            ' browser, so no program name is needed.
            Process.StartInfo.UseShellExecute = True
            Process.Start()

        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the MultiLang\Log folder under Common Documents in the shell, creating it first.
    ''' </summary>
    Private Sub tsmiOpenLogDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOpenLogDirectory.Click
        Try
            Dim strDocPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
            Dim strLogDir As String = strDocPath & "\MultiLang\Log"

            ' Ensure that LogDir exists
            System.IO.Directory.CreateDirectory(strLogDir)

            Dim Process As New System.Diagnostics.Process
            Process.StartInfo.FileName = strLogDir
            Process.StartInfo.UseShellExecute = True
            Process.Start()

        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the current log file, named by LogName, with whatever program the shell associates
    ''' with it.
    ''' </summary>
    Private Sub tsmiOpenLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOpenLogFile.Click
        Try
            Dim Process As New System.Diagnostics.Process
            Process.StartInfo.FileName = LogName
            Process.StartInfo.UseShellExecute = True
            Process.Start()

        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the product web site in the default browser through the shell.
    ''' </summary>
    Private Sub tsmiVisitSolritecCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiVisitSolritecCom.Click
        Try
            Dim Process As New System.Diagnostics.Process
            Process.StartInfo.FileName = "http://www.solritec.com"
            Process.StartInfo.UseShellExecute = True
            Process.Start()

        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' A mailto URI started through the shell opens the default mail client with the recipient and
    ''' subject filled in.
    ''' </summary>
    Private Sub tsmiSendFeedback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSendFeedback.Click
        Try
            Dim Process As New System.Diagnostics.Process
            Process.StartInfo.FileName = "MailTo:ixsafen@solritec.com?Subject=Feedback about the Multi-Language Add-In for Visual Studio .NET"
            Process.StartInfo.UseShellExecute = True
            Process.Start()

        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a mail with the current log file attached and a set recipient, subject and body, then
    ''' shows it so the user can edit it before sending.
    ''' </summary>
    Private Sub tsmiSendFeedbackWithLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSendFeedbackWithLogFile.Click
        Try
            Dim Attach As MAPI = New MAPI()
            Attach.AddAttachment(LogName)
            Attach.AddRecipientTo("ixsafen@solritec.com")
            Attach.SendMailPopup("Feedback about the Multi-Language Add-In for Visual Studio .NET", _
                                 "Add your questions here. The log file is attached.")
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns every active project's designers to the neutral (invariant culture) language;
    ''' projects with AlternativeSupport are handled in memory, and all others through queued
    ''' designer actions.
    ''' </summary>
    Private Sub tsbBackToNeutral_Click(sender As Object, e As EventArgs) Handles tsbBackToNeutral.Click
        Try
            For Each MLProject As clsProject In ActiveProjects
                If MLProject.AlternativeSupport Then
                    For Each foc As clsFormOrControl In MLProject.FormsAndControls.WithDesigner
                        ' Only forms whose CurrentLanguage is set and is not the invariant culture
                        ' are reset; a form with no language set is skipped.
                        If Not foc.CurrentLanguage Is Nothing AndAlso Not foc.CurrentLanguage.CultureInfo.Equals(CultureInfo.InvariantCulture) Then
                            ' CopyInfo is shared state that DoCopyOperation reads, so every field
                            ' is set again for each form before the call: component scope for this
                            ' form, current text copied into the preview, controls only.
                            CopyInfo.Scope1 = enumCopyScope.csComponent
                            CopyInfo.ComponentName = foc.InternalName
                            CopyInfo.MLProject = foc.MLProject
                            CopyInfo.SourceSelect = enumCopySelect.ctCurrentText
                            CopyInfo.DestSelect = enumCopySelect.ctCopyToPreview
                            CopyInfo.Scope2 = enumSearchMode.smControls
                            DoCopyOperation()
                            ' Clearing CurrentLanguage afterwards marks the form as back on the
                            ' neutral language, so a later pass skips it.
                            foc.CurrentLanguage = Nothing
                        End If
                    Next
                    ' Selects the invariant entry in the language combo; bInternalUpdate is True
                    ' only around that assignment, and the loop stops at the first match.
                    For Each mci As MyCultureInfo In Me.cboLangauges.Items
                        If mci.CultureInfo.Equals(CultureInfo.InvariantCulture) Then
                            bInternalUpdate = True
                            Me.cboLangauges.SelectedItem = mci
                            bInternalUpdate = False
                            Exit For
                        End If
                    Next
                    Try
                        ' If the active form's document shows an HTMLWindow, switches it back to
                        ' the designer view; any error reading the active window is ignored.
                        If TypeOf (ActiveFoc.MainPit.Document.ActiveWindow.Object) Is HTMLWindow Then
                            oDTE.ExecuteCommand("View.ViewDesigner", "")
                        End If
                    Catch ex As Exception
                    End Try
                Else
                    ' The filter AllExceptResX leaves out ResX items, so only the other project
                    ' items get designer actions.
                    Dim Items As New clsProjectItemArray(MLProject.Project, clsProjectItemArray.enumFilter.AllExceptResX)
                    ' Each project item queues four actions: open the designer, set the neutral
                    ' language, close it with its changes saved, and advance progress. The progress bar therefore
                    ' spans Items.Count steps.
                    ActionList = New clsActionList()
                    EnableUserInterface(False, True)
                    ShowProgressBar()
                    InitProgressBar(Items.Count, ml_string(355, "Setting all designers back to default language"))
                    For Each pitm As ProjectItem In Items
                        ActionList.AddNewPitAction(enumActionType.OpenDesigner, pitm)
                        ActionList.AddNewLanguageAction(enumActionType.SetCultureInfo, Nothing)
                        ActionList.AddNewAction(enumActionType.CloseDesigner)
                        ActionList.AddNewAction(enumActionType.DoneFormOrControl)
                    Next
                    ' Starts the queued actions; user interface and progress bar were set up
                    ' first, so they are in place before the first action runs.
                    DoNextAction()
                End If
            Next
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

#End Region

#Region "Overrides"
    ''' <summary>
    ''' Removes the handler from the shared MlRuntime.LanguageChanged event, because a handler left
    ''' attached would keep this control reachable and keep calling it after disposal.
    ''' </summary>
    Private Sub ctlToolWindow_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf LanguageChangedHandler
    End Sub

#End Region

#Region "Tool Window Methods"

    ''' <summary>
    ''' Only the grid on the newly selected tab takes its Enabled state from mUIEnabled; other tab
    ''' indexes change nothing.
    ''' </summary>
    Private Sub Tabber_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Tabber.SelectedIndexChanged
        Select Case Tabber.SelectedIndex
            Case enumTabNumbers.tnControls
                Me.tgvControls.Enabled = mUIEnabled
            Case enumTabNumbers.tnSource
                Me.tgvSource.Enabled = mUIEnabled
            Case enumTabNumbers.tnResources
                Me.tgvResources.Enabled = mUIEnabled
            Case Else
                ' do nothing
        End Select
    End Sub

#End Region

#Region "One-off Methods"

    ''' <summary>
    '''   Converts all <c>ml_string</c>s into named resources.
    ''' </summary>
    ''' <param name="MLProject"></param>
    ''' <remarks></remarks>
    Private Sub ConvertToNamedResources(ByVal MLProject As clsProject)
        ' Finds the ml_string nodes and collects, in order of first appearance, the distinct
        ' source files of translatable nodes in this project, so each file is opened once.
        Dim rows As List(Of clsLanguageGridRow) = GetMlStringNodes(MLProject)
        Dim cfs As OrderedSet(Of String) = New OrderedSet(Of String)
        For Each row As clsLanguageGridRow In rows
            If IsTranslatable(row.NodeType) AndAlso row.MLProject Is MLProject Then cfs.Add(row.ComponentName)
        Next
        ' The node count is every row returned, and the file count is the distinct files; for
        ' example, 5 rows spread over 2 files log "5 node(s) in 2 source file(s)".
        Log(String.Format("Replacing ml_string with named resources for {0} node(s) in {1} source file(s)", rows.Count, cfs.Count))

        For Each ComponentName As String In cfs
            ' A component whose file is not found is skipped without a log entry.
            Dim cf As clsFile = MLProject.FormsAndControls.Files.FindByInternalName(ComponentName)
            If cf IsNot Nothing Then
                Dim pit As ProjectItem = cf.Pit
                Log(String.Format("Processing {0}", ComponentName))
                Dim p As clsSourceParser = New clsSourceParser(cf.ProgLang, cf.MLProject.MlHideCommentString)
                Using ptv As TextViewWrapper = New TextViewWrapper(pit, False)
                    ' A file whose text view has no start point is logged and left unchanged.
                    If ptv.StartTextPoint Is Nothing Then
                        Log("Skipping nodes in {0}, because StartPoint=NULL", cf.InternalName)
                    Else
                        ' Rows are corrected against the open, still unedited text before any
                        ' insert, so the statement positions used below match the file.
                        LineNumberCorrectMultiple(rows, MLProject, ComponentName, ptv, cf, True, Nothing)
                        ' Rows are walked from last to first; if they are in source order, each
                        ' insert then happens after every row still to come, so their recorded
                        ' positions stay valid.
                        For i As Integer = rows.Count - 1 To 0 Step -1
                            Dim row As clsLanguageGridRow = rows(i)
                            If IsSourceCode(row.NodeType) AndAlso row.MLProject Is MLProject AndAlso row.ComponentName = ComponentName Then
                                Dim StId As Integer = row.StringId
                                Dim NInfo As SourceNodeInfo = DirectCast(row.AssociatedObject, SourceNodeInfo)
                                Dim FullName As String = Nothing
                                row.NodeType = enumNodeType.ntNamedResourceEnabled
                                ' Each statement is parsed again from its own start and end, and
                                ' the string at NInfo.IndexOnLine is replaced with the
                                ' named-resource expression built from the resource name.
                                Dim cbuf As MyCodeBuffer = New MyCodeBuffer(ptv, NInfo.StartOfStatement, NInfo.EndOfStatement)
                                p.Parse(cbuf, MLProject, cf, False, Nothing)
                                ' GetOrFabricateResourceName returns through FullName the resource
                                ' name for this string ID, and that same name is stored on the row
                                ' and in the scan cache.
                                MLProject.GetOrFabricateResourceName(StId, row.OriginalText, FullName)
                                Dim ReplacementString As String = MLProject.OuterTestForNamedResources(FullName)
                                row.FullName = FullName
                                p.Item(NInfo.IndexOnLine).QuickInsertOuterString(ReplacementString, ptv)
                                If AddInSettings.CacheAdditionalInformation = True Then
                                    ' Update the SourceScanResults
                                    Dim ssr As SourceScanResultsCache.SourceScanResultsRow = MLProject.FindBySourceScanID(NInfo.SourceScanID)
                                    ' The cached scan result is updated only when
                                    ' CacheAdditionalInformation is on.
                                    ssr.NamedResource = FullName
                                End If
                            End If
                        Next
                        ' Each file is saved once after all its rows are edited, then resources
                        ' and scan results are saved once for the whole project.
                        ptv.SaveConditional()
                    End If
                End Using
            End If
        Next
        StoreDirtyResources(MLProject, True)
        MLProject.SaveSourceScanResults()
    End Sub

    ''' <summary>
    '''   Converts all named resources into <c>ml_string</c>s.
    ''' </summary>
    ''' <param name="MLProject"></param>
    ''' <remarks></remarks>
    Private Sub ConvertToMlString(ByVal MLProject As clsProject)
        ' Reverse of ConvertToNamedResources: collects distinct source files and distinct resource
        ' full names, then rewrites each statement as an ml_string call.
        Dim rows As List(Of clsLanguageGridRow) = GetNamedResourceNodes(MLProject)
        Dim cfs As OrderedSet(Of String) = New OrderedSet(Of String)
        ' A Set keeps each resource name once, so each is deleted once even if several rows share
        ' it.
        Dim resources As [Set](Of String) = New [Set](Of String)
        For Each row As clsLanguageGridRow In rows
            If IsTranslatable(row.NodeType) AndAlso row.MLProject Is MLProject Then
                cfs.Add(row.ComponentName)
                resources.Add(row.FullName)
            End If
        Next
        Log(String.Format("Replacing named resources with ml_string for {0} node(s) in {1} source file(s)", rows.Count, cfs.Count))

        For Each ComponentName As String In cfs
            Dim cf As clsFile = MLProject.FormsAndControls.Files.FindByInternalName(ComponentName)
            If cf IsNot Nothing Then
                Dim pit As ProjectItem = cf.Pit
                Log(String.Format("Processing {0}", ComponentName))
                Dim p As clsSourceParser = New clsSourceParser(cf.ProgLang, cf.MLProject.MlHideCommentString)
                Using ptv As TextViewWrapper = New TextViewWrapper(pit, False)
                    If ptv.StartTextPoint Is Nothing Then
                        Log("Skipping nodes in {0}, because StartPoint=NULL", cf.InternalName)
                    Else
                        ' Positions are corrected before editing, and rows are walked from the
                        ' end, as in ConvertToNamedResources.
                        LineNumberCorrectMultiple(rows, MLProject, ComponentName, ptv, cf, True, Nothing)
                        For i As Integer = rows.Count - 1 To 0 Step -1
                            Dim row As clsLanguageGridRow = rows(i)
                            If IsSourceCode(row.NodeType) AndAlso row.MLProject Is MLProject AndAlso row.ComponentName = ComponentName Then
                                Dim StId As Integer = row.StringId
                                Dim NInfo As SourceNodeInfo = DirectCast(row.AssociatedObject, SourceNodeInfo)
                                Dim FullName As String = Nothing
                                row.NodeType = enumNodeType.ntSourceCodeStringEnabled
                                Dim cbuf As MyCodeBuffer = New MyCodeBuffer(ptv, NInfo.StartOfStatement, NInfo.EndOfStatement)
                                p.Parse(cbuf, MLProject, cf, False, Nothing)
                                Dim sstr As SubStringInfo = p.Item(NInfo.IndexOnLine)
                                ' A string that contains a line break is marked verbatim on both
                                ' the row and the parsed substring before the ml_string call with
                                ' the row's string ID is inserted.
                                row.IsVerbatim = row.ContainsLineBreak
                                sstr.IsVerbatim = row.ContainsLineBreak
                                sstr.QuickInsertMlString(StId, ptv, cf.ProgLang)
                                If AddInSettings.CacheAdditionalInformation = True Then
                                    ' Update the SourceScanResults
                                    Dim ssr As SourceScanResultsCache.SourceScanResultsRow = MLProject.FindBySourceScanID(NInfo.SourceScanID)
                                    ' Clears the named resource in the cached scan result so the
                                    ' cache no longer links this node to a resource.
                                    ssr.SetNamedResourceNull()
                                End If
                            End If
                        Next
                        ptv.SaveConditional()
                    End If
                End Using
            End If
        Next

        ' OK.  Now we need to delete all the named resources.
        Dim ResourcesNode As clsLanguageGridRow = FindComponentNodeInResourcesTree(MLProject, MLProject.FileForNamedResources)
        ' The file that holds the named resources is looked up both as a Resources tree node and
        ' as a form or control, and either may be missing.
        Dim foc As clsFormOrControl = MLProject.FormsAndControls.FindByInternalName(MLProject.FileForNamedResources)

        For Each resource As String In resources
            ' The full name is split on DelimiterDot and its last piece is the short name; a name
            ' in three pieces gives UB = 2 and keeps the third piece.
            Dim sts() As String = resource.Split(DelimiterDot)
            Dim UB As Integer = sts.GetUpperBound(0)
            Dim ShortName As String = sts(UB)
            ' Each resource is removed from the form, from the project properties and from the
            ' Resources tree; the first and last steps are skipped when their target was not
            ' found.
            If foc IsNot Nothing Then foc.DeleteResource(ShortName)
            MLProject.ProjectInfo.RemoveSingleProperty(MLProject.FileForNamedResources, resource)
            If ResourcesNode IsNot Nothing Then
                Dim RowX As clsLanguageGridRow = FindNodeWithFullName(ResourcesNode.Nodes, resource)
                If RowX IsNot Nothing Then ResourcesNode.Nodes.Remove(RowX)
            End If
        Next
        ' Properties are saved once after all removals rather than once per resource.
        MLProject.ProjectInfo.SaveProperties()

        StoreDirtyResources(MLProject, True)
        MLProject.SaveSourceScanResults()
    End Sub

#End Region

#Region "Test Command"
    Private Sub tsbTestCommand_Click(sender As Object, e As EventArgs) Handles tsbTestCommand.Click
    End Sub
#End Region

End Class
