' Shows a modal grid of cleanup steps that strip multi-language support from one project or from
' all active projects, then carries out the checked steps when OK is pressed. RemoveSupport scans
' the chosen projects to decide which steps apply. It then builds mActionList in display order,
' adds one checkbox column per project and opens the dialog. The grid draws its cells through
' CellValueNeeded: each row is the action at the same index of mActionList, column 0 is its name,
' column 1 its Selected flag and column 2 onward its per-project done flag. btOK_Click walks the
' projects and, for each one, runs the selected actions in a fixed order, repainting each result
' cell as soon as it is set.
Imports EnvDTE
Imports System.Text.RegularExpressions

Friend Class frmRemoveSupportAllProjects

#Region "Declarations"

    ''' <summary>
    ''' There is one field per cleanup step so btOK_Click can test each step by name. The seven
    ''' steps that depend on the kind of project are only created when a chosen project needs them,
    ''' which is why btOK_Click checks those with IsNot Nothing before reading Selected.
    ''' </summary>
    Private ActionRemoveMlStringModule As clsSupportActionAllProjects
    Private ActionDeleteMlStringModule As clsSupportActionAllProjects
    Private ActionRemoveMlStringCalls As clsSupportActionAllProjects
    Private ActionRemoveUsingMultiLang As clsSupportActionAllProjects
    Private ActionRemoveMlHideComments As clsSupportActionAllProjects
    Private ActionRemoveProjectDatabase As clsSupportActionAllProjects
    Private ActionDeleteProjectDatabase As clsSupportActionAllProjects
    Private ActionRemoveMultiLangResx As clsSupportActionAllProjects
    Private ActionRemoveLocalResxSpecific As clsSupportActionAllProjects
    Private ActionSetLocalizableFalse As clsSupportActionAllProjects
    Private ActionRemoveMetaResourcekey As clsSupportActionAllProjects
    Private ActionRemoveMLNamespace As clsSupportActionAllProjects
    Private ActionRemoveStaticReferences As clsSupportActionAllProjects

    ''' <summary>
    ''' This holds the grid rows in display order, so an action's index here is its row index in
    ''' dgvActions and the row CellValueNeeded reads.
    ''' </summary>
    Private mActionList As List(Of clsSupportActionAllProjects)
    ''' <summary>
    ''' These are the projects shown as columns; the project at index k owns grid column k + 2,
    ''' after the fixed name and Selected columns.
    ''' </summary>
    Private mProjectsInThisDialog As List(Of clsProject)

#End Region

    ''' <summary>
    ''' Builds the list of steps that fit the chosen projects, adds a result column per project and
    ''' shows the dialog modally. With no argument, every project in ActiveProjects is included.
    ''' </summary>
    Public Function RemoveSupport(Optional ByVal SingleProject As clsProject = Nothing) As DialogResult
        Dim HasManagedCode As Boolean = False
        Dim HasUnmanagedCode As Boolean = False
        Dim HasWebProject As Boolean = False
        Dim HasFormsOrControls As Boolean = False
        Dim HasWpfFormsOrControls As Boolean = False
        Dim HasCSharpCode As Boolean = False

        ' The list is rebuilt on each call, so the columns and indexes always match the projects
        ' passed this time.
        mProjectsInThisDialog = New List(Of clsProject)
        If SingleProject Is Nothing Then
            'Remove multi-language support from all MultiLang projects
            mProjectsInThisDialog.AddRange(ActiveProjects)
        Else
            'Remove multi-language support for the current project only
            mProjectsInThisDialog.Add(SingleProject)
        End If

        ' These flags decide which conditional rows appear. For example, a single C# web project
        ' sets HasManagedCode, HasWebProject and HasCSharpCode but not HasFormsOrControls, so the
        ' meta:resourcekey and using rows are added while Set Localizable=False is not.
        For Each p As clsProject In mProjectsInThisDialog
            If p.ManagedCode Then
                HasManagedCode = True

                If p.WebProject Then
                    HasWebProject = True
                Else
                    HasFormsOrControls = True
                    ' Only non-web managed projects are checked for WPF forms, so a web project
                    ' never turns on the x:static and xmlns rows.
                    If p.FormsAndControls.WpfCount > 0 Then
                        HasWpfFormsOrControls = True
                    End If
                End If

                If p.ProgrammingLanguage = enumProgrammingLanguage.clCSharp Then
                    HasCSharpCode = True
                End If
            Else
                HasUnmanagedCode = True
            End If
        Next

        ' The order of the Add calls below is the row order the user sees.
        mActionList = New List(Of clsSupportActionAllProjects)

        'Remove ml_string() function calls
        ActionRemoveMlStringCalls = New clsSupportActionAllProjects(ml_string(1325, "Remove ml_string() function calls"))
        mActionList.Add(ActionRemoveMlStringCalls)

        'Remove MLHIDE comments
        ActionRemoveMlHideComments = New clsSupportActionAllProjects(ml_string(1324, "Remove MLHIDE comments"))
        ' MLHIDE removal starts unchecked, as does deleting the project database further down, so
        ' both must be chosen explicitly.
        ActionRemoveMlHideComments.Selected = False
        mActionList.Add(ActionRemoveMlHideComments)

        'Removing the MLString module is just hiding it from the solution explorer
        ActionRemoveMlStringModule = New clsSupportActionAllProjects(ml_string(1323, "Remove MLString module"))
        ' The remove and delete rows for the module are separate, but btOK_Click treats a checked
        ' Delete as implying Remove.
        mActionList.Add(ActionRemoveMlStringModule)

        'Deleting MLString permanently deletes the MLString module from the disk
        ActionDeleteMlStringModule = New clsSupportActionAllProjects(ml_string(1322, "Delete MLString module"))
        mActionList.Add(ActionDeleteMlStringModule)

        'Remove using Multilang
        If HasCSharpCode Then
            ActionRemoveUsingMultiLang = New clsSupportActionAllProjects("Remove using Multilang;")
            mActionList.Add(ActionRemoveUsingMultiLang)
        End If

        'Remove meta:resourcekey calls
        If HasWebProject Then
            ActionRemoveMetaResourcekey = New clsSupportActionAllProjects(ml_string(1321, "Remove meta:resourcekey attributes"))
            mActionList.Add(ActionRemoveMetaResourcekey)
        End If

        'Remove and delete resources
        If HasWpfFormsOrControls Then
            'Remove x:static references
            ActionRemoveStaticReferences = New clsSupportActionAllProjects(ml_string(1319, "Remove x:static references"))
            mActionList.Add(ActionRemoveStaticReferences)

            'Remove top-level xmlns:ml_resources attributes
            ActionRemoveMLNamespace = New clsSupportActionAllProjects(ml_string(1320, "Remove xmlns attribute for ml_resources namespace"))
            mActionList.Add(ActionRemoveMLNamespace)
        End If

        ' Both resx rows are offered for any managed project, web or not.
        If HasManagedCode Then
            'Remove Multilang (global) resources
            ActionRemoveMultiLangResx = New clsSupportActionAllProjects(ml_string(1317, "Remove Multilang (global) resources"))
            mActionList.Add(ActionRemoveMultiLangResx)

            'Remove local resources (specific languages)
            ActionRemoveLocalResxSpecific = New clsSupportActionAllProjects(ml_string(1318, "Remove local resources (specific languages)"))
            mActionList.Add(ActionRemoveLocalResxSpecific)
        End If

        If HasFormsOrControls Then
            'Set Localizable=False
            ActionSetLocalizableFalse = New clsSupportActionAllProjects(ml_string(838, "Set Localizable=False"))
            mActionList.Add(ActionSetLocalizableFalse)
        End If

        If HasUnmanagedCode Then
            'Must the TypeLib files possibly be deleted?
            'How do we get all the names of the typelib files?
        End If

        'Remove project database
        ActionRemoveProjectDatabase = New clsSupportActionAllProjects(ml_string(1316, "Remove project database"))
        ' The project database rows are added for every project kind, after all conditional rows,
        ' so they always sit at the bottom.
        mActionList.Add(ActionRemoveProjectDatabase)

        'Delete project database
        ActionDeleteProjectDatabase = New clsSupportActionAllProjects(ml_string(1315, "Delete project database"))
        ActionDeleteProjectDatabase.Selected = False
        mActionList.Add(ActionDeleteProjectDatabase)

        'Create checkbox column for each project
        Dim i As Integer
        ' Each chosen project gets a result column; these are appended after the two fixed
        ' columns, matching the ColumnIndex - 2 mapping in CellValueNeeded.
        For i = 0 To mProjectsInThisDialog.Count - 1
            Dim p As clsProject = mProjectsInThisDialog(i)

            Dim Column As New clsDgvBooleanColumn
            ' With Fill mode, FillWeight sets this column's share of the spare width relative to
            ' the other fill columns.
            Column.FillWeight = 25
            Column.Resizable = DataGridViewTriState.[False]
            Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Column.HeaderText = p.ProjectName
            Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft

            ' Setting RowCount to mActionList.Count right after this loop makes the grid ask
            ' CellValueNeeded for every cell of the new layout.
            dgvActions.Columns.Add(Column)
        Next

        'Initialize DataGridView
        dgvActions.RowCount = mActionList.Count

        'Show dialog
        ShowDialog()
        ' ShowDialog blocks until the form closes, so any OK work has already run when this value
        ' is returned.
        Return Me.DialogResult

    End Function

    ''' <summary>
    ''' Runs every selected action for each project in turn, setting that project's done flag per
    ''' action and repainting the cell at once. Any exception stops the remaining projects and
    ''' actions and is reported in frmError.
    ''' </summary>
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Try
            'Clear all previously selected action.
            'E.g. the first time thru we clear "Remove using statement for Multi-Language".
            'Obviously since that action applies only to C# projects.
            'If we select Remove multi-language support from SampleWebApplicationCSharp.
            'Then add Module1.vb to SampleWinFormsVbExpress.
            'Then change our selection to just SampleWinFormsVbExpress.
            'Without clearing, both SampleWebApplicationCSharp AND SampleWinFormsVbExpress will be seleted.
            'Odd but true.
            For Each action In mActionList
                ' This resets every per-project done flag so the grid only shows what this run
                ' achieved.
                For Each p As clsProject In mProjectsInThisDialog
                    action(p) = False
                Next
            Next

            ' This repaints the whole grid so the cleared flags show before work starts.
            dgvActions.Invalidate()

            For Each p As clsProject In mProjectsInThisDialog
                ' This value is the grid column of p, since the two fixed columns come first: the
                ' project at index 1 lands in column 3. It is passed as InvalidateCell's first
                ' argument, which DataGridView takes as the column index, while ColumnIndex
                ' supplies the action's row.
                Dim RowIndex As Integer = mProjectsInThisDialog.IndexOf(p) + 2
                Dim ColumnIndex As Integer

                'Remove ml_string() function calls
                If ActionRemoveMlStringCalls.Selected Then
                    ' The action's position in mActionList is its grid row.
                    ColumnIndex = mActionList.IndexOf(ActionRemoveMlStringCalls)
                    Dim Nodes As New List(Of clsLanguageGridRow)
                    ' This collects p's enabled rows from the global source-string tree and hands
                    ' them to the tool window with False as the first argument.
                    GetEnabledNodesForProject(p, tgvSourceGlobal.Nodes, Nodes)
                    controlToolWindow.SelectOrDeselectSourceNodes(False, Nodes, False, False)
                    ActionRemoveMlStringCalls(p) = True
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    ' Update paints the invalidated cell immediately, so progress is visible while
                    ' the loop is still busy with later work.
                    dgvActions.Update()
                End If

                'Remove MLHIDE comments
                If ActionRemoveMlHideComments.Selected Then
                    ColumnIndex = mActionList.IndexOf(ActionRemoveMlHideComments)
                    Dim Nodes As New List(Of clsLanguageGridRow)
                    ' p's hidden rows in the source tree are gathered and passed to
                    ' ShowOrHideSourceNodes with False.
                    GetHiddenNodesForProject(p, tgvSourceGlobal.Nodes, Nodes)
                    controlToolWindow.ShowOrHideSourceNodes(False, Nodes, False)
                    ActionRemoveMlHideComments(p) = True
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If

                'Remove MLString module
                If ActionRemoveMlStringModule.Selected OrElse ActionDeleteMlStringModule.Selected Then
                    ' Both rows' indexes are needed because a found module can update both the
                    ' Delete row and the Remove row.
                    Dim ColumnIndex1 As Integer = mActionList.IndexOf(ActionRemoveMlStringModule)
                    Dim ColumnIndex2 As Integer = mActionList.IndexOf(ActionDeleteMlStringModule)
                    Dim pit As ProjectItem = p.GetPit(p.MlStringModuleName)
                    ' If the module is not a project item, the Remove row is set to False with a
                    ' Not found status and the disk check below still runs.
                    If pit IsNot Nothing Then
                        If ActionDeleteMlStringModule.Selected Then
                            ActionDeleteMlStringModule(p) = True
                            ActionDeleteMlStringModule.StatusText = ml_string(1326, "Deleted")
                            ' Delete acts on the project item; the block below then deletes the
                            ' file at CodeDirectory only if it still exists.
                            pit.Delete()
                            dgvActions.InvalidateCell(RowIndex, ColumnIndex2)
                            dgvActions.Update()
                        Else
                            ' Remove only takes the item out of the project and leaves the file on
                            ' disk.
                            pit.Remove()
                        End If

                        ActionRemoveMlStringModule(p) = True
                        ActionRemoveMlStringModule.StatusText = ml_string(798, "Removed")
                    Else
                        ActionRemoveMlStringModule(p) = False
                        ActionRemoveMlStringModule.StatusText = ml_string(847, "Not found")
                    End If
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex1)
                    dgvActions.Update()
                End If

                'Delete MLString
                If ActionDeleteMlStringModule.Selected Then
                    'Delete MLString.vb from disk
                    ColumnIndex = mActionList.IndexOf(ActionDeleteMlStringModule)
                    ' If pit.Delete above already removed the file, Exists is False and the flag
                    ' and status set earlier stay as they were.
                    Dim FilePath As String = p.CodeDirectory & "\" & p.MlStringModuleName
                    If IO.File.Exists(FilePath) Then
                        IO.File.Delete(FilePath)
                        ActionDeleteMlStringModule(p) = True
                        ActionDeleteMlStringModule.StatusText = ml_string(1326, "Deleted")
                    End If
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If

                'Remove using Multilang
                If ActionRemoveUsingMultiLang IsNot Nothing AndAlso ActionRemoveUsingMultiLang.Selected Then
                    ColumnIndex = mActionList.IndexOf(ActionRemoveUsingMultiLang)
                    ' The filter excludes designer files, so only files with a code model are
                    ' passed to RemoveUsingMultiLang.
                    Dim ProjectItems As New clsProjectItemArray(p.Project, clsProjectItemArray.enumFilter.WithFileCodeModelExceptDesigner)
                    For Each pit As ProjectItem In ProjectItems
                        RemoveUsingMultiLang(pit)
                    Next
                    ActionRemoveUsingMultiLang(p) = True
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If

                'Remove meta:resourcekey
                If ActionRemoveMetaResourcekey IsNot Nothing AndAlso ActionRemoveMetaResourcekey.Selected Then
                    ColumnIndex = mActionList.IndexOf(ActionRemoveMetaResourcekey)
                    Dim Nodes As New List(Of clsLanguageGridRow)
                    ' This gathers p's enabled rows from the global controls tree and passes them,
                    ' together with p, to SelectOrDeselectHtmlNodes with False.
                    GetEnabledNodesForProject(p, tgvControlsGlobal.Nodes, Nodes)
                    controlToolWindow.SelectOrDeselectHtmlNodes(p, False, Nodes)
                    GetHiddenNodesForProject(p, tgvControlsGlobal.Nodes, Nodes)
                    controlToolWindow.ShowOrHideControlsAndHtmlNodes(False, Nodes)
                    ActionRemoveMetaResourcekey(p) = True
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If

                'Remove x:static references
                If ActionRemoveStaticReferences IsNot Nothing AndAlso ActionRemoveStaticReferences.Selected Then
                    ColumnIndex = mActionList.IndexOf(ActionRemoveStaticReferences)
                    Dim ControlNodes As New List(Of clsLanguageGridRow)
                    ' Enabled rows for every WPF form or control of p are gathered into one list
                    ' so the tool window is called once per project.
                    For Each Control As clsFormOrControl In p.FormsAndControls.Wpf
                        GetEnabledNodesForComponentInControlsTree(Control.MLProject, Control.InternalName, ControlNodes)
                    Next
                    controlToolWindow.SelectOrDeselectControlsNodes(p, False, ControlNodes)
                    ActionRemoveStaticReferences(p) = True
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If

                'Remove xmlns:ml_resources
                If ActionRemoveMLNamespace IsNot Nothing AndAlso ActionRemoveMLNamespace.Selected Then
                    ColumnIndex = mActionList.IndexOf(ActionRemoveMLNamespace)
                    ' One parser is reused to strip the namespace from each WPF form or control of
                    ' p.
                    Dim Parser As New clsXamlParser
                    For Each Control As clsFormOrControl In p.FormsAndControls.Wpf
                        Parser.RemoveMultiLangNamespace(Control)
                    Next
                    ActionRemoveMLNamespace(p) = True
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If

                'Delete multi-langauge resources (global)
                If ActionRemoveMultiLangResx IsNot Nothing AndAlso ActionRemoveMultiLangResx.Selected Then
                    ColumnIndex = mActionList.IndexOf(ActionRemoveMultiLangResx)

                    'Remove MultiLang.*.resx from solution explorer
                    Dim ProjectItems As New clsProjectItemArray(p.Project, clsProjectItemArray.enumFilter.OnlyResX)
                    For Each pit As ProjectItem In ProjectItems
                        ' This matches case-insensitively on the prefix, so an item named
                        ' "multilang.de.resx" counts the same as "MultiLang.de.resx".
                        If pit.Name.StartsWith("MultiLang.", StringComparison.CurrentCultureIgnoreCase) Then
                            pit.Delete()
                            ActionRemoveMultiLangResx(p) = True
                            ActionRemoveMultiLangResx.StatusText = ml_string(1326, "Deleted")
                        End If
                    Next

                    'Delete MultiLang*.resx from disk
                    'MultiLang.resx and MultiLang.MultiLang.resx have both existed at different times.
                    For Each FilePath As String In IO.Directory.GetFiles(p.BaseDirectory, "MultiLang*.resx", IO.SearchOption.AllDirectories)
                        ' The disk sweep covers BaseDirectory and all subfolders. Because the
                        ' pattern has no dot after MultiLang, it catches both MultiLang.resx and
                        ' MultiLang.MultiLang.resx, including files not in the project.
                        IO.File.Delete(FilePath)
                        ActionRemoveMultiLangResx(p) = True
                        ActionRemoveMultiLangResx.StatusText = ml_string(1326, "Deleted")
                    Next

                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If

                'Delete language resource files
                If ActionRemoveLocalResxSpecific IsNot Nothing AndAlso ActionRemoveLocalResxSpecific.Selected Then
                    ColumnIndex = mActionList.IndexOf(ActionRemoveLocalResxSpecific)

                    'Remove English.resx (English.vb.resx) from solution explorer
                    Dim ResxProjectItems As New clsProjectItemArray(p.Project, clsProjectItemArray.enumFilter.OnlyResX)
                    ' This matches names whose part before ".resx" is letters or hyphens only:
                    ' "Form1.de.resx", "Form1.zh-Hans.resx" and "Form1.vb.resx" match,
                    ' "Form1.resx" (one dot) and "Form1.de1.resx" (digit) do not.
                    Dim Pattern As Regex = New Regex("^.*\.[a-z\-]*\.resx$", RegexOptions.IgnoreCase)
                    For Each pit As ProjectItem In ResxProjectItems
                        If Pattern.IsMatch(pit.Name) Then
                            pit.Delete()
                            ActionRemoveLocalResxSpecific(p) = True
                            ActionRemoveLocalResxSpecific.StatusText = ml_string(1326, "Deleted")
                        End If
                    Next

                    'Delete English.resx (English.vb.resx) from disk
                    For Each FilePath As String In IO.Directory.GetFiles(p.BaseDirectory, "*.*.resx", IO.SearchOption.AllDirectories)
                        IO.File.Delete(FilePath)
                        ActionRemoveLocalResxSpecific(p) = True
                        ActionRemoveLocalResxSpecific.StatusText = ml_string(1326, "Deleted")
                    Next

                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If

                'Set all controls to non-localizable
                If ActionSetLocalizableFalse IsNot Nothing AndAlso ActionSetLocalizableFalse.Selected Then
                    ColumnIndex = mActionList.IndexOf(ActionSetLocalizableFalse)
                    For Each FormOrControl As clsFormOrControl In p.FormsAndControls.WithDesigner
                        ' The flag and the Done status are set once any form or control succeeds;
                        ' failures for the others leave no mark.
                        Dim Success As Boolean = p.ResXUtil.SetLocalizableFoc(FormOrControl, False)
                        If Success Then
                            ActionSetLocalizableFalse(p) = True
                            ActionSetLocalizableFalse.StatusText = ml_string(1327, "Done")
                        End If
                    Next
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If

                'Delete _ml databases
                If ActionRemoveProjectDatabase.Selected OrElse ActionDeleteProjectDatabase.Selected Then
                    ' Only the Remove row is repainted here; when Delete is checked, its row is
                    ' repainted by the disk-sweep block that follows.
                    ColumnIndex = mActionList.IndexOf(ActionRemoveProjectDatabase)
                    'This intentionally excludes *.MultiLang.resx
                    Dim ProjectItems As New clsProjectItemArray(p.Project, clsProjectItemArray.enumFilter.AllExceptResX)
                    For Each pit As ProjectItem In ProjectItems
                        ' The first file name is lowercased so the suffix tests below ignore case,
                        ' e.g. "Orders_ML.MDB" matches "_ml.mdb".
                        Dim Name As String = pit.FileNames(0).ToLower
                        If Name.EndsWith("_ml.mlb") OrElse
                            Name.EndsWith("_ml.mdb") OrElse
                            Name.EndsWith("_ml.xml") OrElse
                            Name.EndsWith("_ml.sdf") OrElse
                            Name.EndsWith("_ml.mlsdf") Then
                            ' A checked Delete deletes the item; otherwise it is only removed from
                            ' the project. Either way the Remove row is marked, because deleting
                            ' implies removing.
                            If ActionDeleteProjectDatabase.Selected Then
                                ActionDeleteProjectDatabase(p) = True
                                ActionDeleteProjectDatabase.StatusText = ml_string(1326, "Deleted")
                                'Delete the Ml.mlb / Ml.mdb / Ml.xml (not MultiLang.xml) file
                                pit.Delete()
                            Else
                                pit.Remove() 'Check in source code control first
                            End If
                            ActionRemoveProjectDatabase(p) = True
                            ActionRemoveProjectDatabase.StatusText = ml_string(798, "Removed")
                        End If
                    Next
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If

                'Delete *_ml database files from folder
                If ActionDeleteProjectDatabase.Selected Then
                    ColumnIndex = mActionList.IndexOf(ActionDeleteProjectDatabase)
                    ' These are the same five suffixes as the project-item check above, now swept
                    ' from disk across BaseDirectory and its subfolders to catch database files
                    ' the project no longer lists.
                    For Each Pattern As String In {"*_ml.mlb", "*_ml.mdb", "*_ml.xml", "*_ml.sdf", "*_ml.mlsdf"}
                        For Each FilePath As String In IO.Directory.GetFiles(p.BaseDirectory, Pattern, IO.SearchOption.AllDirectories)
                            IO.File.Delete(FilePath)
                            ActionDeleteProjectDatabase(p) = True
                            ActionDeleteProjectDatabase.StatusText = ml_string(1326, "Deleted")
                        Next
                    Next
                    dgvActions.InvalidateCell(RowIndex, ColumnIndex)
                    dgvActions.Update()
                End If
            Next
        Catch ex As Exception
            ' Using disposes the error form once ShowError returns.
            Using f As New frmError
                f.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' This sets the caption and column and button texts through ml_string so the dialog follows
    ''' the current UI language. It is run once from the constructor and again on each
    ''' LanguageChanged event.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Text = ml_string(1667, "Remove Multi-Language Support - All Projects")
        ActionName.HeaderText = ml_string(1237, "Action")
        btCancel.Text = ml_string(43, "Cancel")
        btOK.Text = ml_string(40, "OK")
        ClsDgvCheckboxColumn1.HeaderText = ml_string(1133, "Selected")
        DataGridViewTextBoxColumn1.HeaderText = ml_string(1237, "Action")
        Selected.HeaderText = ml_string(1133, "Selected")
    End Sub

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ml_UpdateControls()
        ' The handler is attached after InitializeComponent because ml_UpdateControls touches
        ' designer-created controls.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Private Sub frmRemoveSupport_Disposed(sender As System.Object, e As System.EventArgs) Handles Me.Disposed

        ' Detaching from the shared LanguageChanged event stops it from keeping a reference to
        ' this form and calling ml_UpdateControls after disposal.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

#Region "Events"

    Private Sub dgvActions_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvActions.CellValueNeeded
        Try
            ' The grid row index maps directly to mActionList, so rows follow the order the
            ' actions were added in RemoveSupport.
            Dim Action As clsSupportActionAllProjects = mActionList(e.RowIndex)
            Select Case e.ColumnIndex
                Case 0 : e.Value = Action.ActionName
                Case 1 : e.Value = Action.Selected
                Case Else
                    ' Project columns start at grid column 2, so column 2 shows the first
                    ' project's done flag for this action.
                    Dim p As clsProject = mProjectsInThisDialog(e.ColumnIndex - 2)
                    e.Value = Action(p)
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgvActions_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvActions.CellValuePushed
        Try
            Dim Action As clsSupportActionAllProjects = mActionList(e.RowIndex)
            Select Case e.ColumnIndex
                ' Only the Selected column is written back; edits in the name or per-project
                ' columns are not stored, so those cells only ever show results.
                Case 1 : Action.Selected = CBool(e.Value)
            End Select
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
