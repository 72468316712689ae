' Drives the scans that fill the tool window's Controls and Source grids: a full double scan, a
' controls-only scan, rescans of one or several chosen components, and the rebuild of a previous
' source scan from the cached results table. The top-level routines disable the user interface and
' show the progress bar first. Where both passes run, controls are scanned before source code.
' They end with CheckForModifiedTexts, StoreDirtyResources and ShowProjectsList before the
' interface is re-enabled. The controls pass chooses its scanner from the project kind (web,
' Win32, WPF window, InitializeComponent or designer). The scanning loops sit in Try/Finally
' blocks so that grid renumbering, and TranslationStore bulk updates where they were set, are
' switched back on even when a scan throws.
Imports EnvDTE
Imports EnvDTE80
Imports System.ComponentModel
Imports Microsoft.VisualStudio.Shell
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    ' ----------------------------------------------------------------------
    '   subroutine DoubleScan()
    '       Scan twice, or restore one or both scans from the database
    '       (if choosen in MultiLang options)
    ' ----------------------------------------------------------------------
    Private Sub DoubleScan(ByVal MLProject As clsProject, ByVal RescanSource As enumScanRestore, ByVal RescanControls As enumScanRestore, ByVal IsRescan As Boolean, Optional ByVal ImportResX As Boolean = False)

        Log("DoubleScan()")
        ' Every scan entry point clears CompareToResXMode, so the grids show plain scan results
        ' rather than a ResX comparison.
        CompareToResXMode = False

        Me.EnableUserInterface(False, True)
        Me.ShowProgressBar()

        ' Clean up from previous scan
        CloseNonVisibleWindows()
        ' The source scan and the source restore both switch to the Source tab, so the user's tab
        ' is saved here and put back at the end.
        Dim ActiveTab As Integer = Me.Tabber.SelectedIndex

        ' A requested Restore is downgraded to Rescan when the project has no cached controls
        ' results. Later branches can then assume that Restore means the data exists.
        If RescanControls = enumScanRestore.Restore Then
            If MLProject.ControlsScanResultsAvailable = False Then
                RescanControls = enumScanRestore.Rescan
            End If
        End If

        If RescanSource = enumScanRestore.Restore Then
            ' Restore the source code scan
            If MLProject.SourceScanResultsAvailable = False Then
                RescanSource = enumScanRestore.Rescan
            End If
        End If

        ' Expand state is captured only on a rescan and only when additional information is
        ' cached, and it is taken before InitialiseFormsAndControls runs below. Web projects also
        ' keep their original HTML text here.
        If IsRescan Then
            If AddInSettings.CacheAdditionalInformation Then
                If MLProject.WebProject Then
                    ' Web
                    Me.StoreHtmlExpandStatusAndOriginalText(MLProject)
                Else
                    ' Windows or Console
                    Me.StoreControlsExpandStatus(MLProject)
                End If
            End If
        End If


        ' The namespace resource map is built before any controls or source scan, since the
        ' scanners called below run after it.
        MLProject.InitialiseFormsAndControls()
        MLProject.CreateNamespaceResourceMap()

        Me.ScanAdditionalResourceFiles(MLProject)

        ' Selects the controls scanner by project kind. Web and WPF always rescan even when
        ' Restore is asked for. Win32 always runs RcFileScan and ignores RescanControls. Only the
        ' remaining managed WinForms case can restore from the database.
        If MLProject.WebProject Then
            ' Web project controls scan 
            Select Case RescanControls
                Case enumScanRestore.Rescan
                    Me.ScanHtml(MLProject)
                Case enumScanRestore.Restore
                    ' HTML restore is not supported, as all controls must be parsed
                    Me.ScanHtml(MLProject)
            End Select
        ElseIf MLProject.ManagedCode = False Then
            ' Win32
            Me.RcFileScan(MLProject)
        ElseIf MLProject.WPFProject Then
            ' WPF controls scan
            Select Case RescanControls
                Case enumScanRestore.Rescan
                    Me.ScanControls(MLProject)
                Case enumScanRestore.Restore
                    ' Restore of a WPF project is not supported, as all controls must be parsed
                    Me.ScanControls(MLProject)
            End Select
        Else
            ' .NET MFC controls scan 
            Select Case RescanControls
                Case enumScanRestore.Rescan
                    If MLProject.ScanInitializeComponents Then
                        ' Win Forms scan using InitializeComponent
                        Me.ScanInitializeComponents(MLProject)
                    Else
                        ' Win Forms scan using designers
                        Me.ScanControls(MLProject)
                    End If

                ' The Restore path relies on the cache setting. After the earlier downgrade it
                ' should only be reached with cached results, so the Else branch only logs and
                ' leaves the controls grid unfilled.
                Case enumScanRestore.Restore
                    ' .NET MFC controls restore
                    If AddInSettings.CacheAdditionalInformation Then
                        ' WinForms Restore
                        Me.FromDbControls(MLProject)
                        ' When the flat properties option is on, the restored control tree is
                        ' flattened in the same way as after a fresh HTML scan.
                        If AddInSettings.FlatPropertiesList Then
                            Me.MakeFlatPropertiesList3(MLProject.RootNodeControls.Nodes, False)
                        End If
                    Else
                        ' This code branch should never execute
                        Log("Internal error: RescanControls = enumScanRestore.Restore and AddInSettings.CacheAdditionalInformation = False")
                    End If

            End Select
        End If

        ' The source pass runs after the controls pass. Rescan reparses every code file through
        ' ScanSourceCode. Restore rebuilds the Source grid from the cached SourceScanResults rows.
        Select Case RescanSource
            Case enumScanRestore.Rescan
                ' Source scan
                Me.ScanSourceCode(MLProject)
            Case enumScanRestore.Restore
                ' Source restore
                If AddInSettings.CacheAdditionalInformation Then
                    ' Restore the source code scan
                    Me.FromDbSourceCode(MLProject)
                Else
                    ' This code branch should never execute
                    Log("Internal error: RescanSource = enumScanRestore.Restore and AddInSettings.CacheAdditionalInformation = False")
                End If
        End Select

        ' Named resources are imported only after both passes, so they are applied to the freshly
        ' built control and source rows.
        Me.ImportNamedResources(MLProject)

        ' Import the ResX data
        ' Set all flags to Verbatim
        ' All other Project parameters that are set in the Controls grid are ignored
        If ImportResX Then
            ' Every form and control is selected before the ResX import, so local ResX data is
            ' read for the whole project and not only the current selection.
            MLProject.FormsAndControls.SelectAll(True)
            Me.ImportLocalResxForWindowsForms(MLProject, MLProject.Languages)
        End If


        ' These post-scan steps run in a fixed order: modified texts are flagged first, required
        ' resources are marked next, and the optional global translation lookup comes before the
        ' dirty resources are stored.
        Me.CheckForModifiedTexts(MLProject)
        Me.MarkRequiredResources(MLProject)

        If AddInSettings.GlobalDBAlwaysScan Then
            Me.FindGlobalTranslations(MLProject)
        End If

        Me.StoreDirtyResources(MLProject, True)
        ' Windows opened during the scan that are not visible are closed a second time here, after
        ' scanning has finished.
        CloseNonVisibleWindows()
        Me.ShowProjectsList()

        Me.EnableUserInterface(True)
        ' Restores the tab saved at the start, undoing the tab switches made by the source scan or
        ' restore.
        Me.Tabber.SelectedIndex = ActiveTab

    End Sub

    ' ----------------------------------------------------------------------
    '   subroutine ControlsScanOnly()
    '       Scan for controls to translate only; do not scan the source
    '       code.
    ' ----------------------------------------------------------------------
    Private Sub ControlsScanOnly(ByVal MLProject As clsProject)

        ' Rebuilds only the controls side. The Source grid, named resources and required-resource
        ' marks are left as they are, and the selected tab is not saved or restored.
        Log("ControlsScanOnly()")
        CompareToResXMode = False

        Me.EnableUserInterface(False, True)
        Me.ShowProgressBar()

        ' Unlike DoubleScan, expand state is always stored here when caching is on, because this
        ' routine is only ever a rescan of existing data.
        If AddInSettings.CacheAdditionalInformation Then
            If MLProject.WebProject Then
                ' Web
                Me.StoreHtmlExpandStatusAndOriginalText(MLProject)
            Else
                ' Windows or Console
                Me.StoreControlsExpandStatus(MLProject)
            End If
        End If

        MLProject.InitialiseFormsAndControls()

        ' Same scanner choice as DoubleScan, except that ScanControls also covers WPF projects.
        ' Web projects reach ScanControls here because there is no separate ScanHtml branch.
        If MLProject.ManagedCode = False Then
            ' Win32
            Me.RcFileScan(MLProject)
        ElseIf MLProject.ScanInitializeComponents Then
            ' .NET forms scan using InitializeComponent
            Me.ScanInitializeComponents(MLProject)
        Else
            ' .NET forms scan using designers, and WPF Scan
            Me.ScanControls(MLProject)
        End If

        Me.CheckForModifiedTexts(MLProject)
        Me.StoreDirtyResources(MLProject, True)

        Me.ShowProjectsList()
        Me.EnableUserInterface(True, True)

    End Sub

    ' ----------------------------------------------------------------------
    '   subroutine RescanSingleComponent()
    '       Scan source and controls for the specified control.
    ' ----------------------------------------------------------------------
    Private Sub RescanSingleComponent(ByVal foc As clsFormOrControl)


        ' Works on one form or control. Its project comes from the component itself, not from the
        ' active project list.
        Dim MLProject As clsProject = foc.MLProject

        Me.CompareToResXMode = False
        Me.EnableUserInterface(False, True)

        Dim ActiveTab As Integer = Me.Tabber.SelectedIndex

        Me.ShowProgressBar()

        ' ----------------------------------------------------------------------
        '   Pass 1 - Controls
        ' ----------------------------------------------------------------------

        If MLProject.ProjectInfo.IsIgnoredModule(foc.InternalName) Then
            Me.IgnoreControlsSingleComponent(foc)

        ElseIf MLProject.WebProject Then
            ' Web project controls scan
            Dim ln As clsLanguageGridRow = Me.RescanSingleHtmlFile(foc, enumProgress.WithProgress)

            ' Scroll the found node in the Controls view into view
            If Not ln.IsHidden Then
                ' The grid scrolls only to visible rows. A hidden row has no meaningful position
                ' to show.
                EnsureRowVisible(tgvControls, ln.VirtualIndex)
            End If

        ElseIf MLProject.ManagedCode = False Then
            ' Win32 project controls scan

        Else ' WinForms or WPF
            ' Win Forms scan

            ' Init command bar
            Me.ActionPreScanProperties(MLProject)

            ' A WPF window is parsed from its XAML in every case. The InitializeComponent and
            ' designer strategies apply only to WinForms components.
            If foc.UiType = enumFormOrControl.Window Then
                Me.ScanSingleXamlFile(foc)
            ElseIf MLProject.ScanInitializeComponents Then
                ' Win Forms scan using InitializeComponent
                If foc.HasDesigner Then
                    ' The progress bar is sized to one step, because only one InitializeComponent
                    ' method is scanned.
                    InitProgressBar(1, MLString.ml_string(503, "Scanning InitializeComponent()"))
                    Me.ScanInitializeComponentsSingleComponent(foc)
                End If
            Else
                ' Win Forms scan using designers
                ' Initialize the progress bar
                InitProgressBar(10, String.Format(MLString.ml_string(245, "Scanning Controls: {0}"), MLProject.ProjectName))
                ' Scan MFC control
                Log("Open the designer window for " + foc.InternalName)
                ' The designer window is opened only for the scan. The Using block disposes it,
                ' and SaveOnClose is cleared so the disposal does not save the designer.
                Using dw As clsDesignerWindowInfo = GetDesignerWindowInfo(foc.MainPit, False)
                    If dw.HasDesigner Then
                        ' Only designers whose root is a form, control or web page are scanned.
                        ' Any other designer root is opened and closed without producing rows.
                        If modCodeModel.RootIsFormControlWebPage(dw.IDH) Then
                            Me.ScanControlsSingleComponent(foc, dw.IDH, dw.Doc, False)
                        End If
                        dw.SaveOnClose = False
                    End If
                End Using
            End If

            ' Clean up the command bar
            Me.ActionPostScanControls(MLProject)

        End If

        ' ----------------------------------------------------------------------
        '   Pass 2 - Source code
        ' ----------------------------------------------------------------------
        If IsNothing(foc.UserCodeFile) = False Then
            ' RescanSourceSingleComponent may return Nothing when no row is found. The result is
            ' checked before it is used for expanding or scrolling.
            Dim ln As clsLanguageGridRow = Me.RescanSourceSingleComponent(foc.UserCodeFile)
            If ln IsNot Nothing AndAlso Not ln.IsHidden Then
                ' Expand the parent control (especially if StringID contexts are not shown) 
                ln.ExpandParent()

                ' Send message to scroll the found node into view
                EnsureRowVisible(tgvSource, ln.VirtualIndex)
            End If
        End If

        ' ----------------------------------------------------------------------
        '   Pass 3 - Update source code order of lines and columns
        ' ----------------------------------------------------------------------
        ' NOP

        ' ----------------------------------------------------------------------
        '   Pass 4 - Mark Required Resources
        ' ----------------------------------------------------------------------
        ' NOP

        ' ----------------------------------------------------------------------
        '   Clean up
        ' ----------------------------------------------------------------------
        Me.CheckForModifiedTexts(MLProject)
        ' As in the other scan routines, the changed resources are stored before the project list
        ' is redrawn and the saved tab is restored.
        Me.StoreDirtyResources(MLProject, True)
        Me.ShowProjectsList()

        Me.Tabber.SelectedIndex = ActiveTab
        Me.EnableUserInterface(True, True)

    End Sub

    ' ----------------------------------------------------------------------
    ' Sub RescanCurrentComponent
    '
    ' Purpose: Perform a rescan of the current item
    ' ----------------------------------------------------------------------
    Private Sub RescanCurrentComponent()

        ' Without an active editor document there is nothing to rescan, so the routine returns
        ' silently.
        Dim DTEDoc As EnvDTE.Document = oDte.ActiveDocument
        If DTEDoc Is Nothing Then Return
        Dim DTEPrjItem As EnvDTE.ProjectItem = DTEDoc.ProjectItem
        Dim MLProject As clsProject = Nothing

        ' Finds the loaded project whose DTE project is the same object as the document's
        ' containing project. The comparison uses Is, so it is by reference, not by name.
        For Each prj As clsProject In ActiveProjects
            If prj.Project Is ContainingProjectOrNothing(DTEPrjItem) Then
                MLProject = prj
                Exit For
            End If
        Next

        If IsNothing(MLProject) = False Then
            ' If the document belongs to no loaded project, or has no matching form or control, no
            ' rescan happens and the UI is left unchanged.
            Dim foc = MLProject.FormsAndControls.FindByProjectItem(DTEPrjItem, True)
            If IsNothing(foc) = False Then
                RescanSingleComponent(foc)
            End If
        End If

    End Sub

    ' ----------------------------------------------------------------------
    ' Sub RescanSelectedComponents
    '
    ' Purpose: Display a dialog box allowing the user to select one or more
    '          components for a rescan.
    ' ----------------------------------------------------------------------
    Private Sub RescanSelectedComponents(ByVal MLProject As clsProject)

        Dim foc As clsFormOrControl

        ' Display form
        Dim dlgResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' The dialog is disposed as soon as it returns. Only its DialogResult is kept, and the
        ' selection itself is held on the components in FormsAndControls.
        Using SelectComponents As New frmSelectComponents
            dlgResult = SelectComponents.SelectComponents(MLProject)
        End Using

        ' Cancel, or any other result than OK, leaves the grids and the UI untouched.
        If dlgResult = System.Windows.Forms.DialogResult.OK Then

            ' If user selected 1 or more components...

            ' Init veriables to common settings
            Me.CompareToResXMode = False
            Me.EnableUserInterface(False, True)
            Dim ActiveTab As Integer = Me.Tabber.SelectedIndex
            Me.ShowProgressBar()
            ' The namespace resource map is rebuilt before the partial scan, just as in
            ' DoubleScan.
            MLProject.CreateNamespaceResourceMap()

            ' -------------------------- Scan the controls ---------------
            If MLProject.WebProject Then
                ' Web selected controls scan 
                Me.Tabber.SelectedIndex = CInt(enumTabNumbers.tnControls)     '=controls tab
                ' One progress step is counted per selected component with a designer, matching
                ' the IncrementProgressBar call in each loop pass below.
                InitProgressBar(MLProject.FormsAndControls.WithDesignerSelectedCount, String.Format(MLString.ml_string(1637, "Scanning HTML: {0}"), MLProject.ProjectName))

                If AddInSettings.CacheAdditionalInformation Then
                    ' this is an html partial update
                    ' store the html controls current expand status before doing the new scan
                    Me.StoreHtmlExpandStatusAndOriginalText(MLProject)

                End If

                ' Bulk updates and suspended renumbering are switched off again in the Finally
                ' block, so an exception thrown by one HTML file cannot leave the grid or the
                ' store in bulk mode.
                Try
                    MLProject.TranslationStore.BulkUpdate = True
                    tgvControls.SuspendRenumbering()

                    ' we have to scan also the master pages in case of an asp page
                    HtmlParser.ScanWebConfig(MLProject)

                    ' Ignored modules are passed to IgnoreControlsSingleComponent. Every other
                    ' selected page is parsed by ScanSingleHtmlFile. Each pass counts one progress
                    ' step either way.
                    For Each foc In MLProject.FormsAndControls.WithDesignerSelected
                        If MLProject.ProjectInfo.IsIgnoredModule(foc.InternalName) Then
                            Me.IgnoreControlsSingleComponent(foc)
                        Else
                            Me.ScanSingleHtmlFile(foc)
                        End If
                        IncrementProgressBar()
                    Next
                    ' Sorting happens once after all files are scanned, with the project's
                    ' SortControls comparison, rather than once per file.
                    MLProject.RootNodeControls.Collapse()
                    MLProject.RootNodeControls.Nodes.Sort(AddressOf MLProject.SortControls)
                    If AddInSettings.FlatPropertiesList Then
                        Me.MakeFlatPropertiesList3(MLProject.RootNodeControls.Nodes, False)
                    End If

                    ' The expand state stored before the scan is reapplied only after the tree has
                    ' been rebuilt and sorted.
                    If AddInSettings.CacheAdditionalInformation Then
                        ' this is an html partial update
                        ' restore the html controls expand status 
                        Me.RestoreHtmlExpandStatus(MLProject)
                    End If

                Finally
                    ' Go back to standard updates
                    MLProject.TranslationStore.BulkUpdate = False
                    tgvControls.ResumeRenumbering()
                    ' Project properties are saved in the Finally block, so they are written
                    ' whether or not the scan finished.
                    MLProject.ProjectInfo.SaveProperties()
                End Try

            Else
                ' WinForms or WPF selected controls scan

                ' Init command bar
                Me.ActionPreScanProperties(MLProject)

                ' Each selected component is handled by exactly one of three routes: ignore, XAML
                ' scan for WPF windows, or InitializeComponent scan for everything else.
                If MLProject.ScanInitializeComponents Then
                    ' Win Forms scan using InitializeComponent
                    InitProgressBar(MLProject.FormsAndControls.WithDesignerSelectedCount, MLString.ml_string(503, "Scanning InitializeComponent()"))

                    For Each foc In MLProject.FormsAndControls.WithDesignerSelected
                        If MLProject.ProjectInfo.IsIgnoredModule(foc.InternalName) Then
                            Me.IgnoreControlsSingleComponent(foc)
                        ElseIf foc.UiType = enumFormOrControl.Window Then
                            Me.ScanSingleXamlFile(foc)
                        Else
                            Me.ScanInitializeComponentsSingleComponent(foc)
                        End If
                    Next
                Else
                    ' Win Forms scan using designers
                    Me.ActionPreScanControlsProgressBar(MLProject, String.Format(MLString.ml_string(245, "Scanning Controls: {0}"), MLProject.ProjectName), False)

                    ' The designer route works per component in the same way as
                    ' RescanSingleComponent. A designer window is opened, scanned only when its
                    ' root is a form, control or web page, and disposed without saving.
                    For Each foc In MLProject.FormsAndControls.WithDesignerSelected
                        If MLProject.ProjectInfo.IsIgnoredModule(foc.InternalName) Then
                            Me.IgnoreControlsSingleComponent(foc)
                        ElseIf foc.UiType = enumFormOrControl.Window Then
                            Me.ScanSingleXamlFile(foc)
                        Else
                            ' Scan MFC control
                            Log("Open the designer window for " + foc.InternalName)
                            Using dw As clsDesignerWindowInfo = GetDesignerWindowInfo(foc.MainPit, False)
                                If dw.HasDesigner Then
                                    If modCodeModel.RootIsFormControlWebPage(dw.IDH) Then
                                        Me.ScanControlsSingleComponent(foc, dw.IDH, dw.Doc, False)
                                    End If
                                    dw.SaveOnClose = False
                                End If
                            End Using
                        End If
                    Next
                End If

                ' Clean up the command bar
                Me.ActionPostScanControls(MLProject)

            End If


            ' -------------------------- Scan the source code ---------------

            Me.ScanSourceCodeSelectedComponents(MLProject)

            ' Source code for the selected components has already been rescanned by
            ' ScanSourceCodeSelectedComponents above. The closing steps match those of
            ' RescanSingleComponent.
            Me.CheckForModifiedTexts(MLProject)
            Me.StoreDirtyResources(MLProject, True)
            Me.ShowProjectsList()

            Me.Tabber.SelectedIndex = ActiveTab
            Me.EnableUserInterface(True, True)

        End If

    End Sub

    ' ----------------------------------------------------------------------
    '   subroutine FromDbSourceCode()
    '       Restore source code scan from the database and put it into
    '       the Source Code grid
    ' ----------------------------------------------------------------------
    Private Sub FromDbSourceCode(ByVal MLProject As clsProject)

        Log("FromDbSourceCode")
        ' Switches to the Source tab so the user sees the rows being rebuilt. DoubleScan restores
        ' the earlier tab afterwards.
        Me.Tabber.SelectedIndex = CInt(enumTabNumbers.tnSource)


        Dim cf As clsFile
        ' The whole SourceScanResults table is fetched once. Each file then filters its own rows
        ' from it, so the database is not queried per module.
        Dim ssrDataTable As SourceScanResultsCache.SourceScanResultsDataTable = MLProject.GetSourceScanResults()

        ' Initialize the progress bar
        InitProgressBar(ssrDataTable.Count, MLString.ml_string(399, "Loading results of previous source code scan"))

        Try
            Me.tgvSource.SuspendRenumbering()
            ' The source tree is emptied before the restore, so rows are rebuilt from the cache
            ' alone rather than merged with earlier rows.
            MLProject.RootNodeSource.Nodes.Clear()

            ' Only files flagged as code files are restored. Other files in FormsAndControls.Files
            ' get no source rows.
            For Each cf In MLProject.FormsAndControls.Files
                If cf.CodeFile Then
                    Me.FromDbSourceCodeSingleComponent(cf, ssrDataTable)
                End If
            Next
            ' The nodes are collapsed, sorted with SortSource and then expanded, so all restored
            ' modules appear in sorted order and fully open.
            MLProject.RootNodeSource.Collapse()
            MLProject.RootNodeSource.Nodes.Sort(AddressOf MLProject.SortSource)
            Me.tgvSource.ExpandAll(MLProject.RootNodeSource)
        Finally
            Me.tgvSource.ResumeRenumbering()
        End Try

    End Sub

    ' ----------------------------------------------------------------------
    '   subroutine ScanSourceCodeSelectedComponents()
    '       Scan the source code
    ' ----------------------------------------------------------------------
    Private Sub ScanSourceCodeSelectedComponents(ByVal MLProject As clsProject)

        Dim cf As clsFile
        Dim CurrentProgress As Integer = 0

        Me.Tabber.SelectedIndex = CInt(enumTabNumbers.tnSource)

        ' GetCodeFiles
        Dim SCFileList As List(Of clsFile) = New List(Of clsFile)
        ' Builds the list of files to scan. ASP components contribute only their SecondaryFile,
        ' when they have one. Other components contribute MainFile, plus SecondaryFile when it
        ' exists and is a different object.
        For Each foc As clsFormOrControl In MLProject.FormsAndControls.Selected
            If foc.IsAsp Then
                If IsNothing(foc.SecondaryFile) = False Then
                    SCFileList.Add(foc.SecondaryFile)
                End If
            Else
                SCFileList.Add(foc.MainFile)
                If IsNothing(foc.SecondaryFile) = False AndAlso foc.MainFile IsNot foc.SecondaryFile Then
                    SCFileList.Add(foc.SecondaryFile)
                End If
            End If
        Next

        ' Function information for the source files is collected before any file is scanned, as it
        ' is in ScanSourceCode.
        MLProject.GetFunctionsInSourceFiles()

        ' Next Initialize the progress bar
        InitProgressBar(10 * SCFileList.Count, String.Format(MLString.ml_string(238, "Scanning Source Code: {0}"), MLProject.ProjectName))

        Try
            MLProject.TranslationStore.BulkUpdate = True
            ' Unlike ScanSourceCode, RootNodeSource is not cleared here, so rows of modules that
            ' were not selected stay in the Source grid.
            Me.tgvSource.SuspendRenumbering()

            ' then process
            For Each cf In SCFileList
                ' Non-code files still advance the progress bar, so every listed file moves it by
                ' exactly ten units.
                If cf.CodeFile Then
                    Me.ScanSourceCodeSingleComponent(cf, 10)
                End If
                CurrentProgress += 1
                SetProgressBar(10 * CurrentProgress)
            Next
            ' The scan results are saved inside the Try block, so a failed file scan skips the
            ' save. The Finally block still restores normal updates.
            MLProject.SaveSourceScanResults()

            MLProject.RootNodeSource.Collapse()
            MLProject.RootNodeSource.Nodes.Sort(AddressOf MLProject.SortSource)
            Me.tgvSource.ExpandAll(MLProject.RootNodeSource)
        Finally
            MLProject.TranslationStore.BulkUpdate = False
            Me.tgvSource.ResumeRenumbering()
        End Try

    End Sub

    ' ----------------------------------------------------------------------
    '   subroutine ScanSourceCode()
    '       Scan the source code
    ' ----------------------------------------------------------------------
    Private Sub ScanSourceCode(ByVal MLProject As clsProject)

        Dim cf As clsFile

        Log("ScanSourceCode")
        Me.Tabber.SelectedIndex = CInt(enumTabNumbers.tnSource)

        ' Function information is collected for all source files before the per-file scans begin.
        MLProject.GetFunctionsInSourceFiles()

        ' Initialize the progress bar
        InitProgressBar(10 * MLProject.FormsAndControls.Files.Count, String.Format(MLString.ml_string(238, "Scanning Source Code: {0}"), MLProject.ProjectName))

        Dim ssrDataTable As SourceScanResultsCache.SourceScanResultsDataTable
        ' The cached results are cleared only when caching is enabled. With caching disabled,
        ' nothing is cleared here before the scan.
        If AddInSettings.CacheAdditionalInformation Then
            ' Clear out the source scan results
            ssrDataTable = MLProject.ClearSourceScanResults()
        End If

        ' Now process each module
        Dim CurrentProgress As Integer = 0
        Try
            MLProject.TranslationStore.BulkUpdate = True
            Me.tgvSource.SuspendRenumbering()
            ' The whole source tree is rebuilt from scratch, unlike the selected-components scan,
            ' which keeps existing rows.
            MLProject.RootNodeSource.Nodes.Clear()

            For Each cf In MLProject.FormsAndControls.Files
                If cf.CodeFile Then
                    ' The 10 passed here matches the ten progress units reserved per file in
                    ' InitProgressBar. SetProgressBar then snaps the bar to the file boundary.
                    Me.ScanSourceCodeSingleComponent(cf, 10)
                End If
                CurrentProgress += 1
                SetProgressBar(10 * CurrentProgress)
            Next
            ' The new results are saved after every file has been scanned, so a later DoubleScan
            ' can restore them.
            MLProject.SaveSourceScanResults()

            MLProject.RootNodeSource.Collapse()
            MLProject.RootNodeSource.Nodes.Sort(AddressOf MLProject.SortSource)
            Me.tgvSource.ExpandAll(MLProject.RootNodeSource)
        Finally
            MLProject.TranslationStore.BulkUpdate = False
            Me.tgvSource.ResumeRenumbering()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds one module's Source grid rows from the cached rows in ssrDataTable. It adds one
    ''' child row per cached result under the module node, and removes the module node again if none
    ''' were found.
    ''' </summary>
    Private Sub FromDbSourceCodeSingleComponent(ByVal cf As clsFile, ByVal ssrDataTable As SourceScanResultsCache.SourceScanResultsDataTable)

        Dim MLProject As clsProject = cf.MLProject
        Dim ln As clsLanguageGridRow = Nothing
        Dim ModuleName As String = cf.InternalName
        ' Writes a line to the Visual Studio output pane for each module restored, whether or not
        ' any rows exist for it.
        oOutputPane.OutputString("Restore scan results from database for " & ModuleName & vbNewLine)

        Dim SQLModuleName As String
        Dim SavedSourceIndex As Integer
        Dim SavedSourceText As String
        Dim SavedSourceID As Integer
        Dim SavedSourceIsVerbatim As Boolean
        Dim SavedSourceIsHidden As Boolean
        Dim SavedCodeElement As String
        Dim SavedRelativeLineNumber As Integer
        Dim NodeTextStr As String
        Dim SavedNamedResource As String
        Dim ProgrammingLanguage As enumProgrammingLanguage = MLProject.ProgrammingLanguage


        ' The file extension overrides the project's programming language. A ".h" file gives C++
        ' and a ".vb" file gives Visual Basic. Any other extension keeps the project's language.
        If cf.DotExtension = ".vb" Then
            ProgrammingLanguage = enumProgrammingLanguage.clVisualBasic
        ElseIf cf.DotExtension = ".cs" Then
            ProgrammingLanguage = enumProgrammingLanguage.clCSharp
        ElseIf cf.DotExtension = ".cpp" OrElse cf.DotExtension = ".c" OrElse cf.DotExtension = ".hpp" OrElse cf.DotExtension = ".h" Then
            ProgrammingLanguage = enumProgrammingLanguage.clCpp
        End If

        ' Screen out grid row placeholders
        Dim SourceInfo As New SourceNodeInfo()

        ' Add the module to the file list
        ln = modNewGridsUtil.FindOrCreateEmptyComponentNodeInSourceTree(MLProject, ModuleName)
        ln.AssociatedObject = SourceInfo

        ' Escape quotes in the module name for the filter expression
        SQLModuleName = Replace(ModuleName, "'", "''")

        ' Fetch the scan results for this module
        Dim ssres() As SourceScanResultsCache.SourceScanResultsRow = ssrDataTable.Select("ModuleName = '" & SQLModuleName & "'", "LineNumber, ColumnNumber")

        For Each ssr As SourceScanResultsCache.SourceScanResultsRow In ssres

            SavedSourceIndex = ssr.LineNumber
            SavedSourceText = ssr.OriginalText

            If AddInSettings.ShowDetailedProgress Then
                ' Shows module and line in the status text only when detailed progress is enabled,
                ' to avoid updating the label for every row otherwise.
                Me.spProgress.Text = ModuleName & " Line " & SavedSourceIndex
            End If

            Dim NodeType As enumNodeType

            ' A null StringID marks a string that was disabled for translation. It gets ID -1 and
            ' a disabled node type. A non-null ID gives an enabled node.
            If ssr.IsStringIDNull Then
                SavedSourceID = -1
                NodeType = enumNodeType.ntSourceCodeStringDisabled
            Else
                SavedSourceID = ssr.StringID
                NodeType = enumNodeType.ntSourceCodeStringEnabled
                ' Fetch the translations List of Language codes
                Dim stid As IStringID
                stid = MLProject.TranslationStore.GetStringID(SavedSourceID)
                ' A cached StringID that the translation store does not know is added again, so
                ' the restored row refers to an existing entry.
                If stid Is Nothing Then
                    Log("Adding new StringID {0} to project database", SavedSourceID)
                    MLProject.TranslationStore.NewStringID(SavedSourceID)
                End If
            End If

            ' Null optional columns get fixed defaults: not hidden, not verbatim, no code element,
            ' relative line -1 and no named resource.
            If ssr.IsIsHiddenNull Then
                SavedSourceIsHidden = False
            Else
                SavedSourceIsHidden = ssr.IsHidden
            End If

            If ssr.IsIsVerbatimNull Then
                SavedSourceIsVerbatim = False
            Else
                SavedSourceIsVerbatim = ssr.IsVerbatim
            End If

            If ssr.IsCodeElementNull Then
                SavedCodeElement = ""
            Else
                SavedCodeElement = ssr.CodeElement
            End If

            If ssr.IsRelativeLineNumberNull Then
                SavedRelativeLineNumber = -1
            Else
                SavedRelativeLineNumber = ssr.RelativeLineNumber
            End If

            If ssr.IsNamedResourceNull Then
                SavedNamedResource = Nothing
            Else
                SavedNamedResource = ssr.NamedResource
                ' A named resource overrides the node type chosen from the StringID, so such a row
                ' is shown as a named resource even when its StringID is null.
                NodeType = enumNodeType.ntNamedResourceEnabled
            End If

            If SavedCodeElement.Length = 0 Then
                NodeTextStr = String.Format(MLString.ml_string(1211, "Line {0}"), SavedSourceIndex)
            Else
                If SavedRelativeLineNumber <= 0 Then
                    NodeTextStr = String.Format("{0}", SavedCodeElement)
                Else
                    NodeTextStr = String.Format("{0}+{1}", SavedCodeElement, SavedRelativeLineNumber)
                End If
            End If

            ' Screen out grid row placeholders
            SourceInfo = New SourceNodeInfo()

            ' Build the SourceNodeInfo which is stored as a control's rowAssociatedObject
            With SourceInfo
                .LineNumber = SavedSourceIndex
                .IndexOnLine = ssr.IndexOnLine
                .StartOfStatement = ssr.StartOfStatement
                .EndOfStatement = ssr.EndOfStatement
                .SourceScanID = ssr.SourceScanID
            End With

            ' Add the data in a grid line
            Dim line As New clsLanguageGridRow(NodeType, cf.MLProject, NodeTextStr, ModuleName, SourceInfo)
            ln.Nodes.Add(line)
            line.IsHidden = SavedSourceIsHidden
            ' AndAlso ensures that IsHiddenBlock is read only when the column is not null. A null
            ' value counts as not a hidden block.
            line.IsHiddenBlock = Not ssr.IsIsHiddenBlockNull AndAlso ssr.IsHiddenBlock
            line.OriginalText = SavedSourceText
            line.StringId = SavedSourceID
            line.IsVerbatim = SavedSourceIsVerbatim
            line.FullName = SavedNamedResource    ' this is not a full name, is the resource name only
            line.SortKey = String.Format("{0}_{1}_{2:D5}_{3:D5}", MLProject.ProjectName, ModuleName, SavedSourceIndex, ssr.IndexOnLine)

            modProgress.IncrementProgressBar()

        Next

        ' Delete the empty component Node from the tree
        If ln.Nodes.Count = 0 Then
            MLProject.RootNodeSource.Nodes.Remove(ln)
            ln = Nothing
        Else
            ' The module node is hidden only when every child row is hidden. A single visible row
            ' keeps the module shown.
            Dim AreAllNodesHidden As Boolean = True
            For Each ChildNode As clsLanguageGridRow In ln.Nodes
                If ChildNode.IsHidden = False Then
                    AreAllNodesHidden = False
                    Exit For
                End If
            Next
            ln.IsHidden = AreAllNodesHidden
        End If

    End Sub

End Class
