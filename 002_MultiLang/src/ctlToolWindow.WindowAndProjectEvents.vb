Imports EnvDTE
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Globalization

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region "Handle the window events..."

    Private Sub WindowEv_WindowActivated(ByVal GotFocus As EnvDTE.Window, ByVal LostFocus As EnvDTE.Window) Handles WindowEv.WindowActivated
        Try

            ' bInternalUpdate is raised around programmatic combo selections and while
            ' ShowDesignerLanguage shows its modal question, so activations caused by those steps
            ' are ignored here.
            If bInternalUpdate Then
                Exit Sub
            End If

            ' Windows without a project leave the goto-line button, the language combo and the
            ' component-change subscription exactly as they were.
            If Not GotFocus.Project Is Nothing Then

                ' The window's project is matched by reference against the opened projects, so
                ' CurrentProject stays Nothing for a project that is loaded in the solution but
                ' not opened in the tool window.
                Dim CurrentProject As clsProject = Nothing
                For Each MLProject As clsProject In ActiveProjects
                    If MLProject.Project Is GotFocus.Project Then
                        CurrentProject = MLProject
                        Exit For
                    End If
                Next

                ' Goto-line only makes sense for a text or HTML editor of an opened project; every
                ' other window disables it.
                If (TypeOf GotFocus.Object Is TextWindow OrElse TypeOf GotFocus.Object Is HTMLWindow) AndAlso CurrentProject IsNot Nothing Then
                    tsbGotoLine.Enabled = True
                Else
                    tsbGotoLine.Enabled = False
                End If

                ' The previous designer's subscription is dropped before a new one may be added
                ' below, so at most one component-change service is hooked and no handler stays on
                ' a designer that has lost focus.
                If Not iCCS Is Nothing Then
                    RemoveHandler iCCS.ComponentChanged, AddressOf OnComponentChanged
                    iCCS = Nothing
                End If

                ' Only a forms designer or an HTML window of an opened project drives the language
                ' combo; everything else ends at the Else branch below, which disables it.
                If (TypeOf GotFocus.Object Is IDesignerHost OrElse TypeOf GotFocus.Object Is HTMLWindow) AndAlso CurrentProject IsNot Nothing Then

                    Dim prjItem As ProjectItem = GotFocus.Document.ProjectItem
                    ' Allow selecting the language for resx files
                    If String.Compare(DotExtension(prjItem), ".resx") = 0 Then
                        ' With ActiveFoc set to Nothing, a .resx document reaches the Else branch
                        ' below, so the combo is disabled for it.
                        ActiveFoc = Nothing
                    Else
                        ActiveFoc = CurrentProject.FormsAndControls.FindByProjectItem(prjItem, mUIEnabled)
                    End If

                    If Not ActiveFoc Is Nothing Then

                        ' ActiveComponentName stays at its last value when no form or control is
                        ' found for the item.
                        ActiveComponentName = ActiveFoc.InternalName

                        ' With AlternativeSupport the designer's Language property is not read;
                        ' the combo only mirrors ActiveFoc.CurrentLanguage, and no designer is
                        ' remembered.
                        If CurrentProject.AlternativeSupport Then

                            cboLangauges.Enabled = mUIEnabled
                            iActiveDesigner = Nothing

                            Dim ci As CultureInfo
                            ' A form without a current language is shown as the neutral
                            ' (invariant) culture.
                            If ActiveFoc.CurrentLanguage Is Nothing Then
                                ci = CultureInfo.InvariantCulture
                            Else
                                ci = ActiveFoc.CurrentLanguage.CultureInfo
                            End If

                            Dim bFound As Boolean = False

                            ' Entries are matched with CultureInfo.Equals, and bInternalUpdate is
                            ' raised around the assignment so the selection counts as internal.
                            For Each cItem As MyCultureInfo In cboLangauges.Items
                                If cItem.CultureInfo.Equals(ci) Then
                                    bInternalUpdate = True
                                    cboLangauges.SelectedItem = cItem
                                    bInternalUpdate = False
                                    bFound = True
                                    Exit For
                                End If
                            Next

                            ' An unknown language falls back to the invariant entry; if that is
                            ' missing too, the combo keeps its old selection.
                            If Not bFound Then
                                ci = CultureInfo.InvariantCulture
                                For Each cItem As MyCultureInfo In cboLangauges.Items
                                    If cItem.CultureInfo.Equals(ci) Then
                                        bInternalUpdate = True
                                        cboLangauges.SelectedItem = cItem
                                        bInternalUpdate = False
                                        bFound = True
                                        Exit For
                                    End If
                                Next
                            End If

                        ElseIf TypeOf GotFocus.Object Is IDesignerHost Then

                            ' Assigning the late-bound window object remembers this designer for
                            ' ShowDesignerLanguage, which writes a newly added language back into
                            ' its root component.
                            iActiveDesigner = GotFocus.Object
                            Dim oRoot As Object = iActiveDesigner.RootComponent

                            If Not oRoot Is Nothing Then

                                ' The Language property is looked up by name through
                                ' TypeDescriptor; a root without it gives Nothing here, the
                                ' GetValue call throws, and the Catch below logs it.
                                Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(oRoot)("Language")
                                Dim ci As CultureInfo
                                ci = pd.GetValue(oRoot)

                                ' A root with no language set counts as the neutral culture, e.g.
                                ' a form still in its default language.
                                If ci Is Nothing Then
                                    ci = CultureInfo.InvariantCulture
                                End If

                                ' Diese Funktion setzt diverse Flags...
                                ShowDesignerLanguage(CurrentProject, ci)

                                cboLangauges.Enabled = mUIEnabled
                                ' Listening for component changes lets a Language change made in
                                ' the designer's property grid reach OnComponentChanged, which
                                ' syncs the combo again.
                                iCCS = iActiveDesigner.GetService(GetType(IComponentChangeService))
                                AddHandler iCCS.ComponentChanged, AddressOf OnComponentChanged
                            Else
                                ' A designer without a root component cannot supply a language, so
                                ' the combo is disabled.
                                cboLangauges.Enabled = False

                            End If

                        End If

                    Else
                        cboLangauges.Enabled = False
                    End If

                Else
                    cboLangauges.Enabled = False
                End If

            End If

        Catch ex As Exception
            ' Errors here are only written to the output pane; unlike the other handlers,
            ' ShowErrorAndCleanUp is not called.
            oOutputPane.OutputString("Unhandled error WindowEv_WindowActivated()" & vbCrLf)
            oOutputPane.OutputString(ex.GetType.ToString & vbCrLf)
            oOutputPane.OutputString(ex.Message & vbCrLf)
            oOutputPane.OutputString(ex.StackTrace & vbCrLf)
        End Try

    End Sub

    ''' <summary>
    ''' Goto-line and the combo are switched off when the closing window is the active document's
    ''' window, or when no active document or window exists; closing any other window leaves them
    ''' enabled.
    ''' </summary>
    Private Sub WindowEv_WindowClosing(ByVal Window As EnvDTE.Window) Handles WindowEv.WindowClosing

        If tsbGotoLine.Enabled = True Then
            Dim doc As Document = oDte.ActiveDocument
            If doc Is Nothing Then
                tsbGotoLine.Enabled = False
            Else
                Dim win As EnvDTE.Window = doc.ActiveWindow
                If win Is Nothing Then
                    tsbGotoLine.Enabled = False
                Else
                    If Window Is win Then
                        tsbGotoLine.Enabled = False
                    End If
                End If
            End If
        End If

        If cboLangauges.Enabled = True Then
            Dim doc As Document = oDte.ActiveDocument
            If doc Is Nothing Then
                cboLangauges.Enabled = False
            Else
                Dim win As EnvDTE.Window = doc.ActiveWindow
                If win Is Nothing Then
                    cboLangauges.Enabled = False
                Else
                    If Window Is win Then
                        cboLangauges.Enabled = False
                    End If
                End If
            End If
        End If

    End Sub

#End Region


#Region "Handle the BuildEvents and DocumentEvents ..."

    Private Sub BuildEv_OnBuildBegin(ByVal Scope As EnvDTE.vsBuildScope, ByVal Action As EnvDTE.vsBuildAction) Handles BuildEv.OnBuildBegin
        Try

        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves several editors' goto-line commands; Handled is set only after GotoLine
    ''' returns, so it stays False if GotoLine throws.
    ''' </summary>
    Private Sub GotoLineEv_Click(ByVal CommandBarControl As Object, ByRef Handled As Boolean, ByRef CancelDefault As Boolean) Handles GotoLineEv.Click, HtmlLineEv.Click, HtmlCodeLineEv.Click, HtmlVBCodeLineEv.Click, XamlEditorLineEv.Click
        Try
            GotoLine()
            Handled = True
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Adding the icon to an ImageList renders it as an image of the list's default size before
    ''' OLECvt.Convert is applied; any failure returns Nothing instead of throwing.
    ''' </summary>
    Private Function getImage(ByVal newIcon As System.Drawing.Icon) As stdole.IPictureDisp
        Dim ppDisp As stdole.IPictureDisp = Nothing
        Try
            Dim il As New ImageList
            il.Images.Add(newIcon)
            ppDisp = OLECvt.Convert(il.Images(0))
        Catch ex As Exception
        End Try
        Return ppDisp
    End Function

    Private Sub AddProject(ByVal Proj As EnvDTE.Project)

        ' Kind is uppercased so it matches the upper-case GUID literals; projects of any other
        ' kind are ignored.
        Select Case Proj.Kind.ToUpper
            ' VB Project, CS Project, Website (Was added manually), Cpp (Was added manually)
            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}", "{20D4826A-C6FA-45DB-90F4-C717570B9F32}", "{CB4CE8C6-1BDB-4DC7-A4D3-65A1999772F8}", "{E24C65DC-7377-472B-9ABA-BC803B73C61A}", "{D954291E-2A0B-460D-934E-DC6B0785DB48}"

                ' The clsProject is built before the filter, so a resource DLL project or one
                ' named MLRuntime (compared case-insensitively) is created and then never added to
                ' the combo.
                Dim MLProject As New clsProject(Proj)
                ' Prevent an error when the app is processing a website project
                If Not MLProject.ResourceDll AndAlso _
                String.Compare(MLProject.ProjectName, "MLRuntime", True) <> 0 Then
                    cboProjects.Items.Add(MLProject)
                End If

            Case "{66A26720-8FB5-11D2-AA7E-00C04F688DDE}" ' Solution folder, maybe contains some projects
                AddProjectsInSolutionFolder(Proj)
        End Select

    End Sub

    ''' <summary>
    ''' Each sub-project goes back through AddProject, so folders nested in folders are walked to
    ''' any depth.
    ''' </summary>
    Private Sub AddProjectsInSolutionFolder(ByVal Folder As EnvDTE.Project)
        For Each ProjItem As EnvDTE.ProjectItem In Folder.ProjectItems
            If Not ProjItem.SubProject Is Nothing Then
                If TypeOf (ProjItem.SubProject) Is EnvDTE.Project Then
                    AddProject(ProjItem.SubProject)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Shows the culture in the combo; a culture not yet in the list triggers a question whether to
    ''' add it to the project.
    ''' </summary>
    Private Sub ShowDesignerLanguage(ByVal MLProject As clsProject, ByVal ci As CultureInfo)
        If ci Is Nothing Then
            ci = CultureInfo.InvariantCulture
        End If

        Dim bFound As Boolean = False

        For Each cItem As MyCultureInfo In cboLangauges.Items
            If cItem.CultureInfo.Equals(ci) Then
                bInternalUpdate = True
                cboLangauges.SelectedItem = cItem
                bInternalUpdate = False
                bFound = True
                Exit For
            End If
        Next

        If Not bFound Then
            ' The flag stays raised while the modal message box is open, so window activations
            ' caused by the dialog are skipped by WindowEv_WindowActivated.
            bInternalUpdate = True
            Dim dlgRes As DialogResult = clsMessage.ShowMessage(ml_string(224, "Do you want to add") & vbCrLf & ci.DisplayName & vbCrLf & ml_string(225, "to the Multi-Language project?"), _
                         MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            bInternalUpdate = False

            If dlgRes = DialogResult.Yes Then
                AddLanguageToProject(MLProject, ci)

                ' Writing the culture back into the active designer's root component keeps the
                ' designer on the newly added language; this needs iActiveDesigner, which is only
                ' set on the designer path of WindowEv_WindowActivated.
                Dim org As Object = iActiveDesigner.RootComponent
                Dim pdc As PropertyDescriptorCollection = TypeDescriptor.GetProperties(org)
                Dim pd As PropertyDescriptor = pdc("Language")
                pd.SetValue(org, ci)

            Else
                ' On No the combo shows the neutral culture, while the designer's own Language
                ' property is left unchanged.
                ci = CultureInfo.InvariantCulture

                For Each cItem As MyCultureInfo In cboLangauges.Items
                    If cItem.CultureInfo.Equals(ci) Then
                        bInternalUpdate = True
                        cboLangauges.SelectedItem = cItem
                        bInternalUpdate = False
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ' The Language is changed
    ' if the language does not exist add the new language to the project
    ' Reinit the project

    Private Sub AddLanguageToProject(ByVal MLProject As clsProject, ByVal ci As CultureInfo)
        Dim bReInit As Boolean = False

        bReInit = True

        If bReInit Then
            ' The culture is wrapped with its translator support set up, stored in the project's
            ' languages through the translation store, and the project is then reinitialised.
            Dim mci As MyCultureInfo = New MyCultureInfo(ci)
            mci.InitMicrosoftTranslatorSupport()
            mci.InitGoogleTranslatorSupport()
            MLProject.Languages.AddToPdb(mci, MLProject.TranslationStore)
            ReinitAfterAddingLanguage(MLProject, True)
        End If

    End Sub

    ' New change of language code
    Private Sub OnComponentChanged(ByVal sender As Object, ByVal ce As ComponentChangedEventArgs)
        Try

            ' Only changes to the Language member are handled; every other property edit in the
            ' designer passes through untouched.
            If Not ce.Member Is Nothing AndAlso ce.Member.Name = "Language" Then

                Dim MLProject As clsProject = Nothing

                ' The project comes from the active form; with no active form, Nothing is passed
                ' on.
                If Not ActiveFoc Is Nothing Then
                    MLProject = ActiveFoc.MLProject
                End If
                ' A Nothing culture becomes the invariant culture inside ShowDesignerLanguage.
                Dim ci As CultureInfo = ce.NewValue
                ShowDesignerLanguage(MLProject, ci)

            End If
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

    End Sub

#End Region


#Region "Handle button events..."

    ''' <summary>
    ''' The project combo works in two modes: the SelectProjects entry opens a multi-select dialog,
    ''' and any other entry switches to that single project.
    ''' </summary>
    Private Sub cboProjects_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProjects.SelectedIndexChanged
        Try

            If cboProjects.SelectedItem Is SelectProjects Then

                ' Show the select project dialog
                ' Check/Uncheck projects

                '
                ' Build the list of available projects
                '

                Dim AvailableProjects As New System.ComponentModel.BindingList(Of clsProject)

                ' 1.) all projects with selected set to false
                '     projects without the guid prj file are filtered when added to the combo...
                For Each TestProject As Object In cboProjects.Items
                    ' Entries that are not clsProject instances are skipped, so only real projects
                    ' reach the dialog.
                    If TypeOf TestProject Is clsProject Then
                        Dim MLProject As clsProject = TestProject
                        ' Every flag is cleared first and then set again for the open projects
                        ' below, so the dialog starts with exactly the currently open set checked.
                        MLProject.InitInactive()
                        MLProject.Selected = False

                        AvailableProjects.Add(TestProject)
                    End If
                Next

                ' 2.) all active projects with selected set to true
                For Each MLProject As clsProject In ActiveProjects
                    MLProject.Selected = True
                Next

                ' The modal stops the form from updating and this would cause a blank display problem 
                ' when retaining focus using SetActiveWindow in some dont know what circumstance.
                ' This should retain the focus.
                Dim oDlg As New frmSelectProjects()
                Dim dlgRes As DialogResult

                ' The dialog is disposed in Finally, even when SelectProjects throws.
                Try
                    dlgRes = oDlg.SelectProjects(AvailableProjects)
                Finally
                    If Not oDlg Is Nothing Then
                        oDlg.Dispose()
                    End If
                End Try

                If dlgRes = DialogResult.OK Then

                    ' Close all projects with selected set to false

                    Dim ToBeClosedList As New List(Of clsProject)

                    ' Projects to close are collected first because ProjectClose removes them from
                    ' ActiveProjects, which cannot change while For Each runs over it.
                    For Each oldMLProject As clsProject In ActiveProjects
                        If oldMLProject.Selected = False Then
                            ToBeClosedList.Add(oldMLProject)
                        End If
                    Next

                    For Each MLproject As clsProject In ToBeClosedList
                        ProjectClose(MLproject)
                    Next

                    ' Open all projects with selected set to true
                    For Each MLProject As clsProject In AvailableProjects
                        If MLProject.Selected = True Then
                            ' Already open projects are not reinitialised; passing True also
                            ' suppresses the reopen dialog in ProjectInit.
                            If Not ActiveProjects.Contains(MLProject) Then
                                ProjectInit(MLProject, True)
                            End If
                        End If
                    Next

                End If

            Else

                ' következő váltás: lista frissen töltése (nem a jelenlegi listát)
                Dim bNewListRequired As Boolean = True
                ' Re-selecting the only open project does nothing; in every other case all
                ' projects are closed and the chosen one is reopened, e.g. with A and B open,
                ' picking A closes both and initialises A again.
                If ActiveProjects.Count = 1 AndAlso ActiveProjects(0) Is cboProjects.SelectedItem Then
                    bNewListRequired = False
                End If

                ' Új listára váltást csak az előzmény nélküli project váltásra alkalmaazom
                If bNewListRequired Then
                    ' Solution is no longer refreshed (vagy csak egy project volt nyitva)
                    CloseAllProjects()

                    ' Choosing NoProject, or clearing the selection, leaves no project open.
                    If cboProjects.SelectedItem IsNot Nothing AndAlso _
                        cboProjects.SelectedItem IsNot NoProject Then
                        ProjectInit(cboProjects.SelectedItem, False)
                    End If

                End If
            End If

        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

    End Sub

    ''' <summary>
    ''' Init runs as a chain of steps gated by Cancel; a non-OK result or an exception closes the
    ''' project again and resets the combo to NoProject.
    ''' </summary>
    Private Sub ProjectInit(ByVal MLProject As clsProject, ByVal MultipleProjectDialogShown As Boolean)
        ' Multiple selection status is determined from the previously stored data

        ' Don´t stop init, when the InitOptionDlg is canceled.
        ' This can be done....later maybe
        Dim Cancel As DialogResult = DialogResult.OK

        Dim FormExceedsMaxLength As Boolean = False
        Dim Repaired As Boolean = False

        Try

            Log("ProjectInit for " + MLProject.Project.Name)

            ' The data store is opened before any step that reads or writes project data.
            MLProject.OpenDataStore()

            If Cancel = DialogResult.OK Then

                If MLProject.ProjectStorage = enumProjectStorage.AccessDatabase Then
                    UpdateMlStringToUseUnderscore(MLProject)
                End If
            End If

            If Cancel = DialogResult.OK Then
                ' InitAttributes can cancel the init and reports, by reference, whether a form
                ' exceeds the maximum length and whether data was repaired.
                Cancel = MLProject.InitAttributes(FormExceedsMaxLength, MultipleProjectDialogShown, Repaired)
            End If

            If Cancel = DialogResult.OK Then

                ' From here on the project counts as open; a later failure removes it again
                ' through ProjectClose in the Catch.
                ActiveProjects.Add(MLProject)

                ShowOrHideResourceTab()

                If MLProject.WebProject Then
                    tpControlsGrid.Text = ml_string(805, "ASP / HTML")

                Else
                    tpControlsGrid.Text = ml_string(25, "Controls")
                End If

                ' The toggle is checked when hidden properties are not shown, and its image
                ' follows the same setting.
                tsbHideHidden.Checked = Not AddInSettings.ShowHiddenProperties
                tsbHideHidden.Image = IIf(AddInSettings.ShowHiddenProperties, My.Resources.moon_16_16, My.Resources.sun_16_16)

                SetHiddenStateOfNodes()

                InitLanguageColumns(Nothing)

                ' This calls the TreeGridView classes
                CreateProjectRootNodeControls(MLProject)
                CreateProjectRootNodeSource(MLProject)
                CreateProjectRootNodeResources(MLProject)
                ' Intelligent Scan/Restore processing 

                Dim RescanSrc As enumScanRestore = IIf(MLProject.AlwaysRescanSource, enumScanRestore.Rescan, enumScanRestore.Restore)
                Dim RescanCtrls As enumScanRestore = IIf(MLProject.AlwaysRescanControls, enumScanRestore.Rescan, enumScanRestore.Restore)
                Dim RescanResourcesTab As Boolean = False

                ' The reopen dialog is skipped when the multi-select dialog was already shown or
                ' when InitAttributes reported a repair.
                If AddInSettings.ShowReselecedDialog AndAlso Not MultipleProjectDialogShown AndAlso Not Repaired Then
                    Using oInitDialog As New frmProjectReopened
                        oInitDialog.ShowInitOptions(MLProject, RescanCtrls, RescanSrc, RescanResourcesTab)
                    End Using
                End If

                Dim bSkipCreateResources As Boolean = MLProject.UsesJavaScript

                ' Controls only or resources only replacement (do have them only one module)
                DoubleScan(MLProject, RescanSrc, RescanCtrls, False, FormExceedsMaxLength)

                ' Stage 2
                If (bSkipCreateResources = False) AndAlso MLProject.UseNamedResources AndAlso MLProject.UsesJavaScript Then
                    Dim ModGeneratedBefore As Boolean = False
                    MLProject.AddMlStringModule(ModGeneratedBefore)
                    If ModGeneratedBefore Then
                        MLProject.GenerateSupportedCulturesList()
                    End If
                End If

                If MLProject.ProjectStorage = enumProjectStorage.AccessDatabase Then
                    ' QuerySaveToGlobal is stored as True whatever the answer, so each project
                    ' asks only once.
                    Dim bAlreadyAsked As Boolean = MLProject.ProjectInfo.GetBooleanAttribute("QuerySaveToGlobal", False)
                    If Not bAlreadyAsked Then
                        Dim Result As DialogResult = clsMessage.ShowMessage( _
                                ml_string(885, "The normal behaviour of the Multi-Language Add-In has") + _
                                vbCrLf + ml_string(886, "been changed, so that all translations are automatically") + _
                                vbCrLf + ml_string(887, "stored in the Global Database (also known as the") + _
                                vbCrLf + ml_string(888, "translation memory).") + _
                                vbCrLf + vbCrLf + ml_string(889, "Do you want to copy all existing translations in this") + _
                                vbCrLf + ml_string(890, "project into the global database now?"), _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If Result = DialogResult.Yes Then
                            SaveAllToGlobalDB(MLProject)
                        End If
                        MLProject.ProjectInfo.SetBooleanAttribute("QuerySaveToGlobal", True)
                    End If
                End If

                ' Set Globat bar here!

                tsbRefreshMenu.Enabled = True
                tsbAddLanguage.Enabled = True
                tsbRuntimeSupportMenu.Enabled = True
                tsbExcelMenu.Enabled = True
                tsbProjectProperties.Enabled = True
                tsbHideHidden.Enabled = True
                tsbWrapMode.Enabled = True
                tsbSearch.Enabled = True
                tsbSearchNext.Enabled = False
                tsbSearchPrev.Enabled = False
                tsbPlusMinusMenu.Enabled = True
                tsbAdvancedCopy.Enabled = True
                tsbBackToNeutral.Enabled = True

                ' Bulk update mode is switched off once initialisation ends.
                MLProject.ProjectInfo.BulkUpdate = False
                MLProject.TranslationStore.BulkUpdate = False
            End If

            ' A cancelled init removes the partly opened project; when NoProject becomes the new
            ' selection, the combo's change handler runs and closes all open projects.
            If Cancel <> DialogResult.OK Then
                ProjectClose(MLProject)
                cboProjects.SelectedItem = NoProject
            End If

        Catch ex As Exception
            ' On any exception the project is closed and the combo reset before the error is
            ' shown.
            Log("Error in ProjectInit. Closing project immediately.")
            ProjectClose(MLProject)
            cboProjects.SelectedItem = NoProject

            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try

        ' set language combobox at startup
        WindowEv_WindowActivated(oDte.ActiveWindow, Nothing)

    End Sub

    Private Sub CloseAllProjects()
        ' Closing runs from the last index down because ProjectClose removes each entry; with
        ' three projects, indices 2, 1 and 0 are closed in turn.
        For i As Integer = ActiveProjects.Count - 1 To 0 Step -1
            ProjectClose(ActiveProjects(i))
        Next
    End Sub

    ''' <summary>
    ''' Saves state, closes the database and removes the project's three tree roots; once no project
    ''' is left, the whole tool window returns to its empty state.
    ''' </summary>
    Private Sub ProjectClose(ByVal MLProject As clsProject)

        ' if there is a selected project, then
        ' test the selected kind (Runtime Variables)
        ' test the ActivatedKind
        If Not MLProject Is Nothing Then

            ' Expand state is saved before the root nodes are removed below.
            If AddInSettings.CacheAdditionalInformation Then
                If MLProject.WebProject Then
                    StoreHtmlExpandStatusAndOriginalText(MLProject)
                Else
                    StoreControlsExpandStatus(MLProject)
                End If
            End If

            MLProject.CloseDatabase()

            If Not MLProject.RootNodeControls Is Nothing Then
                tgvControls.Nodes.Remove(MLProject.RootNodeControls)
                MLProject.RootNodeControls = Nothing
            End If

            If Not MLProject.RootNodeSource Is Nothing Then
                tgvSource.Nodes.Remove(MLProject.RootNodeSource)
                MLProject.RootNodeSource = Nothing
            End If

            If Not MLProject.RootNodeResources Is Nothing Then
                tgvResources.Nodes.Remove(MLProject.RootNodeResources)
                MLProject.RootNodeResources = Nothing
            End If

            ActiveProjects.Remove(MLProject)
        End If

        ' With Nothing as argument only this check runs, so it can be used to reset an empty tool
        ' window.
        If ActiveProjects.Count = 0 Then
            ' unset containers

            iActiveDesigner = Nothing
            ActiveFoc = Nothing
            ActiveComponentName = String.Empty

            tgvControls.Nodes.Clear()
            tgvSource.Nodes.Clear()
            tgvResources.Nodes.Clear()

            SolutionLevelTS = Nothing

            tsbRefreshMenu.Enabled = False

            tsbAddLanguage.Enabled = False

            tsbRuntimeSupportMenu.Enabled = False
            tsbExcelMenu.Enabled = False

            tsbProjectProperties.Enabled = False
            tsbHideHidden.Enabled = False
            tsbWrapMode.Enabled = False
            tsbGotoLine.Enabled = False

            tsbSearch.Enabled = False
            tsbSearchNext.Enabled = False
            tsbSearchPrev.Enabled = False

            tsbPlusMinusMenu.Enabled = False

            tsbAdvancedCopy.Enabled = False
            tsbBackToNeutral.Enabled = False
            cboLangauges.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The UI is disabled and a progress bar shown while forms are initialised and the namespace
    ''' map is built before the source scan, then modified texts are checked before dirty resources
    ''' are stored.
    ''' </summary>
    Private Sub SourceScanOnly(ByVal MLProject As clsProject)
        ' This sub can be called when the user press the ImportButton, that is enabled
        ' when the AlternativeSupport is active.
        ' This is the case when
        '   Web sites
        '   Custom control projects

        CompareToResXMode = False

        EnableUserInterface(False, True)
        ShowProgressBar()
        MLProject.InitialiseFormsAndControls()
        MLProject.CreateNamespaceResourceMap()
        ScanSourceCode(MLProject)
        CloseNonVisibleWindows()

        CheckForModifiedTexts(MLProject)
        StoreDirtyResources(MLProject, True)

        ShowProjectsList()
        EnableUserInterface(True, True)
    End Sub

    Private Sub HtmlScanOnly(ByVal MLProject As clsProject)

        CompareToResXMode = False

        EnableUserInterface(False, True)
        ShowProgressBar()

        ' Expand state and original texts are saved before ScanHtml rebuilds the HTML nodes.
        If AddInSettings.CacheAdditionalInformation Then
            StoreHtmlExpandStatusAndOriginalText(MLProject)
        End If

        ScanHtml(MLProject)
        CloseNonVisibleWindows()

        CheckForModifiedTexts(MLProject)

        StoreDirtyResources(MLProject, True)

        ShowProjectsList()
        EnableUserInterface(True, True)
    End Sub

    ' Generate resources has been changed
    Private Sub DoubleScanAllProjects(ByVal RescanSource As enumScanRestore, ByVal RescanControls As enumScanRestore, ByVal IsRescan As Boolean, Optional ByVal ImportResX As Boolean = False)
        ' Bulk update is switched on for each project's scan and reset in Finally, so an exception
        ' still turns it off, but it propagates and the remaining projects are not scanned.
        For Each MLProject As clsProject In ActiveProjects
            Try
                ' Bugz 1452 - Restore source loading old source code from TSDB
                ' we need to turn off the bulk update for restoring the source codes,
                ' otherwise the update wont work in the TSDB
                MLProject.TranslationStore.BulkUpdate = True
                MLProject.ProjectInfo.BulkUpdate = True
                DoubleScan(MLProject, RescanSource, RescanControls, IsRescan, ImportResX)
            Finally
                MLProject.TranslationStore.BulkUpdate = False
                MLProject.ProjectInfo.BulkUpdate = False
            End Try
        Next

    End Sub

#End Region

End Class
