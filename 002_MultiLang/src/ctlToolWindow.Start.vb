Imports EnvDTE
Imports EnvDTE80
Imports Microsoft.VisualStudio
Imports Microsoft.VisualStudio.CommandBars
Imports System.ComponentModel
Imports System.Globalization
Imports TreeGridViewVirtual

''' <summary>
''' Start and end of the tool window: what it takes from Visual Studio and the add-in settings when
''' Connect creates it, and gives back when Connect closes it; the project selection and the
''' window-wide helpers that go with them.
''' </summary>
Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    ''' <summary>The global database settings the open connection (gdb) was made with.</summary>
    Private mGdbSettings As String

#Region "Start and end"

    ''' <summary>
    ''' Called by Connect once the tool window exists: output pane, IDE events, grids and progress
    ''' bar for the modules, settings, global database, translator tests and the projects of a
    ''' solution that is already open.
    ''' </summary>
    Friend Sub InitAddInWindow()
        Const PaneName As String = "Multi-Language Add-In"
        Dim Panes As OutputWindowPanes = oDte2.ToolWindows.OutputWindow.OutputWindowPanes
        oOutputPane = Nothing
        For Each Pane As OutputWindowPane In Panes
            If Pane.Name = PaneName Then oOutputPane = Pane
        Next
        If oOutputPane Is Nothing Then oOutputPane = Panes.Add(PaneName)

        tgvControlsGlobal = tgvControls
        tgvSourceGlobal = tgvSource
        tgvResourcesGlobal = tgvResources
        spProgressGlobal = spProgress

        ' The fields keep the event objects alive; their handlers are joined by Handles clauses.
        SolutionEv = oDte.Events.SolutionEvents
        ProjectItemsEv = CType(oDte2.Events, Events2).ProjectItemsEvents
        WindowEv = oDte.Events.WindowEvents(Nothing)
        BuildEv = oDte.Events.BuildEvents
        CodeModelEv = CType(oDte2.Events, Events2).CodeModelEvents(Nothing)
        InitCommandEvents()
        GotoLineEv = AddLineCommand("Code Window", GotoLineControl)
        HtmlLineEv = AddLineCommand("HTML Context", HtmlLineControl)
        HtmlCodeLineEv = AddLineCommand("ASPX Code Context", HtmlCodeLineControl)
        HtmlVBCodeLineEv = AddLineCommand("ASPX VB Code Context", HtmlVbCodeLineControl)
        XamlEditorLineEv = AddLineCommand("XAML Editor", XamlEditorLineControl)

        ' With no project open the toolbar starts disabled.
        ProjectClose(Nothing)
        ShowProjectsList()
        ctlToolWindow_Resize(Me, EventArgs.Empty)
        InitAccordingToSetupOptions()
        StartTranslatorTests()

        ' Visual Studio raises Opened only for a solution opened after the add-in was loaded.
        SolutionEv_Opened()
    End Sub

    ''' <summary>
    ''' Called by Connect before the window is disposed: the projects are closed (their stores
    ''' written), the IDE events and menu entries, the global database and the global references
    ''' are given back.
    ''' </summary>
    Friend Sub TermAddInWindow()
        WatchdogTimer.Enabled = False
        CloseAllProjects()

        SolutionEv = Nothing
        ProjectItemsEv = Nothing
        WindowEv = Nothing
        BuildEv = Nothing
        CodeModelEv = Nothing
        F3Ev = Nothing
        EscapeEv = Nothing
        OptionsEv = Nothing
        GotoLineEv = Nothing
        HtmlLineEv = Nothing
        HtmlCodeLineEv = Nothing
        HtmlVBCodeLineEv = Nothing
        XamlEditorLineEv = Nothing
        For Each Ctl As CommandBarControl In New CommandBarControl() {GotoLineControl, HtmlLineControl, HtmlCodeLineControl, HtmlVbCodeLineControl, XamlEditorLineControl}
            If Ctl IsNot Nothing Then Ctl.Delete()
        Next
        GotoLineControl = Nothing
        HtmlLineControl = Nothing
        HtmlCodeLineControl = Nothing
        HtmlVbCodeLineControl = Nothing
        XamlEditorLineControl = Nothing

        If gdb IsNot Nothing Then gdb.Close()
        gdb = Nothing
        mGdbSettings = Nothing

        tgvControlsGlobal = Nothing
        tgvSourceGlobal = Nothing
        tgvResourcesGlobal = Nothing
        spProgressGlobal = Nothing
        oOutputPane = Nothing
    End Sub

    ''' <summary>
    ''' F3 (find next), Escape (cancel) and Tools.Options reach a tool window only as commands of
    ''' Visual Studio.
    ''' </summary>
    Private Sub InitCommandEvents()
        Dim Std97 As String = VSConstants.GUID_VSStandardCommandSet97.ToString("B")
        F3Ev = oDte.Events.CommandEvents(Std97, VSConstants.VSStd97CmdID.FindNext)
        ' 103 is VSStd2KCmdID.CANCEL (Escape in an editor); the enum also has Cancel, which VB cannot tell apart.
        EscapeEv = oDte.Events.CommandEvents(VSConstants.VSStd2K.ToString("B"), 103)
        OptionsEv = oDte.Events.CommandEvents(Std97, VSConstants.VSStd97CmdID.ToolsOptions)
    End Sub

    ''' <summary>
    ''' Adds "go to string" to the context menu of an editor and returns the events of the new
    ''' entry. A host without that menu gets no entry (Nothing).
    ''' </summary>
    Private Function AddLineCommand(ByVal BarName As String, ByRef Control As CommandBarControl) As EnvDTE.CommandBarEvents
        Dim Bar As CommandBar
        Try
            Bar = CType(oDte.CommandBars, CommandBars).Item(BarName)
        Catch ex As ArgumentException
            Log("No command bar {0}", BarName)
            Return Nothing
        End Try
        Control = Bar.Controls.Add(MsoControlType.msoControlButton, Temporary:=True)
        Control.Caption = ml_string(2509, "Go to string in the Multi-Language window")
        Control.BeginGroup = True
        Dim Picture As stdole.IPictureDisp = getImage(Icon.FromHandle(My.Resources.Resources.GotoLine.GetHicon()))
        If Picture IsNot Nothing Then CType(Control, CommandBarButton).Picture = Picture
        Return oDte.Events.CommandBarEvents(Control)
    End Function

#End Region

#Region "Settings"

    ''' <summary>
    ''' Applies the add-in settings to the window; called at start and after the settings or the
    ''' global database were changed.
    ''' </summary>
    Private Sub InitAccordingToSetupOptions()
        SetColoursForConfiguration()
        For Each Grid As TreeGridView In New TreeGridView() {tgvControls, tgvSource, tgvResources}
            With Grid.DefaultCellStyle
                .ForeColor = AddInSettings.PlainTextForeground
                .BackColor = AddInSettings.PlainTextBackground
                .SelectionForeColor = AddInSettings.SelectedTextForeground
                .SelectionBackColor = AddInSettings.SelectedTextBackground
            End With
            Grid.BackgroundColor = AddInSettings.PlainTextBackground
            If Not tsbColumnSizeMode.Checked Then Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Next
        EnableDisableWordWrap()

        ' The comment column follows ShowCommentColumn and CommentInLastColumn.
        InitLanguageColumns(Nothing)
        ShowOrHideResourceTab()

        ' At start and after a change of the connection settings the global database is opened
        ' (anew); otherwise it stays as it is.
        If GlobalDbSettings() <> mGdbSettings Then
            If gdb IsNot Nothing Then gdb.Close()
            gdb = Nothing
            OpenGlobalDatabaseConnection()
            mGdbSettings = GlobalDbSettings()
            ' The open projects' languages get their ids in the database now open.
            For Each mci As MyCultureInfo In LanguagesOfActiveProjects()
                mci.AddSpecificAndNeutralToGDB()
            Next
        End If

        InvalidateGrids()
    End Sub

    Private Function GlobalDbSettings() As String
        Return String.Join("|", CInt(AddInSettings.GlobalDBConnectionMode), AddInSettings.GlobalDBAccessFileName, AddInSettings.GlobalDBConnectString, AddInSettings.GlobalDBSQLCompactFileName)
    End Function

    ''' <summary>
    ''' The colour properties hold the colours in use. Only custom colours are the user's (and
    ''' saved); otherwise they are the defaults, or for text-editor colours the plain and selected
    ''' text of the Visual Studio text editor.
    ''' </summary>
    Private Sub SetColoursForConfiguration()
        If AddInSettings.ColourConfig = clsAddInSettings.enumColourConfig.UseCustomColours Then Return
        With AddInSettings
            .PlainTextForeground = SystemColors.WindowText
            .PlainTextBackground = SystemColors.Window
            .SelectedTextForeground = SystemColors.HighlightText
            .SelectedTextBackground = SystemColors.Highlight
            .FallbackForeground = Color.DarkGray
            .FallbackBackground = SystemColors.Window
            .NotSelectedForeground = Color.DarkGray
            .NotSelectedBackground = Color.LightGray
            If .ColourConfig = clsAddInSettings.enumColourConfig.UseTextEditorColours Then
                Try
                    Dim Items As FontsAndColorsItems = oDte.Properties("FontsAndColors", "TextEditor").Item("FontsAndColorsItems").Object
                    .PlainTextForeground = ColorTranslator.FromOle(CInt(Items.Item("Plain Text").Foreground))
                    .PlainTextBackground = ColorTranslator.FromOle(CInt(Items.Item("Plain Text").Background))
                    .SelectedTextForeground = ColorTranslator.FromOle(CInt(Items.Item("Selected Text").Foreground))
                    .SelectedTextBackground = ColorTranslator.FromOle(CInt(Items.Item("Selected Text").Background))
                    .FallbackBackground = .PlainTextBackground
                Catch ex As Exception
                    Log("Text editor colours not available ({0}): default colours are used", ex.Message)
                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds ActiveLanguages from the active projects (original languages first), the language
    ''' and comment columns of the three grids after the four fixed columns, and the language list
    ''' of the designer. ShowLanguage (a newly added language) gets its column shown.
    ''' </summary>
    Private Sub InitLanguageColumns(ByVal ShowLanguage As MyCultureInfo)
        ActiveLanguages.Clear()
        For Each MLProject As clsProject In ActiveProjects
            If MLProject.OriginalLanguage IsNot Nothing AndAlso Not ActiveLanguages.ExistsByIetfTag(MLProject.OriginalIetfTag) Then ActiveLanguages.Add(MLProject.OriginalLanguage)
        Next
        For Each MLProject As clsProject In ActiveProjects
            For Each mci As MyCultureInfo In MLProject.Languages
                If Not ActiveLanguages.ExistsByIetfTag(mci.IetfTag) Then ActiveLanguages.Add(mci)
            Next
        Next
        If ShowLanguage IsNot Nothing Then
            Dim mci As MyCultureInfo = ActiveLanguages.GetByIetfTag(ShowLanguage.IetfTag)
            If mci IsNot Nothing Then mci.ColumnVisible = True
        End If

        For Each Grid As TreeGridView In New TreeGridView() {tgvControls, tgvSource, tgvResources}
            For i As Integer = Grid.Columns.Count - 1 To 0 Step -1
                If TypeOf Grid.Columns(i) Is clsDgvLanguageTextColumn OrElse TypeOf Grid.Columns(i) Is clsDgvCommentColumn Then Grid.Columns.RemoveAt(i)
            Next
            For Each mci As MyCultureInfo In ActiveLanguages
                Dim Column As New clsDgvLanguageTextColumn
                Column.Name = "colLanguage_" & mci.IetfTag
                Column.HeaderText = mci.ToString
                Column.LanguageName = mci.VisibleName
                Column.LanguageIetfTag = mci.IetfTag
                Column.Font = mci.Font
                Column.Visible = mci.ColumnVisible
                Column.SortMode = DataGridViewColumnSortMode.NotSortable
                Grid.Columns.Add(Column)
            Next
            If AddInSettings.ShowCommentColumn AndAlso ActiveLanguages.Count > 0 Then
                Dim Comment As New clsDgvCommentColumn
                Comment.Name = "colComment"
                Comment.HeaderText = ml_string(1103, "Comment")
                Comment.SortMode = DataGridViewColumnSortMode.NotSortable
                If AddInSettings.CommentInLastColumn = clsAddInSettings.LeftOrRight.Right Then
                    Grid.Columns.Add(Comment)
                Else
                    Grid.Columns.Insert(4, Comment)
                End If
            End If
            ' With free column sizing, new columns get the width the size button gives them.
            If tsbColumnSizeMode.Checked Then
                For i As Integer = 4 To Grid.ColumnCount - 1
                    Grid.Columns(i).Width = 200
                Next
            End If
        Next

        ' The designer's languages: (Default) and every language that is not an original one.
        bInternalUpdate = True
        cboLangauges.Items.Clear()
        cboLangauges.Items.Add(New MyCultureInfo(CultureInfo.InvariantCulture))
        For Each mci As MyCultureInfo In ActiveLanguages
            If Not ActiveProjects.Any(Function(p) p.IsOriginalLanguage(mci)) Then cboLangauges.Items.Add(mci)
        Next
        bInternalUpdate = False
    End Sub

    ''' <summary>
    ''' The Resources tab holds .resx resources, so it is shown while a .NET project is active.
    ''' </summary>
    Private Sub ShowOrHideResourceTab()
        Dim Show As Boolean = ActiveProjects.Any(Function(p) p.ManagedCode)
        If Show AndAlso Not Tabber.TabPages.Contains(tpAdditionalResources) Then
            Tabber.TabPages.Add(tpAdditionalResources)
        ElseIf Not Show AndAlso Tabber.TabPages.Contains(tpAdditionalResources) Then
            Tabber.TabPages.Remove(tpAdditionalResources)
        End If
    End Sub

    ''' <summary>
    ''' After a language was added to MLProject: columns and language list anew, the new column
    ''' shown, and (UpdateSupportedCultures) the culture list of its MlString module rewritten.
    ''' </summary>
    Private Sub ReinitAfterAddingLanguage(ByVal MLProject As clsProject, ByVal UpdateSupportedCultures As Boolean)
        Dim NewLanguage As MyCultureInfo = MLProject.Languages.FirstOrDefault(Function(mci) Not ActiveLanguages.ExistsByIetfTag(mci.IetfTag))
        InitLanguageColumns(NewLanguage)
        If UpdateSupportedCultures Then MLProject.GenerateSupportedCulturesList()
        InvalidateGrids()
    End Sub

#End Region

#Region "Project selection"

    ''' <summary>
    ''' Lets the user choose one of the solution's projects; choosing it in the project list opens
    ''' it (cboProjects_SelectedIndexChanged).
    ''' </summary>
    Private Sub ShowSelectProjectDialog()
        Dim Projects As New List(Of clsProject)
        For Each Item As Object In cboProjects.Items
            If TypeOf Item Is clsProject Then Projects.Add(DirectCast(Item, clsProject))
        Next
        Dim Selected As clsProject = Nothing
        Using Dlg As New frmSelectProject
            If Dlg.ShowSelectProjectDialog(Projects, Selected) = DialogResult.OK AndAlso Selected IsNot Nothing Then
                cboProjects.SelectedItem = Selected
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The project item of the active document and its active project; without one, the project of
    ''' the current grid row, or the only active project. Both are Nothing when none is found.
    ''' </summary>
    Private Sub GetCurrentProjectItemAndProject(ByRef Pit As ProjectItem, ByRef MLProject As clsProject)
        Pit = Nothing
        MLProject = Nothing
        Try
            If oDte.ActiveDocument IsNot Nothing Then Pit = oDte.ActiveDocument.ProjectItem
        Catch ex As Exception
            Pit = Nothing
        End Try
        Dim Proj As Project = ContainingProjectOrNothing(Pit)
        If Proj IsNot Nothing Then MLProject = ActiveProjects.FirstOrDefault(Function(p) p.Project Is Proj)
        If MLProject Is Nothing Then
            Pit = Nothing
            Dim Grid As TreeGridView = Nothing
            Select Case Tabber.SelectedIndex
                Case enumTabNumbers.tnControls : Grid = tgvControls
                Case enumTabNumbers.tnSource : Grid = tgvSource
                Case enumTabNumbers.tnResources : Grid = tgvResources
            End Select
            If Grid IsNot Nothing AndAlso Grid.CurrentCell IsNot Nothing Then
                Dim Row As clsLanguageGridRow = TryCast(GetVirtualNode(Grid, Grid.CurrentCell.RowIndex), clsLanguageGridRow)
                If Row IsNot Nothing Then MLProject = Row.MLProject
            End If
        End If
        If MLProject Is Nothing AndAlso ActiveProjects.Count = 1 Then MLProject = ActiveProjects(0)
    End Sub

#End Region

#Region "Window-wide helpers"

    ''' <summary>
    ''' Reports an exception (frmError, which also logs it). CleanUp ends what was running: the
    ''' watchdog, the progress bar in place of the project list, the disabled user interface.
    ''' </summary>
    Private Sub ShowErrorAndCleanUp(ByVal ex As Exception, ByVal Info As String, ByVal CleanUp As Boolean)
        If CleanUp Then
            WatchdogTimer.Enabled = False
            bInternalUpdate = False
            Cursor.Current = Cursors.Default
            ShowProjectsList()
            EnableUserInterface(True, True)
        End If
        Using frm As New frmError
            frm.ShowError(ex, Info)
        End Using
    End Sub

    ''' <summary>
    ''' The texts of the window in the add-in's UI language (MlRuntime.LanguageChanged).
    ''' </summary>
    Private Sub ml_UpdateControls()
        tpControlsGrid.Text = ml_string(25, "Controls")
        colHide.ToolTipText = ml_string(2400, "Use this column to hide individual texts")
        colName.HeaderText = ml_string(132, "Name")
        colName.ToolTipText = ml_string(2401, "Name of the component, control or property")
        colStringId.HeaderText = ml_string(2402, "ID")
        colStringId.ToolTipText = ml_string(2403, "String ID number used to identify this text")
        colFlagsControls.ToolTipText = ml_string(2404, "Additional attributes of the text")
        tpSourceGrid.Text = ml_string(27, "Source Code")
        colHideSource.ToolTipText = ml_string(2400, "Use this column to hide individual texts")
        colNameSource.HeaderText = ml_string(2405, "Module / Line / Column")
        colNameSource.ToolTipText = ml_string(2406, "Name of the component or the location of a text within the component.")
        colStringIDSource.HeaderText = ml_string(2402, "ID")
        colStringIDSource.ToolTipText = ml_string(2403, "String ID number used to identify this text")
        colFlagsSource.ToolTipText = ml_string(2404, "Additional attributes of the text")
        tpAdditionalResources.Text = ml_string(80, "Resources")
        colHideResource.ToolTipText = ml_string(2400, "Use this column to hide individual texts")
        colNameResource.HeaderText = ml_string(132, "Name")
        colNameResource.ToolTipText = ml_string(2407, "Name of the resource")
        colStringIDResource.HeaderText = ml_string(2402, "ID")
        colStringIDResource.ToolTipText = ml_string(2403, "String ID number used to identify this text")
        colFlagsResource.ToolTipText = ml_string(2404, "Additional attributes of the text")
        cmiTranslationStatus.Text = ml_string(2408, "Translation status")
        cmiOriginalText.Text = ml_string(1262, "Original text")
        cmiEdited.Text = ml_string(1263, "Edited")
        cmiGlobalDatabase.Text = ml_string(1508, "Global database")
        cmiSpreadsheetImport.Text = ml_string(2409, "Spreadsheet import")
        cmiOnlineTranslation.Text = ml_string(1509, "Online translation")
        cmiImportedLocalization.Text = ml_string(2410, "Imported localization")
        cmiOutOfDate.Text = ml_string(1428, "Out of date")
        cmiFallback.Text = ml_string(2411, "Fallback")
        cmiUseBackgroundColours.Text = ml_string(2412, "Use background colours")
        cmiUseBackgroundColours.ToolTipText = ml_string(2413, "Indicate the translation status with the background colour.")
        cmiUseStatusTooltip.Text = ml_string(2414, "Show status as tooltip")
        cmiUseStatusTooltip.ToolTipText = ml_string(2415, "If selected:") & vbCrLf & ml_string(2416, "- The tooltip on a cell shows the translation status.") & vbCrLf & ml_string(2417, "If not selected:") & vbCrLf & ml_string(2418, "- If the cell text is truncated of wrapped around,") & vbCrLf & ml_string(2419, "  then the complete text is shown as a tooltip.")
        cmiLanguage.Text = ml_string(396, "Language")
        cmiRemoveLanguage.Text = ml_string(154, "Remove Language")
        cmiSetFontForLanguage.Text = ml_string(2420, "Set Font for Language")
        cmiChangeLanguageIdentification.Text = ml_string(2421, "Change Language Identification")
        cmiLanguageMicrosoftTranslator.Text = ml_string(2422, "Microsoft Translator (online)")
        cmiLanguageGoogleTranslator.Text = ml_string(2423, "Google Translator (online)")
        cmiLanguageOriginal.Text = ml_string(2424, "Original language of project")
        cmiLanguageAddToProject.Text = ml_string(2425, "Add language to project")
        cmiLanguageGoToNextMissingTranslation.Text = ml_string(2426, "Go to next missing translation")
        cmiCopyToCurrentText.Text = ml_string(2427, "Copy TO current text")
        cmiCopyFromCurrentText.Text = ml_string(2428, "Copy FROM current text")
        cmiCopyFromResourceString.Text = ml_string(2429, "Copy FROM Resource String")
        cmiRemoveTranslation.Text = ml_string(2430, "Remove translation")
        cmiDeleteResource.Text = ml_string(2431, "Delete resource")
        cmiTranslationMemory.Text = ml_string(2432, "Translation Memory (F3 or F12 during edit)")
        cmiSelectDifferentStringID.Text = ml_string(2433, "Select a different string ID")
        cmiSyncWithGlobalDatabase.Text = ml_string(2434, "Synchronise with Global DB")
        cmiRescanThisModule.Text = ml_string(2435, "Rescan this module")
        cmiAdvancedCopy.Text = ml_string(2436, "Advanced Copy")
        cmiGotoNextMissingTranslation.Text = ml_string(2426, "Go to next missing translation")
        cmiGotoNextOutOfDate.Text = ml_string(2437, "Go to next 'out of date' translation")
        cmiGotoNextLineBreakConflict.Text = ml_string(2438, "Go to next line-break conflict")
        cmiSelectAllNonHidden.Text = ml_string(2439, "Select all non-hidden strings")
        cmiHideAllNonSelected.Text = ml_string(2440, "Hide all non-selected strings")
        cmiFilterUsingRegex.Text = ml_string(767, "Filter using regular expressions")
        cmiIgnoreThisComponent.Text = ml_string(2441, "Ignore this component (Control+Shift+Space)")
        cmiCBSelectProperty.Text = ml_string(2442, "Select this property everywhere")
        cmiCBDeselectProperty.Text = ml_string(2443, "Deselect this property everywhere")
        cmiCBSelectText.Text = ml_string(2444, "Select this text everywhere")
        cmiCBDeselectText.Text = ml_string(2445, "Deselect this text everywhere")
        cmiCBFilterRegEx.Text = ml_string(767, "Filter using regular expressions")
        cmiSMHideProperty.Text = ml_string(2446, "Hide this property everywhere")
        cmiSMShowProperty.Text = ml_string(2447, "Show this property everywhere")
        cmiSMHideAllNonSelected.Text = ml_string(2448, "Hide all non selected properties")
        cmiSMHideText.Text = ml_string(2449, "Hide this text everywhere")
        cmiSMShowText.Text = ml_string(2512, "Show this text everywhere")
        cmiSMFilterRegEx.Text = ml_string(767, "Filter using regular expressions")
        lblTip.Text = ml_string(2513, "Use F3 (or F12) for Translation Memory")
        tsbRefreshMenu.ToolTipText = ml_string(2514, "Refresh the project trees")
        tsmiFullRescanAllProjects.Text = ml_string(2453, "Full rescan")
        tsmiFullRescanCurrentProject.Text = ml_string(2453, "Full rescan")
        tsmiRescanControlsCurrentProject.Text = ml_string(2454, "Rescan controls")
        tsmiRescanSourceCodeCurrentProject.Text = ml_string(2455, "Rescan source code")
        tsmiRescanAdditionalResourcesCurrentProject.Text = ml_string(2456, "Rescan additional resources")
        tsmiRescanCurrentComponent.Text = ml_string(2457, "Rescan current component")
        tsmiRescanSelectedComponents.Text = ml_string(2458, "Rescan selected components")
        tsbAddLanguage.ToolTipText = ml_string(2459, "Add a new language to the project")
        tsbRuntimeSupportMenu.ToolTipText = ml_string(2460, "Add Runtime Support")
        tsmiStoreResourcesAllProjects.Text = ml_string(2461, "Store resources")
        tsmiStoreResourcesCurrentProject.Text = ml_string(2461, "Store resources")
        tsmiSupportForRuntimeLanguageSwitching.Text = ml_string(2462, "Support for Runtime Language Switching")
        tsmiAddLanguageSelectionFormOrControl.Text = ml_string(2463, "Add language selection")
        tsmiImportResources.Text = ml_string(2464, "Import resources")
        tsbExcelMenu.ToolTipText = ml_string(2465, "Import from or Export to an Excel file")
        tsmiExcelExport.Text = ml_string(2466, "Excel export")
        tsmiExceIImport.Text = ml_string(2467, "Excel import")
        tsmiOpenDocumentExport.Text = ml_string(2468, "OpenDocument export")
        tsmiOpenDocumentImport.Text = ml_string(2469, "OpenDocument import")
        tsbProjectProperties.ToolTipText = ml_string(2470, "Edit Project Properties")
        tsbPlusMinusMenu.ToolTipText = ml_string(2471, "Expand or Collapse Items")
        tsmiExpandAllItems.Text = ml_string(2472, "Expand all items")
        tsmiCollapseAllItems.Text = ml_string(2473, "Collapse all items")
        tsmiExpandOneLevel.Text = ml_string(2474, "Expand one level")
        tsmiExpandTwoLevels.Text = ml_string(2475, "Expand two levels")
        tsmiExpandThreeLevels.Text = ml_string(2476, "Expand three levels")
        tsmiExpandFourLevels.Text = ml_string(2477, "Expand four levels")
        tsbGotoLine.ToolTipText = ml_string(2479, "Goto string selected in edit window")
        tsbHideHidden.ToolTipText = ml_string(2480, "Show or hide hidden texts")
        tsbColumnSizeMode.ToolTipText = ml_string(2481, "Resize columns freely")
        tsbLanguageColummsMenu.Text = ml_string(2482, "Show or hide language columns")
        tsbWrapMode.ToolTipText = ml_string(2483, "Enable word wrap in grid")
        tsbSearch.ToolTipText = ml_string(2484, "Search for a string")
        tsbSearchNext.ToolTipText = ml_string(2485, "Search for the next string")
        tsbSearchPrev.ToolTipText = ml_string(2486, "Search for the previous string")
        tsbAdvancedCopy.ToolTipText = ml_string(2487, "Advanced string copy dialog")
        tsbProperties.ToolTipText = ml_string(2488, "Add-In settings")
        tsbToolsMenu.ToolTipText = ml_string(2489, "Tools")
        tsmiFilterUsingRegularExpressions.Text = ml_string(767, "Filter using regular expressions")
        tsmiViewGlobalDatabase.Text = ml_string(2490, "View Global Database")
        ToolStripMenuItem3.Text = ml_string(1515, "All projects")
        tsmiRemoveSupportAllProjects.Text = ml_string(2491, "Remove Multi-Language Support")
        tsmiRemoveUnusedStringIDsAllProjects.Text = ml_string(2492, "Remove unused String IDs")
        tsmiLookInGdbAllProjects.Text = ml_string(2493, "Look for Translations in Global Database")
        tsmiSaveAllToGdbAllProjects.Text = ml_string(2494, "Save ALL Translations to Global Database")
        tsmiMicrosoftTranslatorAllProjects.Text = ml_string(2495, "Microsoft translator")
        tsmiGoogleTranslatorAllProjects.Text = ml_string(2496, "Google translator")
        tsmiRemoveSupportCurrentProject.Text = ml_string(2491, "Remove Multi-Language Support")
        tsmiRemoveUnusedStringIDsCurrentProject.Text = ml_string(2492, "Remove unused String IDs")
        tsmiCleanUpProjectDatabase.Text = ml_string(1885, "Clean up project database")
        tsmiMergeDuplicateStringIDs.Text = ml_string(1894, "Merge duplicate translations")
        tsmiLookInGdbCurrentProject.Text = ml_string(2493, "Look for Translations in Global Database")
        tsmiSaveAllToGdbCurrentProject.Text = ml_string(2494, "Save ALL Translations to Global Database")
        tsmiMicrosoftTranslatorCurrentProject.Text = ml_string(2495, "Microsoft translator")
        tsmiGoogleTranslatorCurrentProject.Text = ml_string(2496, "Google translator")
        tsmiImportExistingLocalization.Text = ml_string(2497, "Import existing localization")
        tsmiUpdateSupportedCultures.Text = ml_string(2498, "Update SupportedCultures and RootNamespace")
        tsmiUpgradeASP_1p1.Text = ml_string(2499, "Upgrade ASP.NET 1.1 project")
        tsbHelpMenu.ToolTipText = ml_string(2500, "Information, Help and Feedback")
        tsmiHelp.Text = ml_string(44, "Help")
        tsmiAbout.Text = ml_string(2501, "About the Multi-Language Add-In")
        tsmiChangeLanguage.Text = ml_string(73, "Change Language")
        tsmiTutorialsDirectory.Text = ml_string(2502, "Open the tutorials directory")
        tsmiOpenLogDirectory.Text = ml_string(2503, "Open the log directory")
        tsmiOpenLogFile.Text = ml_string(2504, "Open the log file")
        tsmiVisitSolritecCom.Text = ml_string(2505, "Visit Solritec.Com")
        tsmiSendFeedback.Text = ml_string(2506, "Send feedback")
        tsmiSendFeedbackWithLogFile.Text = ml_string(2507, "Send feedback with log file")
        tsbBackToNeutral.ToolTipText = ml_string(2508, "Return all Forms and UserControls to the Neutral Language")
        TT.SetToolTip(cboLangauges, ml_string(2510, "Language of the current Form or UserControl"))
        TT.SetToolTip(cboProjects, ml_string(2511, "Current project"))
        If GotoLineControl IsNot Nothing Then GotoLineControl.Caption = ml_string(2509, "Go to string in the Multi-Language window")
    End Sub

#End Region

#Region "Handlers"

    ''' <summary>
    ''' Shows the active form or control in the chosen language: a designer switches its Language
    ''' property; with alternative support the texts of the language are copied into it.
    ''' </summary>
    Private Sub cboLangauges_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboLangauges.SelectedIndexChanged
        Try
            If bInternalUpdate Then Exit Sub
            Dim mci As MyCultureInfo = TryCast(cboLangauges.SelectedItem, MyCultureInfo)
            If mci Is Nothing OrElse ActiveFoc Is Nothing Then Exit Sub
            Dim IsDefault As Boolean = mci.CultureInfo.Equals(CultureInfo.InvariantCulture)
            If ActiveFoc.MLProject.AlternativeSupport Then
                CopyInfo.Scope1 = enumCopyScope.csComponent
                CopyInfo.ComponentName = ActiveFoc.InternalName
                CopyInfo.MLProject = ActiveFoc.MLProject
                CopyInfo.SourceSelect = If(IsDefault, enumCopySelect.ctCurrentText, enumCopySelect.ctSelectedLang)
                CopyInfo.SourceLang = mci
                CopyInfo.DestSelect = enumCopySelect.ctCopyToPreview
                CopyInfo.Scope2 = enumSearchMode.smControls
                DoCopyOperation()
                ActiveFoc.CurrentLanguage = If(IsDefault, Nothing, mci)
            ElseIf iActiveDesigner IsNot Nothing Then
                Dim Root As Object = iActiveDesigner.RootComponent
                TypeDescriptor.GetProperties(Root)("Language").SetValue(Root, mci.CultureInfo)
            End If
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' The project list, the progress bar and the tip share the top row; the designer's language
    ''' list stands at its right end.
    ''' </summary>
    Private Sub ctlToolWindow_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Const Gap As Integer = 3
        cboLangauges.Location = New Point(Math.Max(Gap, ClientSize.Width - cboLangauges.Width - Gap), panelTop.Top + cboProjects.Top)
        Dim Width As Integer = Math.Max(50, cboLangauges.Left - 2 * Gap)
        cboProjects.SetBounds(Gap, cboProjects.Top, Width, cboProjects.Height)
        spProgress.SetBounds(Gap, cboProjects.Top, Width, cboProjects.Height)
        lblTip.SetBounds(Gap, cboProjects.Top, Width, lblTip.Height)
    End Sub

#End Region

End Class
