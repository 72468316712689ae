Imports EnvDTE
Imports System.Globalization
Imports System.IO
Imports TreeGridViewVirtual

''' <summary>
''' The menus of the tool window for languages (toolbar and the language submenu of the grids), the
''' project properties, the runtime support (resources, runtime language switching, language
''' selection form, ASP.NET upgrade), the merge of duplicate string IDs and the spreadsheets.
''' </summary>
Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' File-format value handed to the workbook's SaveAs in SaveAsOpenDocument, so that Excel
    ''' writes the copy as an OpenDocument spreadsheet and not in the workbook's own format.
    ''' </summary>
    Private Const xlOpenDocumentSpreadsheet As Integer = 60

#Region "Current project"

    ''' <summary>
    ''' The project a toolbar command acts on (see GetCurrentProjectItemAndProject); with several
    ''' active projects and none current, the first one.
    ''' </summary>
    Private Function MenuProject() As clsProject
        ' MenuCommandProject is filled here and then read. It is a field shared with the click
        ' handlers further down, which read it without calling MenuProject again, so they depend
        ' on a drop-down's Opening handler having run this function first.
        GetCurrentProjectItemAndProject(Nothing, MenuCommandProject)
        ' Fallback: with two active projects and no current one, ActiveProjects(0) is used. With
        ' no active projects the result stays Nothing, and the callers exit or disable their
        ' items.
        If MenuCommandProject Is Nothing AndAlso ActiveProjects.Count > 0 Then MenuCommandProject = ActiveProjects(0)
        Return MenuCommandProject
    End Function

    ''' <summary>Shows "(ProjectName)" beside the current-project items of a drop-down.</summary>
    Private Sub ShowMenuProjectName(ByVal Items() As ToolStripMenuItem)
        ' With no project, the localized "(Current project)" text is used; otherwise a project
        ' named Demo shows "(Demo)". ShortcutKeyDisplayString puts the text in the right-hand
        ' column of each item, where a shortcut would normally appear.
        Dim Name As String = If(MenuCommandProject Is Nothing, MLString.ml_string(1658, "(Current project)"), String.Format("({0})", MenuCommandProject.ProjectName))
        For Each Item As ToolStripMenuItem In Items
            Item.ShortcutKeyDisplayString = Name
        Next
    End Sub

#End Region

#Region "Languages"

    ''' <summary>
    ''' One handler serves both the toolbar button and the grid menu item. The dialog returns the
    ''' chosen culture and which sources of prefilled translations to use. Each active project that
    ''' lacks the tag then gets the language, and the chosen sources are looked up for that project.
    ''' </summary>
    Private Sub tsbAddLanguage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAddLanguage.Click, cmiLanguageAddToProject.Click
        Try
            Dim mci As MyCultureInfo = Nothing
            ' The three options start from what is available: the global translation database only
            ' when gdb exists, and each online translator only when its status is mtAvailable. The
            ' dialog can switch them off.
            Dim UseGdb As Boolean = gdb IsNot Nothing
            Dim UseMT As Boolean = MTStatus = enumMtStatus.mtAvailable
            Dim UseGT As Boolean = GTStatus = enumMtStatus.mtAvailable
            Using frm As New frmAddLanguage
                ' Cancel, or OK with no culture chosen, ends the command before any project is
                ' changed.
                If frm.AddLanguage(mci, UseGdb, UseMT, UseGT) <> DialogResult.OK OrElse mci Is Nothing Then Exit Sub
            End Using
            For Each p As clsProject In ActiveProjects.ToList()
                ' Projects that already have the tag are skipped. A language present in some
                ' projects is therefore added only to the others, and no project gets it twice.
                If p.Languages.ExistsByIetfTag(mci.IetfTag) Then Continue For
                Log("Adding language {0} to {1}", mci.IetfTag, p.ProjectName)
                AddLanguageToProject(p, mci.CultureInfo)
                ' The language object is looked up again by its tag after AddLanguageToProject,
                ' because the online lookups below need the project's own instance in their list.
                ' If it is not found, or no source was chosen, nothing is fetched for this
                ' project.
                Dim NewLanguage As MyCultureInfo = p.Languages.GetByIetfTag(mci.IetfTag)
                If NewLanguage Is Nothing OrElse Not (UseGdb OrElse UseMT OrElse UseGT) Then Continue For
                Try
                    ' Both stores stay in bulk mode for all lookups of this project. The Finally
                    ' block switches them back even when a lookup throws, so a failure does not
                    ' leave either store in bulk mode.
                    p.TranslationStore.BulkUpdate = True
                    p.ProjectInfo.BulkUpdate = True
                    If UseGdb Then FindGlobalTranslations(p)
                    ' The translator status is tested again at this point, so a translator that is
                    ' not available when this line runs is skipped even though the user chose it.
                    If UseMT AndAlso MTStatus = enumMtStatus.mtAvailable Then OnlineTranslation(p, enumOnlineTranslator.otMicrosoft, New List(Of MyCultureInfo) From {NewLanguage})
                    If UseGT AndAlso GTStatus = enumMtStatus.mtAvailable Then OnlineTranslation(p, enumOnlineTranslator.otGoogle, New List(Of MyCultureInfo) From {NewLanguage})
                    ' The resources changed by the lookups are written while the project is still
                    ' in bulk mode, before the flags are reset.
                    StoreDirtyResources(p, True)
                Finally
                    p.TranslationStore.BulkUpdate = False
                    p.ProjectInfo.BulkUpdate = False
                End Try
            Next
            ' The grids are redrawn once, after all projects are done, and not once per project.
            InvalidateGrids()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>The language submenu of the grid menu: what fits the clicked language.</summary>
    Private Sub cmiLanguage_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles cmiLanguage.DropDownOpening
        ' IsOriginal is False when no row or project was clicked, which leaves every item enabled.
        Dim IsOriginal As Boolean = MouseClickNode IsNot Nothing AndAlso MouseClickNode.MLProject IsNot Nothing AndAlso MouseClickNode.MLProject.IsOriginalLanguage(MouseClickLang)
        ' The original language cannot be removed, cannot be made original again and has no
        ' missing translations, so all three of those items are disabled for it.
        cmiRemoveLanguage.Enabled = Not IsOriginal
        cmiLanguageOriginal.Enabled = Not IsOriginal
        cmiLanguageOriginal.Checked = IsOriginal
        cmiLanguageGoToNextMissingTranslation.Enabled = Not IsOriginal
    End Sub

    Private Sub cmiRemoveLanguage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiRemoveLanguage.Click
        Try
            If MouseClickLang Is Nothing Then Exit Sub
            Dim Tag As String = MouseClickIetfTag
            Dim ApplyToAll As Boolean
            Using frm As New frmRemoveLanguage
                ' The dialog returns Yes, or anything else for cancel. It also returns through
                ' ApplyToAll whether every active project is meant, or only the project of the
                ' clicked row.
                If frm.RemoveLanguage(MouseClickLang.ToString, ActiveProjects, MouseClickNode.MLProject, ApplyToAll) <> DialogResult.Yes Then Exit Sub
            End Using
            ' ApplyToAll takes every active project; otherwise the list holds only the clicked
            ' row's project.
            Dim Projects As List(Of clsProject) = If(ApplyToAll, ActiveProjects.ToList(), New List(Of clsProject) From {MouseClickNode.MLProject})
            ' FindAll keeps only the projects that have the tag. A project whose original language
            ' is this tag is left unchanged, and each such project gets its own message.
            For Each p As clsProject In Projects.FindAll(Function(x) x.Languages.ExistsByIetfTag(Tag))
                If p.IsOriginalLanguage(Tag) Then
                    clsMessage.ShowMessage(String.Format("{0} is the original language of {1} and is not removed.", MouseClickLang, p.ProjectName), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    RemoveLanguageFromProject(p, Tag)
                End If
            Next
            ' The language columns are rebuilt from scratch, because a language may have left some
            ' projects and the columns are built from the languages of the active projects.
            InitLanguageColumns(Nothing)
            InvalidateGrids()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>The language and its translations leave the project store (and the .rc files).</summary>
    Friend Sub RemoveLanguageFromProject(ByVal MLProject As clsProject, ByVal IetfTag As String)
        Log("Removing language {0} from {1}", IetfTag, MLProject.ProjectName)
        ' The language leaves the translation store first. A project that is not managed code also
        ' keeps its languages in .rc files; GetRcFiles collects those files before the language is
        ' taken out of them.
        MLProject.Languages.RemoveFromPdb(MLProject.TranslationStore, IetfTag)
        If Not MLProject.ManagedCode Then
            MLProject.RcUtil.GetRcFiles()
            MLProject.RcUtil.RemoveLanguageFromRcFiles(IetfTag)
        End If
        ' The list of supported cultures is generated again after the removal.
        MLProject.GenerateSupportedCulturesList()
    End Sub

    Private Sub cmiSetFontForLanguage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiSetFontForLanguage.Click
        Try
            If MouseClickLang Is Nothing Then Exit Sub
            Dim Tag As String = MouseClickIetfTag
            ' The dialog starts from the language's current font. CInt rounds the size, so a 9.75
            ' pt font is offered as 10.
            Dim FontName As String = MouseClickLang.Font.Name
            Dim FontSize As Integer = CInt(MouseClickLang.Font.Size)
            ' The clicked cell's text is used as the sample when it is a string; otherwise the
            ' dialog gets Nothing.
            Dim Sample As String = If(MouseClickCell Is Nothing, Nothing, TryCast(MouseClickCell.Value, String))
            Using frm As New frmSelectFont
                If frm.SelectFont(MouseClickLang.ToString, FontName, FontSize, Sample, MouseClickLang.CultureInfo.NativeName) <> DialogResult.OK Then Exit Sub
            End Using
            ' One Font object is shared by every MyCultureInfo with this tag across the active
            ' projects, and by the matching columns in all three grids. A language that appears in
            ' two projects therefore gets the same font in both.
            Dim NewFont As New Font(FontName, FontSize)
            For Each mci As MyCultureInfo In LanguagesOfActiveProjects().FindAll(Function(m) m.IetfTag = Tag)
                mci.Font = NewFont
            Next
            ' The font of each grid column is set directly, because a column keeps its own Font
            ' property and does not follow MyCultureInfo.Font by itself.
            For Each Grid As TreeGridView In New TreeGridView() {tgvControls, tgvSource, tgvResources}
                For Each Column As clsDgvLanguageTextColumn In Grid.Columns.OfType(Of clsDgvLanguageTextColumn)()
                    If Column.LanguageIetfTag = Tag Then Column.Font = NewFont
                Next
            Next
            InvalidateGrids()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub cmiChangeLanguageIdentification_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiChangeLanguageIdentification.Click
        Try
            If MouseClickLang Is Nothing Then Exit Sub
            Dim NewLanguage As MyCultureInfo = Nothing
            Using frm As New frmChangeLanguage
                ' Nothing is done when the dialog is cancelled, returns no language, or returns
                ' the same tag as before.
                If frm.ChangeLanguage(MouseClickLang, NewLanguage) <> DialogResult.OK OrElse NewLanguage Is Nothing OrElse NewLanguage.IetfTag = MouseClickIetfTag Then Exit Sub
            End Using
            For Each p As clsProject In ActiveProjects
                ' Only the projects whose language collection contains the returned object
                ' regenerate their supported cultures. The columns are then rebuilt for the new
                ' identification.
                If p.Languages.Contains(NewLanguage) Then p.GenerateSupportedCulturesList()
            Next
            InitLanguageColumns(Nothing)
            InvalidateGrids()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>The clicked language becomes the original language of the clicked row's project.</summary>
    Private Sub cmiLanguageOriginal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiLanguageOriginal.Click
        Try
            ' A click on the language that is already original does nothing.
            If MouseClickLang Is Nothing OrElse MouseClickNode.MLProject.IsOriginalLanguage(MouseClickLang) Then Exit Sub
            Dim p As clsProject = MouseClickNode.MLProject
            ' The log line is written before the change, so OriginalIetfTag still holds the old
            ' tag here.
            Log("Original language of {0}: {1} instead of {2}", p.ProjectName, MouseClickIetfTag, p.OriginalIetfTag)
            ' Order of the steps: change the original language, save the properties that hold it,
            ' regenerate the supported cultures, then rebuild the columns that depend on which
            ' language is original.
            p.ChangeOriginalLanguage(MouseClickIetfTag)
            p.ProjectInfo.SaveProperties()
            p.GenerateSupportedCulturesList()
            InitLanguageColumns(Nothing)
            InvalidateGrids()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub cmiLanguageGoToNextMissingTranslation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiLanguageGoToNextMissingTranslation.Click
        Try
            If MouseClickNode Is Nothing OrElse MouseClickLang Is Nothing Then Exit Sub
            ' The search starts at the clicked row of the clicked grid and looks for the next row
            ' whose translation for this tag is missing.
            Dim Found As clsLanguageGridRow = FindNextNode(MouseClickGrid, MouseClickNode, enumGotoNext.gnMissing, MouseClickIetfTag)
            If Found Is Nothing Then
                clsMessage.ShowMessage(ml_string(847, "Not found"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                ' The row found is selected and shown in the column that was clicked, so the user
                ' lands on the missing cell itself.
                ShowNodeInGrid(Found, MouseClickColumn)
            End If
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

#End Region

#Region "Project properties"

    Private Sub tsbProjectProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbProjectProperties.Click
        Try
            ' The dialog acts on the current project or, with none current, on the first active
            ' project. With no active project at all, nothing is shown.
            Dim p As clsProject = MenuProject()
            If p Is Nothing Then Exit Sub
            Using dlg As New frmProjectProperties
                dlg.ShowProjectProperties(p)
            End Using
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

#End Region

#Region "Runtime support"

    Private Sub tsbRuntimeSupportMenu_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles tsbRuntimeSupportMenu.DropDownOpening
        Try
            Dim p As clsProject = MenuProject()
            ' Managed is False when there is no project, which also keeps the Not p.WebProject
            ' tests below from being reached with p = Nothing.
            Dim Managed As Boolean = p IsNot Nothing AndAlso p.ManagedCode
            ' Storing for all projects is offered only when more than one project is active; a
            ' single project is served by the current-project item.
            tsmiStoreResourcesAllProjects.Enabled = ActiveProjects.Count > 1
            tsmiStoreResourcesCurrentProject.Enabled = p IsNot Nothing
            ' Runtime switching and resource import are offered only for managed projects that are
            ' not web projects. The selection form or control is offered for any project that is
            ' not a web project.
            tsmiSupportForRuntimeLanguageSwitching.Enabled = Managed AndAlso Not p.WebProject
            tsmiAddLanguageSelectionFormOrControl.Enabled = p IsNot Nothing AndAlso Not p.WebProject
            tsmiImportResources.Enabled = Managed AndAlso Not p.WebProject
            ' Only these four items act on a single project, so only they show which project that
            ' is.
            ShowMenuProjectName(New ToolStripMenuItem() {tsmiStoreResourcesCurrentProject, tsmiSupportForRuntimeLanguageSwitching, tsmiAddLanguageSelectionFormOrControl, tsmiImportResources})
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiStoreResourcesCurrentProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiStoreResourcesCurrentProject.Click
        Try
            Dim Languages As MyCultureInfoCollection = Nothing
            Dim ScanResourceNames, CleanUp As Boolean
            Using frm As New frmExportToResX
                ' The dialog fills Languages, ScanResourceNames and CleanUp. MenuCommandProject
                ' was set by MenuProject when the drop-down opened.
                If frm.ExportResx(MenuCommandProject, Languages, ScanResourceNames, CleanUp) <> DialogResult.OK Then Exit Sub
            End Using
            StoreResources(MenuCommandProject, Languages, ScanResourceNames, CleanUp)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiStoreResourcesAllProjects_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiStoreResourcesAllProjects.Click
        Try
            Dim Languages As MyCultureInfoCollection = Nothing
            Dim ScanResourceNames, CleanUp As Boolean
            Using frm As New frmExportToResXAllProjects
                If frm.ExportResx(Languages, ScanResourceNames, CleanUp) <> DialogResult.OK Then Exit Sub
            End Using
            ' Each project stores only those of its own languages whose tags the dialog chose. For
            ' example, with de and fr chosen, a project with de and es stores de only.
            For Each p As clsProject In ActiveProjects
                ' SaveSelectedComponents runs before the export for each project.
                p.SaveSelectedComponents()
                Dim ProjectLanguages As New MyCultureInfoCollection
                ProjectLanguages.AddRange(p.Languages.FindAll(Function(m) Languages.ExistsByIetfTag(m.IetfTag)))
                StoreResources(p, ProjectLanguages, ScanResourceNames, CleanUp)
            Next
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the translations of Languages into the resource files of the project: the language
    ''' resx files of the selected forms and controls (of all pages in a web project), of the
    ''' additional resource files and MultiLang.resx, each added to the project with its code
    ''' generator run; the .rc files of a native project. ScanResourceNames first rescans the forms
    ''' through their designers to learn the resource names.
    ''' </summary>
    Friend Sub StoreResources(ByVal MLProject As clsProject, ByVal Languages As MyCultureInfoCollection, ByVal ScanResourceNames As Boolean, ByVal CleanUp As Boolean)
        Log("StoreResources() for {0}: {1} language(s)", MLProject.ProjectName, Languages.Count)
        ' A native project only exports its strings into the .rc files; Languages,
        ' ScanResourceNames and CleanUp play no part for it.
        If Not MLProject.ManagedCode Then
            MLProject.RcUtil.ExportRcStrings()
            Exit Sub
        End If
        ' The user interface stays disabled for the whole managed export. The Finally block
        ' re-enables it and refreshes the project list even when an export step throws.
        EnableUserInterface(False, True)
        Try
            ' The designer rescan runs only for Windows Forms projects that do not scan
            ' InitializeComponents. RescanResourceNames is set on the selected forms just for the
            ' duration of ScanControls and cleared afterwards.
            If ScanResourceNames AndAlso Not MLProject.WebProject AndAlso Not MLProject.ScanInitializeComponents Then
                Dim Selected As List(Of clsFormOrControl) = MLProject.FormsAndControls.WithDesignerSelected
                Selected.ForEach(Sub(f) f.RescanResourceNames = True)
                ShowProgressBar()
                ScanControls(MLProject)
                Selected.ForEach(Sub(f) f.RescanResourceNames = False)
            End If
            ' One array of the project's resx items is built once and shared by all export steps
            ' below.
            Dim ResxPitArray As New clsProjectItemArray(MLProject.Project, clsProjectItemArray.enumFilter.OnlyResX)
            ShowProgressBar()
            If MLProject.WebProject Then
                ' A web project exports every page in every project language, so its progress bar
                ' counts all pages with designer times (languages + 1): 5 pages and 3 languages
                ' give 20 steps. The chosen Languages are not passed to this export.
                InitProgressBar(MLProject.FormsAndControls.WithDesignerCount * (MLProject.Languages.Count + 1), ml_string(338, "Exporting"))
                MLProject.ResXUtil.ExportLocalResxForWebProjects(ResxPitArray)
            Else
                ' Windows Forms count only the selected forms, in the chosen languages, plus one
                ' step per language and one more. For example, 4 selected forms and 2 languages
                ' give 4 × 3 + 2 + 1 = 15 steps.
                InitProgressBar(MLProject.FormsAndControls.WithDesignerSelectedCount * (Languages.Count + 1) + Languages.Count + 1, ml_string(338, "Exporting"))
                MLProject.ResXUtil.ExportLocalResxForWindowsForms(ResxPitArray, Languages, CleanUp)
            End If
            ' The additional global resources and MultiLang.resx are written last, for the chosen
            ' languages, and for web and Windows projects alike.
            MLProject.ResXUtil.ExportAdditionalGlobalResources(ResxPitArray, Languages, enumProgress.WithProgress)
            MLProject.ResXUtil.ExportToResx_AllStr_SelLang(ResxPitArray, Languages, enumProgress.WithProgress)
        Finally
            ShowProjectsList()
            EnableUserInterface(True, True)
        End Try
    End Sub

    Private Sub tsmiImportResources_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiImportResources.Click
        Try
            Dim Languages As MyCultureInfoCollection = Nothing
            Using frm As New frmImportFromResX
                If frm.ImportResx(MenuCommandProject, Languages) <> DialogResult.OK Then Exit Sub
            End Using
            ' The dialog returns the languages to import; they may include languages the project
            ' does not have yet.
            ImportResources(MenuCommandProject, Languages)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' The translations in the language resx files of the forms come into the project store; the
    ''' languages the project lacks are added first.
    ''' </summary>
    Friend Sub ImportResources(ByVal MLProject As clsProject, ByVal Languages As MyCultureInfoCollection)
        Dim LanguageAdded As Boolean = False
        ' Each missing language is added to the store as a new MyCultureInfo built from its
        ' CultureInfo.
        For Each mci As MyCultureInfo In Languages
            If Not MLProject.Languages.ExistsByIetfTag(mci.IetfTag) Then
                MLProject.Languages.AddToPdb(New MyCultureInfo(mci.CultureInfo), MLProject.TranslationStore)
                LanguageAdded = True
            End If
        Next
        ' The project is reinitialized once, and only when at least one language was added.
        If LanguageAdded Then ReinitAfterAddingLanguage(MLProject, True)
        Try
            MLProject.TranslationStore.BulkUpdate = True
            MLProject.ProjectInfo.BulkUpdate = True
            ' The rescan that reads the resx files runs with both stores in bulk mode; the Finally
            ' block switches bulk mode off again even on failure.
            DoubleScan(MLProject, enumScanRestore.Rescan, enumScanRestore.Rescan, True, True)
        Finally
            MLProject.TranslationStore.BulkUpdate = False
            MLProject.ProjectInfo.BulkUpdate = False
        End Try
    End Sub

    Private Sub tsmiAddLanguageSelectionFormOrControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiAddLanguageSelectionFormOrControl.Click
        Try
            Using frm As New frmAddLanguageSelect2
                ' The dialog gets the project and the XAML parser, and does all of its work
                ' itself.
                frm.ShowAddLanguageSelect(MenuCommandProject, XamlParser)
            End Using
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiSupportForRuntimeLanguageSwitching_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiSupportForRuntimeLanguageSwitching.Click
        Try
            Dim p As clsProject = MenuCommandProject
            ' The items are copied into a new list that becomes the dialog's data source. The
            ' check boxes the user ticks there are read back from the same objects by
            ' AddRuntimeSupport.
            Dim Items As New List(Of Object)(RuntimeSupportItems(p))
            ' With no form or control that has a class in its code file, there is nothing to show.
            If Items.Count = 0 Then Exit Sub
            Dim Columns() As String
            Dim Headers() As String
            ' The column sets depend on AlternativeSupport. Columns holds property names of the
            ' item class that the dialog binds to, and Headers holds their captions, in the same
            ' order and with the same length.
            If p.AlternativeSupport Then
                Columns = {"MlUpdateControlsText", "AddCallMlUpdateText", "LocalizableFalseText"}
                Headers = {"ml_UpdateControls()", "Call ml_UpdateControls()", ml_string(838, "Set Localizable=False")}
            Else
                Columns = {"MlUpdateControlsText", "AddHandlerText", "RemoveHandlerText"}
                Headers = {"ml_UpdateControls()", "AddHandler", "RemoveHandler"}
            End If
            Using frm As New ComponentListDialog(tsmiSupportForRuntimeLanguageSwitching.Text, Items, Columns, Headers)
                ' Cancel leaves the code files unchanged.
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            End Using
            AddRuntimeSupport(p, Items)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' A list item per form or control of the project with what its code has of the runtime
    ''' support: clsAltSupportCompListItem for alternative support (ml_UpdateControls, its call,
    ''' Localizable=False), else clsLanguageSwitchingCompListItem (ml_UpdateControls and the handler
    ''' of MlRuntime.LanguageChanged added in the constructor and removed on Disposed).
    ''' </summary>
    Friend Function RuntimeSupportItems(ByVal MLProject As clsProject) As List(Of Object)
        Dim Items As New List(Of Object)
        For Each foc As clsFormOrControl In MLProject.FormsAndControls.WithDesigner
            ' Forms and controls without a class in their code file are left out of the list.
            Dim ClassEl As CodeElement = UserCodeClass(foc)
            If ClassEl Is Nothing Then Continue For
            Dim HasUpdate As Boolean = FindMemberFunction(ClassEl, "ml_UpdateControls") IsNot Nothing
            ' The constructor is looked up as New in Visual Basic, and under the class name in C#.
            Dim Ctor As CodeElement = FindMemberFunction(ClassEl, If(IsVB(foc), "New", ClassEl.Name))
            ' The pattern is anchored at line start and allows only blanks and tabs before the
            ' name. A call inside the constructor counts, but a commented-out call does not,
            ' because of the comment sign before it.
            Dim HasCall As Boolean = Ctor IsNot Nothing AndAlso FindPattern(Ctor, "^[ \t]*ml_UpdateControls", vsFindOptions.vsFindOptionsRegularExpression)
            If MLProject.AlternativeSupport Then
                Dim Item As New clsAltSupportCompListItem(foc, foc.InternalName) With {.ClassName = ClassEl.Name}
                Item.MlUpdateControlsStatus = Tristate(HasUpdate)
                Item.AddCallMlUpdateStatus = Tristate(HasCall)
                ' The Localizable=False column is True when the form is already not localizable.
                Item.LocalizableFalseStatus = Tristate(Not foc.QuickIsLocalizable())
                Item.MlUpdateControlsText = StatusText(Item.MlUpdateControlsStatus)
                Item.AddCallMlUpdateText = StatusText(Item.AddCallMlUpdateStatus)
                Item.LocalizableFalseText = StatusText(Item.LocalizableFalseStatus)
                Items.Add(Item)
            Else
                Dim Item As New clsLanguageSwitchingCompListItem(foc, foc.InternalName) With {.ClassName = ClassEl.Name}
                Item.MlUpdateControlsStatus = Tristate(HasUpdate)
                ' Unlike the constructor call, the handler patterns are searched in the whole
                ' class. An AddHandler or RemoveHandler anywhere in it therefore counts as
                ' present.
                Item.AddHandlerStatus = Tristate(FindPattern(ClassEl, AddHandlerPattern(foc), vsFindOptions.vsFindOptionsRegularExpression))
                Item.RemoveHandlerStatus = Tristate(FindPattern(ClassEl, RemoveHandlerPattern(foc), vsFindOptions.vsFindOptionsRegularExpression))
                Item.MlUpdateControlsText = StatusText(Item.MlUpdateControlsStatus)
                Item.AddHandlerText = StatusText(Item.AddHandlerStatus)
                Item.RemoveHandlerText = StatusText(Item.RemoveHandlerStatus)
                Items.Add(Item)
            End If
        Next
        Return Items
    End Function

    ''' <summary>Does for the selected items what their status says is missing.</summary>
    Friend Sub AddRuntimeSupport(ByVal MLProject As clsProject, ByVal Items As List(Of Object))
        For Each Item As Object In Items
            ' Item is typed Object and read late-bound, so the same loop works with both item
            ' classes. Unticked items are skipped.
            If Not Item.Selected Then Continue For
            ' The code written needs the MlString module (MlRuntime.LanguageChanged, ml_string).
            MLProject.AddMlStringModule(Nothing)
            ' Each item's code file is opened in a TextViewWrapper and saved once, after all of
            ' its changes.
            Dim foc As clsFormOrControl = Item.FormOrControl
            Dim Pit As ProjectItem = foc.UserCodePit
            Dim Status As String = Nothing
            Dim Done As Boolean
            Log("Runtime support for {0}", foc.InternalName)
            Using View As New TextViewWrapper(Pit, MLProject.WebProject)
                ' Only what the status does not show as present is added. An item whose statuses
                ' are all IsTrue is saved without changes.
                If Item.MlUpdateControlsStatus <> enumTristate.IsTrue Then
                    AddMlUpdateControlsProjectItemEx(View, foc, UserCodeClass(foc))
                    Item.MlUpdateControlsText = ml_string(846, "Added")
                End If
                If TypeOf Item Is clsAltSupportCompListItem Then
                    If Item.AddCallMlUpdateStatus <> enumTristate.IsTrue Then
                        ' The call fills Status and Done; Status becomes the text of the item's
                        ' column.
                        AddCallToUpdateControlsProjectItem(View, Pit, UserCodeClass(foc), Status, Done)
                        Item.AddCallMlUpdateText = Status
                    End If
                    ' The text changes to Done only when SetLocalizableFoc reports success.
                    If Item.LocalizableFalseStatus <> enumTristate.IsTrue AndAlso foc.SetLocalizableFoc(False) Then Item.LocalizableFalseText = ml_string(1327, "Done")
                Else
                    If Item.AddHandlerStatus <> enumTristate.IsTrue Then
                        ' The constructor gets ml_UpdateControls() (and is made if missing); the handler follows that call.
                        AddCallToUpdateControlsProjectItem(View, Pit, UserCodeClass(foc), Status, Done)
                        ' The language-specific line is inserted only when the update call is
                        ' found in the constructor; otherwise the column keeps its earlier text.
                        If InsertAfterUpdateCall(View, foc, If(IsVB(foc), "AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls", "MlRuntime.MlRuntime.LanguageChanged += ml_UpdateControls;")) Then Item.AddHandlerText = ml_string(846, "Added")
                    End If
                    If Item.RemoveHandlerStatus <> enumTristate.IsTrue Then
                        If IsVB(foc) Then
                            Dim ClassEl As CodeElement = UserCodeClass(foc)
                            ' Visual Basic gets a new method with Handles Me.Disposed. It is
                            ' inserted at the start of the class's last line, and so ends up just
                            ' before End Class.
                            Dim ep As EditPoint = ClassEl.EndPoint.CreateEditPoint()
                            ep.StartOfLine()
                            Dim Code As String = ep.GetText(ep.LineLength)
                            ' The indentation is that of the End Class line plus four spaces. For
                            ' example, "    End Class" gives Blank of 8 spaces: the Sub line at 8
                            ' and its body at 12.
                            Dim Blank As String = Code.Substring(0, Code.Length - Code.TrimStart().Length) & "    "
                            View.Insert(ep, vbCrLf & Blank & "Private Sub ml_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed" & vbCrLf &
                                        Blank & "    RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls" & vbCrLf & Blank & "End Sub" & vbCrLf)
                            Item.RemoveHandlerText = ml_string(846, "Added")
                        ElseIf InsertAfterUpdateCall(View, foc, "this.Disposed += (s, e) => MlRuntime.MlRuntime.LanguageChanged -= ml_UpdateControls;") Then
                            Item.RemoveHandlerText = ml_string(846, "Added")
                        End If
                    End If
                End If
                View.Save()
            End Using
        Next
    End Sub

    Private Shared Function IsVB(ByVal foc As clsFormOrControl) As Boolean
        Return foc.MLProject.ProgrammingLanguage = enumProgrammingLanguage.clVisualBasic
    End Function

    Private Shared Function AddHandlerPattern(ByVal foc As clsFormOrControl) As String
        ' In Visual Basic the event must be written fully qualified, as
        ' MlRuntime.MlRuntime.LanguageChanged. In C# any "LanguageChanged +=" counts, with or
        ' without spaces before +=.
        Return If(IsVB(foc), "AddHandler[ \t]+MlRuntime\.MlRuntime\.LanguageChanged", "LanguageChanged[ \t]*\+=")
    End Function

    Private Shared Function RemoveHandlerPattern(ByVal foc As clsFormOrControl) As String
        Return If(IsVB(foc), "RemoveHandler[ \t]+MlRuntime\.MlRuntime\.LanguageChanged", "LanguageChanged[ \t]*-=")
    End Function

    Private Shared Function Tristate(ByVal Value As Boolean) As enumTristate
        ' Only IsTrue or IsFalse are produced here.
        Return If(Value, enumTristate.IsTrue, enumTristate.IsFalse)
    End Function

    Private Shared Function StatusText(ByVal Status As enumTristate) As String
        ' IsTrue reads "Already present"; every other status reads "Required".
        Return If(Status = enumTristate.IsTrue, ml_string(845, "Already present"), ml_string(1000, "Required"))
    End Function

    ''' <summary>The class of the code file of a form or control (the first one in it).</summary>
    Private Shared Function UserCodeClass(ByVal foc As clsFormOrControl) As CodeElement
        Dim Pit As ProjectItem = foc.UserCodePit
        ' With no code file, or no code model for it, the result is Nothing, and every caller then
        ' skips the form.
        If Pit Is Nothing OrElse Pit.FileCodeModel Is Nothing Then Return Nothing
        Return FirstClass(Pit.FileCodeModel.CodeElements)
    End Function

    ''' <summary>
    ''' Depth-first search in document order. It descends only into namespaces, so a class nested in
    ''' another class is never returned before its outer class.
    ''' </summary>
    Private Shared Function FirstClass(ByVal Elements As CodeElements) As CodeElement
        For Each ce As CodeElement In Elements
            If ce.Kind = vsCMElement.vsCMElementClass Then Return ce
            If ce.Kind = vsCMElement.vsCMElementNamespace Then
                Dim Found As CodeElement = FirstClass(ce.Children)
                If Found IsNot Nothing Then Return Found
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>Inserts Line after the ml_UpdateControls() call of the constructor.</summary>
    Private Function InsertAfterUpdateCall(ByVal View As TextViewWrapper, ByVal foc As clsFormOrControl, ByVal Line As String) As Boolean
        Dim ClassEl As CodeElement = UserCodeClass(foc)
        Dim Ctor As CodeElement = FindMemberFunction(ClassEl, If(IsVB(foc), "New", ClassEl.Name))
        ' Without a constructor nothing is inserted and False is returned, so the caller keeps the
        ' column text.
        If Ctor Is Nothing Then Return False
        Dim ep As EditPoint = Ctor.StartPoint.CreateEditPoint()
        Dim ep2 As EditPoint = Nothing
        ' The search starts at the constructor and, on a match, moves ep to the start of the match
        ' and ep2 to its end. A match that ends past the constructor's end, in a later member,
        ' counts as not found.
        If Not ep.FindPattern("^[ \t]*ml_UpdateControls", vsFindOptions.vsFindOptionsRegularExpression, ep2) OrElse Not ep2.LessThan(Ctor.EndPoint) Then Return False
        ep.StartOfLine()
        ' The text of the call line supplies the indentation for the new line.
        Dim Code As String = ep.GetText(ep.LineLength)
        ep.LineDown(1)
        ep.StartOfLine()
        ' Inserting at the start of the following line makes the new text the line right after the
        ' call, with the same indentation. For example, "        ml_UpdateControls()" gives a line
        ' indented by 8 spaces.
        View.InsertLine(ep, Code.Substring(0, Code.Length - Code.TrimStart().Length) & Line)
        Return True
    End Function

    ''' <summary>
    ''' A project that was localized for ASP.NET 1.1 (texts set in Page_Load through
    ''' ml_UpdateControls, as pages had no local resources then) gets the ASP.NET 2.0 way: the calls
    ''' leave Page_Load, alternative support is switched off, the pages are scanned again and
    ''' their local resources (App_LocalResources) are written.
    ''' </summary>
    Private Sub tsmiUpgradeASP_1p1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiUpgradeASP_1p1.Click
        Try
            Dim p As clsProject = MenuCommandProject
            ' Only web projects can be upgraded; anything else gets a message and nothing changes.
            If p Is Nothing OrElse Not p.WebProject Then
                clsMessage.ShowMessage(ml_string(841, "Not supported for this project type"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' Nothing changes unless the user confirms with OK.
            If clsMessage.ShowMessage(String.Format("{0}:{1}The calls of ml_UpdateControls() are removed from Page_Load, alternative support is switched off and the local resources of the pages are written.", p.ProjectName, vbCrLf), _
                                      MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.OK Then Exit Sub
            For Each foc As clsFormOrControl In p.FormsAndControls.WithDesigner
                Dim ClassEl As CodeElement = UserCodeClass(foc)
                If ClassEl Is Nothing Then Continue For
                Dim Text As String = Nothing
                Dim Done As Boolean
                ' Each page's code file is opened in web mode. SaveConditional writes it back
                ' after the removal.
                Using View As New TextViewWrapper(foc.UserCodePit, True)
                    RemoveCallToUpdateControlsProjectItem(View, ClassEl, Text, Done)
                    View.SaveConditional()
                End Using
                ' Text is the result returned by the removal, logged per page.
                Log("Upgrade of {0}: {1}", foc.InternalName, Text)
            Next
            ' Order of the steps: alternative support is switched off first, then the pages are
            ' scanned from their HTML, and then the local resources are written in all project
            ' languages, with no designer rescan and no cleanup.
            p.AlternativeSupport = False
            HtmlScanOnly(p)
            StoreResources(p, p.Languages, False, False)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' A plain list of components with a check box each and the state of the columns given, for the
    ''' runtime support items.
    ''' </summary>
    Private Class ComponentListDialog
        Inherits Form

        Public Sub New(ByVal Title As String, ByVal Items As List(Of Object), ByVal Columns() As String, ByVal Headers() As String)
            Text = Title
            ' Fixed starting size, centered over the tool window that owns the dialog.
            Size = New Size(760, 400)
            StartPosition = FormStartPosition.CenterParent
            Dim Grid As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .RowHeadersVisible = False, _
                                               .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            ' The check-box column, bound to Selected, is the only editable column; every other
            ' column is read-only.
            Grid.Columns.Add(New DataGridViewCheckBoxColumn With {.DataPropertyName = "Selected", .HeaderText = "", .FillWeight = 15})
            Grid.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "ComponentName", .HeaderText = ml_string(498, "Select Components"), .ReadOnly = True})
            For i As Integer = 0 To Columns.Length - 1
                ' One text column per pair of Columns(i) and Headers(i); the two arrays must have
                ' the same length.
                Grid.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = Columns(i), .HeaderText = Headers(i), .ReadOnly = True})
            Next
            ' Through the BindingSource, ticking a check box writes Selected into the item object
            ' itself, which is the same object the caller later passes on to AddRuntimeSupport.
            Grid.DataSource = New BindingSource With {.DataSource = Items}
            Dim Buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
            Dim btCancel As New Button With {.Text = ml_string(43, "Cancel"), .DialogResult = DialogResult.Cancel}
            Dim btOk As New Button With {.Text = ml_string(62, "Add Now"), .DialogResult = DialogResult.OK}
            ' With right-to-left flow, the first control added, Cancel, sits at the far right, and
            ' Add Now sits to its left.
            Buttons.Controls.AddRange(New Control() {btCancel, btOk})
            Controls.Add(Grid)
            Controls.Add(Buttons)
            ' Enter confirms the dialog and Esc cancels it.
            AcceptButton = btOk
            CancelButton = btCancel
        End Sub
    End Class

#End Region

#Region "Merge duplicate string IDs"

    Private Sub tsmiMergeDuplicateStringIDs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiMergeDuplicateStringIDs.Click
        Try
            ' The project remembered from the last menu opening is used; MenuProject is called
            ' only when none is remembered.
            Dim p As clsProject = If(MenuCommandProject, MenuProject())
            ' The merge dialog works from the project's original language, so a project without
            ' one is skipped.
            If p Is Nothing OrElse p.OriginalCultureInfo Is Nothing Then Exit Sub
            Dim Items As IList(Of clsMergeItem) = Nothing
            Using frm As New frmMergeDuplicateStringIDs2
                If frm.MergeTranslations(p.OriginalCultureInfo, Items) <> DialogResult.OK OrElse Items Is Nothing Then Exit Sub
            End Using
            MergeStringIDs(Items)
            InvalidateGrids()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Each item's string ID gives way to its NewStringID: the target takes over the translations
    ''' it lacks, the texts in the source code, the properties and the resource rows get the new ID,
    ''' and the old ID leaves the store.
    ''' </summary>
    Friend Sub MergeStringIDs(ByVal Items As IList(Of clsMergeItem))
        For Each Item As clsMergeItem In Items
            Dim Store As ITranslationStore = Item.TranslationStore
            Dim OldId As Integer = Item.Translation.ID
            Dim NewId As Integer = Item.NewStringID
            ' An item is skipped when NewStringID is -1, when it equals the old ID, or when the
            ' old ID is no longer in the store. The last case covers a second item with the same
            ' old ID, once an earlier item has already merged and removed it.
            If NewId = -1 OrElse NewId = OldId OrElse Store.GetStringID(OldId) Is Nothing Then Continue For
            Log("Merging string ID {0} into {1}", OldId, NewId)
            ' ToList takes the translations before any are added. Only languages the target lacks
            ' are copied, with text and status, so an existing target translation wins: old has de
            ' and fr, new has de, and only fr is copied.
            For Each t As ITranslation In Store.TranslationsForID(OldId).ToList()
                If Store.TranslationForIDAndLang(NewId, t.IetfTag) Is Nothing Then
                    Store.AddTranslation(NewId, t.IetfTag, t.Text, t.Status, Nothing, Nothing, Nothing)
                End If
            Next
            Dim Nodes As List(Of clsLanguageGridRow) = Nothing
            ' The rows that use the old ID are collected and split by type. Source-code rows and
            ' additional-resource rows get their IDs changed where they are stored, and every
            ' other row counts as a property.
            GetNodesForStringId(Store, OldId, Nodes)
            UpdateStringIdsInSourceCodeForNodes(Nodes.FindAll(Function(n) IsSourceCode(n.NodeType)), NewId)
            UpdateStringIdsInResourcesForNodes(Nodes.FindAll(Function(n) IsAdditionalResources(n.NodeType)), NewId)
            UpdateStringIdsInPropertiesForNodes(Nodes.FindAll(Function(n) Not IsSourceCode(n.NodeType) AndAlso Not IsAdditionalResources(n.NodeType)), NewId)
            ' Every active project that shares this store gets its property records that still
            ' point at the old ID redirected, and its properties saved.
            For Each p As clsProject In ActiveProjects.Where(Function(x) x.TranslationStore Is Store)
                For Each Component As String In p.ProjectInfo.Components.ToList()
                    For Each Prop As IControlProperty In p.ProjectInfo.PropertiesForComponent(Component).ToList()
                        If Prop.StringID = OldId Then p.ProjectInfo.SetStringID(Prop, NewId)
                    Next
                Next
                p.ProjectInfo.SaveProperties()
            Next
            ' The old ID is removed only after every reference to it has been moved to the new
            ' one.
            Store.RemoveStringID(Store.GetStringID(OldId))
        Next
    End Sub

#End Region

#Region "Spreadsheets"

    Private Sub tsbExcelMenu_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles tsbExcelMenu.DropDownOpening
        Try
            ' All four export and import items need a project, so they are enabled or disabled
            ' together.
            Dim ProjectOK As Boolean = MenuProject() IsNot Nothing
            For Each Item As ToolStripMenuItem In New ToolStripMenuItem() {tsmiExcelExport, tsmiExceIImport, tsmiOpenDocumentExport, tsmiOpenDocumentImport}
                Item.Enabled = ProjectOK
            Next
            ' Only the import items get the project name, because the imports go into that
            ' project.
            ShowMenuProjectName(New ToolStripMenuItem() {tsmiExceIImport, tsmiOpenDocumentImport})
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiExcelExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiExcelExport.Click
        Try
            Using dlg As New frmExcelCommonExport
                dlg.ShowExcelExport(MenuCommandProject, IsLicensed)
            End Using
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' The export dialog writes the workbook, which is then saved again as an OpenDocument
    ''' spreadsheet (.ods) beside it.
    ''' </summary>
    Private Sub tsmiOpenDocumentExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiOpenDocumentExport.Click
        Try
            Dim FileName As String
            ' The time is taken before the dialog opens. Only a workbook written during this
            ' command, with a last write time at or after Started, is converted.
            Dim Started As Date = Date.Now
            Using dlg As New frmExcelCommonExport
                dlg.Text = tsmiOpenDocumentExport.Text
                If dlg.ShowExcelExport(MenuCommandProject, IsLicensed) <> DialogResult.OK Then Exit Sub
                FileName = dlg.fnSpreadsheetFile.FileName
            End Using
            ' The structured format without a template writes no workbook (and has said so); an older one isn't converted.
            If File.Exists(FileName) AndAlso File.GetLastWriteTime(FileName) >= Started Then SaveAsOpenDocument(FileName)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>Saves the workbook FileName as FileName.ods (xlOpenDocumentSpreadsheet); returns that name.</summary>
    Friend Function SaveAsOpenDocument(ByVal FileName As String) As String
        ' Path.ChangeExtension keeps the folder and base name, so Texts.xlsx is saved as Texts.ods
        ' beside it.
        Dim OdsName As String = Path.ChangeExtension(FileName, ".ods")
        WithExcel(Sub(ExcelApp)
                      Dim Book As Object = ExcelApp.Workbooks.Open(FileName)
                      Try
                          Book.SaveAs(OdsName, xlOpenDocumentSpreadsheet)
                      Finally
                          ' Close(False) closes without saving further changes. The Finally block
                          ' closes the workbook even when SaveAs throws.
                          Book.Close(False)
                      End Try
                  End Sub)
        Log("Saved {0} as {1}", FileName, OdsName)
        Return OdsName
    End Function

    Private Sub tsmiExceIImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiExceIImport.Click
        SpreadsheetImport(tsmiExceIImport.Text, ml_string(482, "Excel files (*.xls)|*.xls|All files (*.*)|*.*"))
    End Sub

    Private Sub tsmiOpenDocumentImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiOpenDocumentImport.Click
        SpreadsheetImport(tsmiOpenDocumentImport.Text, "OpenDocument spreadsheets (*.ods)|*.ods|All files (*.*)|*.*")
    End Sub

    Private Sub SpreadsheetImport(ByVal Title As String, ByVal Filter As String)
        Try
            Dim FileName As String
            ' The dialog opens in the folder of the last spreadsheet used.
            Using dlg As New OpenFileDialog With {.Title = Title, .Filter = Filter, .InitialDirectory = AddInSettings.ExcelRecentDirectory}
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                FileName = dlg.FileName
            End Using
            ' The folder is remembered, and the registry written, only when it differs from the
            ' stored one.
            If AddInSettings.ExcelRecentDirectory <> Path.GetDirectoryName(FileName) Then
                AddInSettings.ExcelRecentDirectory = Path.GetDirectoryName(FileName)
                AddInSettings.SaveToRegistry()
            End If
            ImportSpreadsheetFile(MenuCommandProject, FileName)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Imports the translations of a workbook (.xls, .xlsx, .ods) in one of the export formats: the
    ''' whole-workbook formats first (structured, then multiple projects), else every sheet in the
    ''' standard or the simple format. False (after telling the user) when no format fits.
    ''' </summary>
    Friend Function ImportSpreadsheetFile(ByVal MLProject As clsProject, ByVal FileName As String) As Boolean
        Dim Imported As Boolean = False
        Dim LangAdded As Boolean = False
        ' The formats stop at the unlicensed limit with one of these progress texts.
        Dim LimitTexts() As String = {String.Format(ml_string(800, "Limited to {0} strings in the unlicensed version"), 100), String.Format(ml_string(266, "Unlicensed version is limited to {0} translations."), 100)}
        Dim Limit As String = Nothing
        Log("Spreadsheet import of {0} into {1}", FileName, MLProject.ProjectName)
        ' The progress bar is shown for the whole import. The Finally block switches back to the
        ' project list even when Excel fails.
        ShowProgressBar()
        Try
            WithExcel(Sub(ExcelApp)
                          Dim Book As Object = ExcelApp.Workbooks.Open(FileName)
                          Try
                              ' One dictionary of original IDs is shared by every format and sheet
                              ' imported from this workbook.
                              Dim OrigIDs As New Wintellect.PowerCollections.OrderedMultiDictionary(Of String, Integer)(False)
                              ' The whole-workbook formats are tried in order. The first format
                              ' that accepts the workbook imports it, and no other format is
                              ' tried.
                              For Each Format As ifSpreadsheet In New ifSpreadsheet() {New clsStructuredExcel, New clsMultipleProjectSimpleExcel}
                                  If Format.CheckWorkbookFormat(Book, Nothing) Then
                                      HookProgress(Format)
                                      ' A progress text that matches a limit text is kept in
                                      ' Limit; if more than one comes, the last wins. It is shown
                                      ' only after Excel is closed.
                                      AddHandler Format.ProgressText, Sub(Text) If LimitTexts.Contains(Text) Then Limit = Text
                                      Format.ImportFromWorkbook(MLProject, Book, AddInSettings.ImportSetStatusOfAllTexts, MLProject.ReallyShowEscapeSequences, Format.GetLanguagesFromWorkbook(MLProject, Book), LangAdded, OrigIDs)
                                      Imported = True
                                      Exit For
                                  End If
                              Next
                              ' Exit Sub leaves only the lambda; the Finally block still closes
                              ' the workbook.
                              If Imported Then Exit Sub
                              For Each Sheet As Object In Book.Worksheets
                                  ' Each sheet is tested with the standard format before the
                                  ' simple one, and at most one format imports a given sheet.
                                  ' Every matching sheet is imported, so a workbook with three
                                  ' matching sheets is imported three times, all into MLProject.
                                  For Each Format As ifSpreadsheet In New ifSpreadsheet() {New clsStandardExcel, New clsSimpleExcel}
                                      If Format.CheckWorksheetFormat(Sheet) Then
                                          HookProgress(Format)
                                          AddHandler Format.ProgressText, Sub(Text) If LimitTexts.Contains(Text) Then Limit = Text
                                          Format.ImportFromWorksheet(MLProject, Sheet, AddInSettings.ImportSetStatusOfAllTexts, MLProject.ReallyShowEscapeSequences, Format.GetLanguagesFromWorksheet(MLProject, Sheet), LangAdded, OrigIDs)
                                          Imported = True
                                          Exit For
                                      End If
                                  Next
                              Next
                              If Not Imported Then
                                  clsMessage.ShowMessage(String.Format("{0}{1}holds no sheet in a format of the spreadsheet export.", FileName, vbCrLf), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                              End If
                          Finally
                              Book.Close(False)
                          End Try
                      End Sub)
        Finally
            ShowProjectsList()
        End Try
        ' These steps run after Excel has quit: the limit message, then one reinitialization if
        ' the import added languages.
        If Limit IsNot Nothing Then clsMessage.ShowMessage(Limit, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If LangAdded Then ReinitAfterAddingLanguage(MLProject, True)
        ' The dirty resources of every active project are written, not only those of MLProject.
        For Each p As clsProject In ActiveProjects
            StoreDirtyResources(p, True)
        Next
        InvalidateGrids()
        Return Imported
    End Function

    ''' <summary>
    ''' Runs Work with Excel (CreateObject("Excel.Application")) under en-US and quits it afterwards;
    ''' tells the user when Excel cannot be started.
    ''' </summary>
    Private Sub WithExcel(ByVal Work As Action(Of Object))
        ' The thread's culture is saved here and restored in the Finally block. In between, the
        ' late-bound Excel calls run under en-US, whatever the user's culture.
        Dim CurrentCulture As CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim ExcelApp As Object = Nothing
        Try
            System.Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
            Try
                ' Any failure to create Excel is caught here. The user gets a message, and Work is
                ' not run.
                ExcelApp = CreateObject("Excel.Application")
            Catch
                ExcelApp = Nothing
            End Try
            If ExcelApp Is Nothing Then
                clsMessage.ShowMessage(ml_string(324, "Unable to start Excel.") & vbCrLf & _
                                ml_string(325, "Excel must be installed to perform Excel Import or Export."), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            Work(ExcelApp)
        Finally
            ' Excel is quit even when Work throws. The culture is restored after that, in the same
            ' Finally block.
            If ExcelApp IsNot Nothing Then ExcelApp.Quit()
            System.Threading.Thread.CurrentThread.CurrentCulture = CurrentCulture
        End Try
    End Sub

    Private Sub HookProgress(ByVal Format As ifSpreadsheet)
        ' Each import creates new format objects, so these handlers are added to a fresh object
        ' each time. The progress texts go to the status label.
        AddHandler Format.ProgressText, Sub(Text) spProgress.Text = Text
        ' ProgressInit uses only Max, with the current status text as the caption; Min is not
        ' used.
        AddHandler Format.ProgressInit, Sub(Min, Max) InitProgressBar(Max, spProgress.Text)
        AddHandler Format.ProgressValue, Sub(Value) SetProgressBar(Value)
    End Sub

#End Region

End Class
