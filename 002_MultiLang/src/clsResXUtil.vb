Imports EnvDTE
Imports EnvDTE80
Imports Microsoft.VisualStudio.Shell.Design
Imports VSLangProj
Imports MultiLang.clsProjectInfo
Imports Microsoft.VisualStudio.Shell.Interop
Imports System.Runtime.InteropServices
Imports Microsoft.VisualStudio
Imports Wintellect.PowerCollections
Imports System.ComponentModel.Design
Imports System.Resources
Imports System.CodeDom
Imports System.Reflection
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO

''' <summary>
''' Writes translations from the store into resx files and keeps the project items, code generators
''' and the designers' Localizable settings in step with them.
''' </summary>
Friend Class clsResXUtil
    Private mMLProject As clsProject

    Public Sub New(ByVal MLProject As clsProject)
        Me.mMLProject = MLProject
    End Sub

    Friend Sub ExportToResx_AllStr_AllLang(ByVal ResxPitArray As clsProjectItemArray, ByVal WithProgress As enumProgress)
        'Purpose : Writes the neutral and language strings to the resource files (.Resx) for locale
        'Inputs  : WithProgress - If set, this method will advance the progress bar.

        ExportToResx_AllStr_SelLang(ResxPitArray, mMlProject.Languages, WithProgress)
    End Sub
    Friend Sub ExportToResx_AllStr_SelLang(ByVal ResxPitArray As clsProjectItemArray, ByVal SelectedLanguages As MyCultureInfoCollection, ByVal WithProgress As enumProgress)
        'Purpose : Exports all strings for the selected culture(s) to their assoicated
        '             resx files.
        'Inputs  : WithProgress - If set, this method will advance the progress bar.
        oOutputPane.OutputString("in ExportToResx_AllStr_SelLang" & vbCrLf)

        '--- overall variables for this routine
        Dim mci As MyCultureInfo    'a supported language

        Try
            ' The neutral file is written before any language file. With progress on, the bar
            ' moves once for it and once per exported language.
            ExportToResx_AllStr_Neutral(ResxPitArray)

            If WithProgress = enumProgress.WithProgress Then
                IncrementProgressBar()
            End If

            '--- Loop through culture by culture and export to resx, including original language
            For Each mci In SelectedLanguages

                ' The original language gets its own file only when ResxForOriginalLang is set.
                If mMlProject.ResxForOriginalLang OrElse Not mMlProject.IsOriginalLanguage(mci) Then
                    ExportToResx_AllStr_SingleLang(ResxPitArray, mci)

                    If WithProgress = enumProgress.WithProgress Then
                        IncrementProgressBar()
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any error stops the remaining languages and is only shown, not rethrown.
            Dim dlg As frmError
            dlg = New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' For each global resource file, writes one satellite per selected language next to its main
    ''' file and adds it to the project. When the original language comes up, the main resx is
    ''' rewritten first, dropping the resources in DeletedResources.
    ''' </summary>
    Friend Sub ExportAdditionalGlobalResources(ByVal ResxPitArray As clsProjectItemArray, ByVal SelectedLanguages As MyCultureInfoCollection, ByVal WithProgress As enumProgress)
        oOutputPane.OutputString("in ExportAdditionalGlobalResources" & vbCrLf)
        '--- overall variables for this routine
        Dim retval As Boolean   'return value from ExportToResxSingleCulture call
        Dim mci As MyCultureInfo    'a supported language
        Dim DirName As String   'Actual directory containing the mainfile from the project
        Dim SateliteFileName As String
        Dim foc As clsFormOrControl
        Dim pit As EnvDTE.ProjectItem   'points to the mainfile projectitem for a resx file
        Dim CompName As String
        Dim ResXFileName As String  'ResX file associated with the mainfile
        Dim Wnd As EnvDTE.Window
        Dim ActivateWindow As Boolean


        Try
            '--- Loop through main file project items and set appropriate
            '        CustomTool and CustomToolNamespace.  Then, create associated satellite
            '        Resource file.   
            For Each foc In mMlProject.FormsAndControls.GlobalResources

                pit = foc.MainPit
                DirName = IO.Path.GetDirectoryName(pit.FileNames(0))

                CompName = IO.Path.GetFileNameWithoutExtension(foc.InternalName)
                ' ActivateWindow is passed below as the IsWpf argument. It starts from the UI
                ' type; once the original language comes up it is replaced by whether a designer
                ' was open, and keeps that value for the remaining languages.
                ActivateWindow = foc.UiType = enumFormOrControl.Window

                For Each mci In SelectedLanguages
                    If mci.IetfTag = mMlProject.OriginalIetfTag Then
                        ' An open designer is closed with its changes saved before the file is
                        ' rewritten, so the rewrite starts from the saved state.
                        ActivateWindow = pit.IsOpen(EnvDTE.Constants.vsViewKindDesigner)
                        If ActivateWindow Then
                            Wnd = pit.Open(EnvDTE.Constants.vsViewKindDesigner)
                            Wnd.Close(vsSaveChanges.vsSaveChangesYes)
                            Wnd = Nothing
                        End If
                        SateliteFileName = CompName & ".resx"
                        ResXFileName = DirName & "\" & SateliteFileName
                        Log("Exporting to " & ResXFileName)
                        ' Only this call receives DeletedResources; the language files below get
                        ' Nothing.
                        retval = (mMlProject.ResXUtil.ExportToResxSingleCulture(ResXFileName, foc.InternalName, "", False, foc.DeletedResources))

                        If retval Then
                            'Output file has been generated and should be included as
                            '  part of our project.  If re-exporting, file should already
                            '  be part of project so we won't be doing anything
                            '  except possibly Running the custom tool

                            'Determines if custom tool has been set
                            Dim CustomTool As String = Nothing
                            Try
                                ' Any error reading CustomTool is treated as no tool being set.
                                CustomTool = pit.Properties.Item("CustomTool").Value
                            Catch ex As Exception
                                CustomTool = Nothing
                            End Try

                            ' The custom tool of the main item, not of the resx, is run, and only
                            ' when one is set.
                            If Not String.IsNullOrEmpty(CustomTool) Then
                                Dim vsProjectItem As VSProjectItem
                                vsProjectItem = TryCast(pit.Object, VSProjectItem)
                                If Not vsProjectItem Is Nothing Then
                                    vsProjectItem.RunCustomTool()
                                End If
                            End If


                        End If
                    End If

                    ' The original language also gets a tagged satellite, e.g.
                    ' "Strings.en-US.resx" besides the neutral "Strings.resx".
                    SateliteFileName = CompName & "." & mci.IetfTag & ".resx"
                    ResXFileName = DirName & "\" & SateliteFileName
                    Log("Exporting to " & ResXFileName)

                    retval = ExportToResxSingleCulture(ResXFileName, foc.InternalName, mci.IetfTag, False, Nothing)

                    If retval Then
                        ' Web projects keep resx files at the project root instead of under the
                        ' main item.
                        If mMlProject.WebProject Then
                            AddResxToProjectItems(ResxPitArray, mMlProject.Project.ProjectItems, False, ResXFileName, False, False)
                        Else
                            AddResxToProject(ResxPitArray, pit, ActivateWindow, ResXFileName, False, False)
                        End If
                    End If

                    ' Cleared for every selected language, also when nothing was written.
                    foc.ClearDirtyLanguage(mci.IetfTag)
                Next
            Next
        Catch ex As Exception
            ' Any error abandons the remaining files and languages and is only shown.
            Dim dlg As frmError
            dlg = New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the original-language text of every stored string to MultiLang.resx in the global
    ''' resource folder and adds it to the project as the neutral file. Does nothing unless
    ''' GenerateMultilangResx is set, or when the file is read-only.
    ''' </summary>
    Friend Sub ExportToResx_AllStr_Neutral(ByVal ResxPitArray As clsProjectItemArray)
        Dim orgtrans As ICollection(Of ITranslation)

        Try
            '--- Write the neutral instances of all resource strings into the
            '       designated resx file in the global/neutral directory location
            If mMlProject.GenerateMultilangResx Then
                Dim ResXPath As String
                Dim ResXFileName As String
                ResXPath = mMlProject.GlobalResxDirectory
                ResXFileName = "MultiLang.resx"
                ResXFileName = ResXPath & "\" & ResXFileName
                Log("Exporting to " & ResXFileName)

                Dim IsRO As Boolean
                IsRO = CheckOutAndCheckReadOnly(ResXFileName)

                If Not IsRO Then
                    orgtrans = mMlProject.TranslationStore.TranslationsForLang(mMlProject.OriginalIetfTag, ITranslationStore.SortTranslations.stNone)
                    Dim ResXWriter As IResourceWriter

                    Directory.CreateDirectory(ResXPath)

                    'Create a ResXResourceWriter object to write to a resource file.
                    Log("Creating Resource Writer object")
                    ResXWriter = New ResXResourceWriter(ResXFileName)

                    If Not ResXWriter Is Nothing Then
                        Log("Resource Writer object created.")
                    End If

                    'Add all string resources into the .resx file.
                    Dim stringid As Integer
                    Dim text As String
                    Dim ResourceName As String

                    For Each trans As ITranslation In orgtrans
                        stringid = trans.ID
                        text = trans.Text
                        ' Names are the string ID with a leading underscore, e.g. ID 42 becomes
                        ' "_42". The satellite files use the same scheme, so names in the neutral
                        ' and language files match.
                        ResourceName = "_" & Convert.ToString(stringid)

                        ' Empty or missing texts are written as one space, as in the satellite
                        ' files.
                        If String.IsNullOrEmpty(text) Then
                            text = " "
                        End If
                        ResXWriter.AddResource(ResourceName, text)
                    Next

                    Log("About to call ResourceWriter.Generate.")
                    'Write the values to the file and close the resource writer.
                    ResXWriter.Generate()
                    ResXWriter.Close()

                    'Add the resx file to the project
                    AddGlobalResxToProject(ResxPitArray, mMlProject.FormsAndControls.WpfCount > 0, ResXFileName, True)
                End If
            End If

        Catch ex As Exception
            Dim dlg As frmError
            dlg = New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Creates an empty named-resource file and registers it as a global resource file, only when
    ''' none is registered under FileForNamedResources.
    ''' </summary>
    Friend Sub CreateNamedResourceFile()
        Dim ResX As clsFile
        Dim NewFoc As clsFormOrControl
        Dim NewPit As ProjectItem
        Dim ProjectItems As ProjectItems


        Try
            ResX = mMlProject.FormsAndControls.Files.FindByInternalName(mMlProject.FileForNamedResources)
            If ResX Is Nothing Then
                ' For Windows Store apps the file goes into a subfolder named by the original tag,
                ' with build action None and no code generator.
                If mMlProject.WindowsStoreApp Then
                    ' we have no resx file in this case
                    Dim ResXDirectory As String = mMlProject.GlobalResxDirectory
                    Dim ResXFilePath As String = mMlProject.GlobalResxDirectory & "\" & mMlProject.OriginalIetfTag
                    Dim ResXFileName As String = mMlProject.FileForNamedResources
                    Dim ResXFileKey As String = ResXFilePath & "\" & ResXFileName
                    Log("Creating " & ResXFileKey)

                    Directory.CreateDirectory(ResXFilePath)

                    Dim ResXWriter As IResourceWriter = New ResXResourceWriter(ResXFileKey)
                    ResXWriter.Generate()
                    ResXWriter.Close()

                    Log("Adding resource file {0} to project.", ResXFileKey)
                    ProjectItems = mMlProject.Project.ProjectItems
                    NewPit = ProjectItems.AddFromFile(ResXFileKey)
                    NewPit.Properties.Item("BuildAction").Value = prjBuildAction.prjBuildActionNone
                    NewPit.Properties.Item("CustomTool").Value = ""
                    NewPit.Properties.Item("CustomToolNamespace").Value = ""
                    ResX = mMlProject.FormsAndControls.Files.AddProjectItem(mMlProject, NewPit)
                    NewFoc = New clsFormOrControl(ResX, ResX, enumFormOrControl.GlobalResourceFile, mMlProject, False, False, "")
                    mMlProject.FormsAndControls.Add(NewFoc)
                Else
                    Dim ResXDirectory As String = mMlProject.GlobalResxDirectory
                    Dim ResXFileName As String = mMlProject.FileForNamedResources
                    Dim ResXFileKey As String = ResXDirectory & "\" & ResXFileName
                    Log("Creating " & ResXFileKey)

                    Directory.CreateDirectory(ResXDirectory)

                    Dim ResXWriter As IResourceWriter = New ResXResourceWriter(ResXFileKey)
                    ResXWriter.Generate()
                    ResXWriter.Close()

                    Log("Adding resource file {0} to project.", ResXFileKey)

                    ProjectItems = mMlProject.Project.ProjectItems
                    NewPit = ProjectItems.AddFromFile(ResXFileKey)

                    ' C++ and web projects keep their default build action.
                    If mMlProject.ProgrammingLanguage <> enumProgrammingLanguage.clCpp AndAlso Not mMlProject.WebProject Then
                        NewPit.Properties.Item("BuildAction").Value = prjBuildAction.prjBuildActionEmbeddedResource
                    End If
                    ' Languages other than VB and C# get no custom tool here.
                    Select Case mMlProject.ProgrammingLanguage
                        Case enumProgrammingLanguage.clVisualBasic
                            NewPit.Properties.Item("CustomTool").Value = "VbMyResourcesResXFileCodeGenerator"
                        Case enumProgrammingLanguage.clCsharp
                            NewPit.Properties.Item("CustomTool").Value = "ResXFileCodeGenerator"
                    End Select
                    If mMlProject.WebProject Then
                        NewPit.Properties.Item("CustomToolNamespace").Value = "Resources"
                    Else
                        Select Case mMlProject.ProgrammingLanguage
                            Case enumProgrammingLanguage.clVisualBasic
                                NewPit.Properties.Item("CustomToolNamespace").Value = "My.Resources"
                            Case enumProgrammingLanguage.clCsharp
                                NewPit.Properties.Item("CustomToolNamespace").Value = ""
                        End Select
                    End If


                    ResX = mMlProject.FormsAndControls.Files.AddProjectItem(mMlProject, NewPit)
                    NewFoc = New clsFormOrControl(ResX, ResX, enumFormOrControl.GlobalResourceFile, mMlProject, False, False, "")
                    mMlProject.FormsAndControls.Add(NewFoc)

                    ' Only this branch refreshes the resource prefix from the new item.
                    mMlProject.ReinitResourcePrefix(NewPit)
                End If
            End If

        Catch ex As Exception
            Dim dlg As frmError
            dlg = New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Gives a resx the public strongly typed generator and runs it. A failed run is shown and
    ''' swallowed; failures while setting the properties reach the caller.
    ''' </summary>
    Private Sub SetCustomTool(ByVal Pit As ProjectItem)
        'not performed for C++ projects
        Pit.Properties.Item("CustomTool").Value = "PublicResXFileCodeGenerator"
        ' VB already places all code inside the root namespace, so "ml_resources" alone ends up
        ' under it. C# needs the prefix spelled out, e.g. root "MyApp" gives "MyApp.ml_resources";
        ' without a root namespace "ml_resources" is used.
        If mMlProject.ProgrammingLanguage = enumProgrammingLanguage.clVisualBasic Then
            Pit.Properties.Item("CustomToolNamespace").Value = "ml_resources"
        Else
            Dim strRootNamespace As String = mMlProject.RootNamespace
            If String.IsNullOrEmpty(strRootNamespace) Then
                Pit.Properties.Item("CustomToolNamespace").Value = "ml_resources"
            Else
                Pit.Properties.Item("CustomToolNamespace").Value = String.Format("{0}.ml_resources", strRootNamespace)
            End If
        End If
        Try
            'There will be no custom tool defined if the ResX file is not
            '  named after the component.
            Dim vsProjectItem As VSProjectItem
            vsProjectItem = TryCast(Pit.Object, VSProjectItem)
            If Not vsProjectItem Is Nothing Then
                vsProjectItem.RunCustomTool()
            End If
        Catch ex As Exception
            Dim frm As New frmError
            Try
                frm.ShowError(ex, "Error running custom tool")
            Finally
                If frm IsNot Nothing Then
                    frm.Dispose()
                End If
            End Try
        End Try
    End Sub

    Friend Sub ExportToResx_AllStr_SingleLang(ByVal ResxPitArray As clsProjectItemArray, ByVal mci As MyCultureInfo)
        'Purpose : Exports the strings of one language to the related global resource file.
        '          The ResourceName is _<string_id>
        'Algo    : For each string defined for the IetfLanguageTag
        '        1) Create a resource node with the resource name and the string
        '        2) Write the node to the resource file

        '--- overall variables for this routine
        Dim stringid As Integer
        Dim text As String
        Dim ResourceName As String
        Dim ResXPath As String
        Dim ResXFileName As String
        Dim ResXFileKey As String
        Dim trans As ITranslation
        Dim ietftag As String
        Dim resourcesFromProject As ICollection(Of ITranslation)

        Try
            '--- Write all resource strings of the language into the
            '       designated resx file in the global directory location

            If mMlProject.GenerateMultilangResx Then
                ietftag = mci.IetfTag

                ResXPath = mMlProject.GlobalResxDirectory
                ' The tag "de-DE", for example, gives "MultiLang.de-DE.resx".
                ResXFileName = "MultiLang." & ietftag & ".resx"
                ResXFileKey = ResXPath & "\" & ResXFileName
                Log("Exporting to " & ResXFileKey)

                'Create a ResXResourceWriter object to write to a resource file.
                Log("Creating Resource Writer object")

                Dim IsRO As Boolean
                IsRO = CheckOutAndCheckReadOnly(ResXFileKey)

                If Not IsRO Then
                    Using ResXWriter As New ResXResourceWriter(ResXFileKey)
                        'Add all resources from repository
                        resourcesFromProject = mMlProject.TranslationStore.TranslationsForLang(ietftag, ITranslationStore.SortTranslations.stNone)

                        ' The file is written even with no translations, but it is added to the
                        ' project only when it has entries.
                        If resourcesFromProject.Count > 0 Then
                            For Each trans In resourcesFromProject
                                stringid = trans.ID
                                text = trans.Text
                                ResourceName = "_" & Convert.ToString(stringid)
                                If String.IsNullOrEmpty(text) Then
                                    text = " "
                                End If
                                Dim rdn As New ResXDataNode(ResourceName, text)
                                ' The comment stores the translation status as its integer value.
                                rdn.Comment = CInt(trans.Status).ToString()
                                ResXWriter.AddResource(rdn)
                            Next

                            'Add the satellite resx to the project
                            AddGlobalResxToProject(ResxPitArray, False, ResXFileKey, False)
                        End If

                        Log("About to call ResourceWriter.Generate.")
                        StartWriter(ResXWriter)
                        'Write the values to the file and close the resource writer.
                        ResXWriter.Generate()
                        ResXWriter.Close()
                    End Using

                    ' Mark the culture as non-dirty
                    mci.Dirty = False
                End If
            End If
        Catch ex As Exception
            Dim dlg As frmError
            dlg = New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub


    ''' <summary>
    ''' Writes App_LocalResources files for every designer item, for all project languages rather
    ''' than a selection, and adds each written file at the project root.
    ''' </summary>
    Friend Sub ExportLocalResxForWebProjects(ByVal ResxPitArray As clsProjectItemArray)
        'For each WEB projectitem name
        For Each foc As clsFormOrControl In mMlProject.FormsAndControls.WithDesigner
            Dim DirName As String
            Dim NeutralFileName As String
            Dim SateliteFileName As String
            Dim ResXFileName As String
            Dim retval As Boolean
            Dim CompName As String
            Dim mci As MyCultureInfo

            DirName = IO.Path.GetDirectoryName(foc.MainPit.FileNames(0)) & "\App_LocalResources"
            ' The extension is kept here, unlike in the Windows Forms export: "Default.aspx" gives
            ' "Default.aspx.resx" and "Default.aspx.de-DE.resx".
            CompName = IO.Path.GetFileName(foc.InternalName)

            '--- Export the neutral language
            NeutralFileName = CompName & ".resx"
            ResXFileName = DirName & "\" & NeutralFileName

            Log("Exporting to " & ResXFileName)

            Directory.CreateDirectory(DirName)

            retval = ExportToResxSingleCulture(ResXFileName, foc.InternalName, "", False, Nothing)
            ' The progress bar moves once per file attempted, whether or not it was written.
            IncrementProgressBar()

            If retval Then
                AddResxToProjectItems(ResxPitArray, mMlProject.Project.ProjectItems, False, ResXFileName, True, False)
            End If

            '--- Export the Satelite Languages
            For Each mci In mMlProject.Languages
                If mMlProject.ResxForOriginalLang OrElse Not mMlProject.IsOriginalLanguage(mci) Then
                    ' The file name uses CultureInfo.Name, while translations are looked up by
                    ' IetfTag.
                    SateliteFileName = CompName & "." & mci.CultureInfo.Name & ".resx"
                    ResXFileName = DirName & "\" & SateliteFileName

                    Log("Exporting to " & ResXFileName)

                    retval = ExportToResxSingleCulture(ResXFileName, foc.InternalName, mci.IetfTag, False, Nothing)
                    IncrementProgressBar()

                    If retval Then
                        AddResxToProjectItems(ResxPitArray, mMlProject.Project.ProjectItems, False, ResXFileName, False, False)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Exports the selected designer items. A neutral file is written only for windows in the
    ''' LocalResources WPF mode. Satellites are written for every selected language, including the
    ''' original one, since no language is skipped here.
    ''' </summary>
    Friend Sub ExportLocalResxForWindowsForms(ByVal ResxPitArray As clsProjectItemArray, ByRef SelectedLanguages As MyCultureInfoCollection, ByVal CleanUpResourceStrings As Boolean)
        Dim DirName As String
        Dim NeutralFileName As String
        Dim SateliteFileName As String
        Dim ResXFileName As String
        Dim retval As Boolean
        Dim CompName As String

        CloseNonVisibleWindows()
        '---- Process the Group_by form nodes
        For Each foc As clsFormOrControl In mMlProject.FormsAndControls.WithDesignerSelected
            Dim mci As MyCultureInfo    'a supported language
            Dim IsWindow As Boolean

            IsWindow = foc.UiType = enumFormOrControl.Window

            DirName = IO.Path.GetDirectoryName(foc.MainPit.FileNames(0))
            CompName = IO.Path.GetFileNameWithoutExtension(foc.InternalName)

            '--- Export the neutral language
            If IsWindow AndAlso AddInSettings.WpfSupportMode = clsAddInSettings.enumWpfSupportMode.LocalResources Then
                NeutralFileName = CompName & ".resx"
                ResXFileName = DirName & "\" & NeutralFileName

                Log("Exporting to " & ResXFileName)

                Directory.CreateDirectory(DirName)

                retval = ExportToResxSingleCulture(ResXFileName, foc.InternalName, "", CleanUpResourceStrings, Nothing)

                If retval Then
                    ' IsWindow is passed as IsWpf, so together with IsNeutral this file gets the
                    ' public generator.
                    AddResxToProject(ResxPitArray, foc.MainPit, IsWindow, ResXFileName, True, True)
                End If

                IncrementProgressBar() 'Advance # of forms
            End If

            '--- Export the Satelite Languages
            For Each mci In SelectedLanguages
                SateliteFileName = CompName & "." & mci.CultureInfo.Name & ".resx"
                ResXFileName = DirName & "\" & SateliteFileName
                Log("Exporting to " & ResXFileName)

                retval = ExportToResxSingleCulture(ResXFileName, foc.InternalName, mci.IetfTag, CleanUpResourceStrings, Nothing)

                If retval Then
                    AddResxToProject(ResxPitArray, foc.MainPit, IsWindow, ResXFileName, False, True)
                End If

                ' Cleared even when nothing was written for the language.
                foc.ClearDirtyLanguage(mci.IetfTag)

                IncrementProgressBar()
            Next
        Next
    End Sub

    Public Function ExportToResxSingleCulture(ByVal ResXFileName As String, ByVal CompName As String, ByVal IetfTag As String, ByVal CleanUpResourceStrings As Boolean, Optional ByVal DeletedResources As [Set](Of String) = Nothing) As Boolean
        'Purpose : Writes the translated string values of a component for one culture
        '          to the resource file.
        'Accepts : ResXFileName - The name of the ResX file to write to.
        '          CompName - The InternalName field for the form or control in the clsProjectInfo
        '          IetfTag - The culture
        'Algo    : 1) Get all of the string properties for the component
        '          2) If there is a translation or the file exists, then
        '                a) if the file exists, rename the old file to a backup file
        '                b) Create a new file
        '          3) For each property
        '                a) Add the resource
        '          4) Copy over the unmodified resources (icons, etc.) from the
        '             old file to the new file.
        '          5) Close the newly created file

        ExportToResxSingleCulture = False
        Dim AtLeastOnePropertyNeedsExport As Boolean = False
        Dim props As ICollection(Of IControlProperty) = Nothing

        props = mMlProject.ProjectInfo.PropertiesForComponent(CompName)

        ' With no properties and no deleted resources nothing is touched and False is returned,
        ' even if the resx file already exists.
        If props.Count > 0 OrElse (Not DeletedResources Is Nothing AndAlso DeletedResources.Count > 0) Then
            Dim Treeviewlanguage As String
            Dim Prop As IControlProperty
            Dim bFileIsReadOnly As Boolean
            Dim BackupFileName As String
            Dim BackupWasMade As Boolean

            ' An empty tag writes the neutral file, whose texts come from the original language's
            ' translations.
            If IetfTag.Length = 0 Then
                ' It's not a good idea to use treeviewlanguage behave as neutral translation.
                ' Now we will use OriginalIetfTag instead even if IetfTag is empty.
                Treeviewlanguage = mMlProject.OriginalIetfTag
            Else
                Treeviewlanguage = IetfTag
            End If

            ' An existing file always counts, so it is rewritten and stays in the project even
            ' without translations. A missing file is only created when at least one selected
            ' property has a translation in the export language.
            If IO.File.Exists(ResXFileName) Then
                'even if translations don't exist, we want to include this file as part of the project
                AtLeastOnePropertyNeedsExport = True
            Else
                For Each Prop In props
                    'We want to launch the designer whenever any language needs to be written
                    'for it so RAU can pick up the changes.
                    If Prop.Selected Then
                        If mMlProject.TranslationStore.TranslationForIDAndLang(Prop.StringID, Treeviewlanguage) IsNot Nothing Then
                            AtLeastOnePropertyNeedsExport = True
                            Exit For
                        End If
                    End If
                Next
            End If

            If AtLeastOnePropertyNeedsExport Then
                bFileIsReadOnly = CheckOutAndCheckReadOnly(ResXFileName)

                If Not bFileIsReadOnly Then
                    'rename to .bak first only if it exists
                    BackupFileName = Nothing

                    ' The old file is moved aside first. Everything not regenerated from the store
                    ' is copied back from this backup, so nothing is written when no backup could
                    ' be made.
                    BackupWasMade = RenameFileToBackup(ResXFileName, BackupFileName)

                    If BackupWasMade Then
                        'New file might not exist yet
                        Dim resxWriter As ResXResourceWriter = Nothing
                        Try
                            resxWriter = New ResXResourceWriter(ResXFileName)
                            ' Both sets compare case-insensitively, so "Button1.Text" and
                            ' "button1.text" are the same resource. ResourceStringsGenerated
                            ' catches duplicates among the store's names; ResourceNamesUsed holds
                            ' every name that must not be copied back from the backup.
                            Dim ResourceStringsGenerated As New [Set](Of String)(StringComparer.InvariantCultureIgnoreCase)
                            Dim ResourceNamesUsed As New [Set](Of String)(StringComparer.InvariantCultureIgnoreCase)

                            For Each Prop In props
                                ' The first property with a given resource name wins; later ones
                                ' are only logged.
                                If ResourceStringsGenerated.Contains(Prop.ResourceName) Then
                                    Log("Duplicate resource name {0} detected for resource file {1}", Prop.ResourceName, ResXFileName)
                                Else
                                    'BEWARE: Prop.Selected doesn't mean, that the string must be exported to resx.
                                    ' Prop.ResourceName and Prop.Text properties have different meanings for Selected and unselected strings.
                                    ' For selected strings these properties represents attribute of element in RESX file.
                                    ' For unselected strings they do represent attribute and value of data element in multilang.db stringprop table.

                                    ' Now about exporting unselected properties in order to have this data in sync between multilang.db and RESX

                                    If Prop.Selected Then

                                        Dim Text As String = Nothing

                                        'Get the value from the translation service
                                        Dim tran As ITranslation = mMlProject.TranslationStore.TranslationForIDAndLang(Prop.StringID, Treeviewlanguage)

                                        If tran IsNot Nothing Then
                                            Text = tran.Text
                                        End If

                                        ' A selected property without a translation gets no entry,
                                        ' yet its name is still reserved below, so its old value
                                        ' is not copied back either and it disappears from the
                                        ' file.
                                        If Text IsNot Nothing Then
                                            Try
                                                Dim rdn As New ResXDataNode(Prop.ResourceName, Text)
                                                Dim stringID As IStringID = mMlProject.TranslationStore.GetStringID(tran.ID)
                                                rdn.Comment = stringID.Comment
                                                resxWriter.AddResource(rdn)
                                            Catch ex As Exception
                                                Dim Client_Error As String = String.Format(ml_string(510, "Error exporting resource string. Name={0}. Text={1}"), Prop.ResourceName, Text)
                                                AddError(Client_Error)
                                            End Try
                                        End If

                                        ' The name is reserved even when AddResource failed, so a
                                        ' failed string is dropped rather than restored from the
                                        ' backup.
                                        ResourceStringsGenerated.Add(Prop.ResourceName)
                                        ResourceNamesUsed.Add(Prop.ResourceName)
                                    Else
                                        'Keep track of all resource names that were previously exported to the RESX
                                        'so we can preserve string resources that are not in multilang.db
                                        If Not IetfTag.Length = 0 Then
                                            ResourceNamesUsed.Add(Prop.ResourceName)
                                        End If
                                    End If
                                End If
                            Next

                            'Re-add the existing resources that aren't related to
                            'multilang.db string table (non-strings, non-localizable, etc).

                            If File.Exists(BackupFileName) Then
                                Using ResXReader As New System.Resources.ResXResourceReader(BackupFileName, mMlProject.TypeResolver)
                                    'Metadata isn't going to resolve 3rd party types
                                    Dim resxEnum As IResourceReader = ResXReader
                                    If Not resxEnum Is Nothing Then
                                        'If we have a custom implementation of IResourceReader, then
                                        '  we might not have support for IDictionaryEnumerator, so
                                        '  keeping custom metadata might not work.
                                        ResXReader.BasePath = Path.GetDirectoryName(BackupFileName)

                                        'Re-add the metadata items
                                        '  (data items will be done separately)
                                        Dim MetadataEnum As IDictionaryEnumerator = ResXReader.GetMetadataEnumerator
                                        While MetadataEnum.MoveNext
                                            Try
                                                Dim strName As String = MetadataEnum.Key.ToString()

                                                If MetadataEnum.Value Is Nothing Then
                                                    Dim Client_Error As String = String.Format(ml_string(511, "Value of existing resource {0} is NULL/Nothing!"), MetadataEnum.Key)
                                                    AddError(Client_Error)
                                                ElseIf TypeOf MetadataEnum.Value Is String Then
                                                    Dim strValue As String
                                                    strValue = CType(MetadataEnum.Value, String)
                                                    resxWriter.AddMetadata(strName, strValue)

                                                ElseIf TypeOf MetadataEnum.Value Is Byte() Then
                                                    Dim aby As Byte()
                                                    aby = CType(MetadataEnum.Value, Byte())
                                                    resxWriter.AddMetadata(strName, aby)
                                                Else
                                                    resxWriter.AddMetadata(strName, MetadataEnum.Value)
                                                End If

                                                'Mark that we re-added an existing resource name
                                                ResourceNamesUsed.Add(strName)

                                            Catch ex As Exception
                                                Dim Client_Error As String = String.Format(ml_string(512, "Error reexporting existing resource. Name={0}"), MetadataEnum.Key)
                                                AddError(Client_Error)
                                            End Try
                                        End While

                                    End If
                                    resxEnum.Close()
                                End Using
                                ' A second reader is needed because ResXResourceReader refuses
                                ' changes to BasePath and UseResXDataNodes once it has been
                                ' parsed, and the metadata pass has already parsed the first one.
                                Dim DataReader As New ResXResourceReader(BackupFileName, mMlProject.TypeResolver)
                                Using DataReader

                                    Dim resxDataEnum As IResourceReader = DataReader
                                    If Not resxDataEnum Is Nothing Then

                                        Dim SaveBasePath As String = Path.GetDirectoryName(BackupFileName)
                                        DataReader.BasePath = SaveBasePath
                                        'Append the path to the relative fileref sources preventing
                                        '  the restored data nodes from being relative to the target
                                        '  resx file.  The FileRefs should point back to the original
                                        'files.
                                        DataReader.UseResXDataNodes = True
                                        'Re-add the non-string data resource items
                                        For Each entry As DictionaryEntry In resxDataEnum
                                            If Not ResourceNamesUsed.Contains(entry.Key.ToString()) Then
                                                Dim dataNode As ResXDataNode = CType(entry.Value, ResXDataNode)

                                                Dim SkipResource As Boolean = False

                                                'We need to handle cases spanning future releases of
                                                'this particular add-in.  For example, maybe a future
                                                'version of the add-in will handle some string resources
                                                'previously already present in the resource file.
                                                '
                                                Dim val As Object = dataNode.GetValue(mMlProject.TypeResolver)
                                                Dim vals As String = TryCast(val, String)

                                                If Not vals Is Nothing Then
                                                    'Special handling to remove the What's This properties
                                                    '  from the resource
                                                    If Not dataNode.Name.StartsWith(">>") Then
                                                        ' Cleaning up drops every string in the backup that
                                                        ' the store did not regenerate; otherwise only the
                                                        ' names in DeletedResources are dropped.
                                                        If CleanUpResourceStrings Then
                                                            'Don't re-add string types
                                                            SkipResource = True

                                                        ElseIf Not DeletedResources Is Nothing Then
                                                            If DeletedResources.Contains(dataNode.Name) Then
                                                                SkipResource = True
                                                            End If
                                                        End If
                                                    End If
                                                End If

                                                If Not SkipResource Then
                                                    If Not dataNode.FileRef Is Nothing Then
                                                        ' With BasePath set, file references come back as
                                                        ' full paths. Those under the backup's folder lose
                                                        ' that prefix and one separator again, e.g. base
                                                        ' "C:\Proj\Forms" and "C:\Proj\Forms\img\a.png" give
                                                        ' "img\a.png". References outside that folder keep
                                                        ' their full path.
                                                        If dataNode.FileRef.FileName.StartsWith(SaveBasePath) Then
                                                            'Convert file ref to relative if it was previously set inside the resource
                                                            Dim relFilename As String = dataNode.FileRef.FileName.Substring(SaveBasePath.Length + 1)
                                                            dataNode = New ResXDataNode(dataNode.Name, New ResXFileRef(relFilename, dataNode.FileRef.TypeName))
                                                        End If
                                                    End If
                                                    resxWriter.AddResource(dataNode)
                                                End If
                                            End If   'Duplicate
                                        Next
                                    End If
                                    DataReader.Close()
                                End Using
                            End If

                            StartWriter(resxWriter)
                            resxWriter.Generate()
                            resxWriter.Close()
                            resxWriter = Nothing
                        Catch ex As Exception
                            Using frm As New frmError
                                frm.ShowError(ex, "Error exporting to ResX file")
                            End Using
                            ' close the writer in case of exceptions to make sure
                            ' the written ressource is consistent
                            If Not resxWriter Is Nothing Then
                                resxWriter.Close()
                                resxWriter = Nothing
                            End If
                            Try
                                ' After a successful restore the backup no longer exists, so the
                                ' clean-up below finds nothing to delete.
                                If File.Exists(BackupFileName) Then
                                    'The resxwrite will often barf after creating an empty file
                                    'So delete the original file and move to the temp old resx
                                    Log("Restore old resx file after exception")
                                    File.Delete(ResXFileName)
                                    File.Move(BackupFileName, ResXFileName)
                                End If
                            Catch ex2 As Exception
                                Log(ex2.GetType.ToString() + " restoring resx file after exception")
                            End Try
                        End Try

                        'Delete the backup file
                        If File.Exists(BackupFileName) Then
                            Try
                                Log("After export: Deleting " & BackupFileName)
                                File.Delete(BackupFileName)   'Clean-up
                            Catch ex As Exception
                                Log(ex.GetType.ToString() + " deleting " + BackupFileName)
                            End Try
                        End If
                    End If
                End If
            End If
        End If

        ' The result means the file belongs in the project, not that it was written. It stays True
        ' when the file is read-only, when no backup was made or when writing failed, and callers
        ' add the file to the project on True.
        ExportToResxSingleCulture = AtLeastOnePropertyNeedsExport

    End Function

    ''' <summary>
    ''' Rewrites one component's resx with only the given rows for that component, then copies back
    ''' every metadata and data entry from the old file whose name was not written. Unlike
    ''' ExportToResxSingleCulture, no string from the old file is dropped, so rows not passed in
    ''' keep their previous values.
    ''' </summary>
    Public Sub ExportSpecificNodesToOriginalResx(ByVal ResXFileName As String, ByVal CompName As String, ByVal Nodes As List(Of clsLanguageGridRow))
        Dim bFileIsReadOnly As Boolean
        Dim BackupFileName As String
        Dim BackupWasMade As Boolean
        Dim ResXWriter As System.Resources.ResXResourceWriter

        bFileIsReadOnly = CheckOutAndCheckReadOnly(ResXFileName)

        If Not bFileIsReadOnly Then
            BackupFileName = Nothing
            BackupWasMade = RenameFileToBackup(ResXFileName, BackupFileName)

            If BackupWasMade Then
                'New file might not exist yet
                ResXWriter = Nothing

                Try
                    ResXWriter = New ResXResourceWriter(ResXFileName)
                    Dim ResourceNamesUsed As New [Set](Of String)(StringComparer.InvariantCultureIgnoreCase)

                    For Each node As clsLanguageGridRow In Nodes
                        ' Rows of other components are ignored, so the whole grid can be passed
                        ' in.
                        If node.ComponentName = CompName Then

                            Dim resourceName As String = Nothing

                            ' Rows of any other node type yield no name and are not written.
                            If IsControls(node.NodeType) Then
                                Dim IC As ControlsNodeInfo
                                IC = TryCast(node.AssociatedObject, ControlsNodeInfo)
                                If Not IC Is Nothing Then
                                    resourceName = IC.ResourceName
                                End If
                            ElseIf IsAsp(node.NodeType) Then
                                Dim IC As HtmlStringInfo
                                IC = TryCast(node.AssociatedObject, HtmlStringInfo)
                                If Not IC Is Nothing Then
                                    resourceName = IC.ResourceName
                                End If
                            ElseIf IsAdditionalResources(node.NodeType) Then
                                resourceName = node.Name
                            End If

                            If Not resourceName Is Nothing Then
                                If ResourceNamesUsed.Contains(resourceName) Then
                                    Log("Duplicate resource name {0} detected for resource file {1}", resourceName, ResXFileName)
                                Else
                                    Try
                                        Dim rdn As New ResXDataNode(resourceName, node.TextForUpdate)
                                        rdn.Comment = node.Comment
                                        ResXWriter.AddResource(rdn)
                                    Catch ex As Exception
                                        Dim Client_Error As String = String.Format(ml_string(510, "Error exporting resource string. Name={0}. Text={1}"), resourceName, node.OriginalText)
                                        AddError(Client_Error)
                                    End Try
                                    ' The name is reserved even if adding failed, so the old value
                                    ' is not restored for it.
                                    ResourceNamesUsed.Add(resourceName)
                                End If
                            End If
                        End If
                    Next

                    If File.Exists(BackupFileName) Then
                        'Metadata isn't going to resolve 3rd party types
                        Using MetaDataReader As New System.Resources.ResXResourceReader(BackupFileName, mMlProject.TypeResolver)
                            Dim resxEnum As IResourceReader = MetaDataReader
                            If Not resxEnum Is Nothing Then
                                'If we have a custom implementation of IResourceReader, then
                                '  we might not have support for IDictionaryEnumerator, so
                                '  keeping custom metadata might not work.
                                MetaDataReader.BasePath = Path.GetDirectoryName(BackupFileName)

                                'Re-add the metadata items
                                '  (data items will be done separately)
                                Dim MetadataEnum As IDictionaryEnumerator = MetaDataReader.GetMetadataEnumerator
                                While MetadataEnum.MoveNext
                                    Try
                                        Dim strName As String = MetadataEnum.Key.ToString()

                                        If MetadataEnum.Value Is Nothing Then
                                            Dim Client_Error As String = String.Format(ml_string(511, "Value of existing resource {0} is NULL/Nothing!"), MetadataEnum.Key)
                                            AddError(Client_Error)
                                        ElseIf TypeOf MetadataEnum.Value Is String Then
                                            Dim strValue As String
                                            strValue = CType(MetadataEnum.Value, String)
                                            ResXWriter.AddMetadata(strName, strValue)

                                        ElseIf TypeOf MetadataEnum.Value Is Byte() Then
                                            Dim aby As Byte()
                                            aby = CType(MetadataEnum.Value, Byte())
                                            ResXWriter.AddMetadata(strName, aby)
                                        Else
                                            ResXWriter.AddMetadata(strName, MetadataEnum.Value)
                                        End If

                                        'Mark that we re-added an existing resource name
                                        ResourceNamesUsed.Add(strName)

                                    Catch ex As Exception
                                        Dim Client_Error As String = String.Format(ml_string(512, "Error reexporting existing resource. Name={0}"), MetadataEnum.Key)
                                        AddError(Client_Error)
                                    End Try
                                End While
                            End If
                            resxEnum.Close()
                        End Using

                        ' A fresh reader, because the first one has already been parsed and can no
                        ' longer take UseResXDataNodes or BasePath.
                        Using DataReader As New ResXResourceReader(BackupFileName, mMlProject.TypeResolver)
                            Dim resxDataEnum As IResourceReader = DataReader
                            If Not resxDataEnum Is Nothing Then
                                Dim SaveBasePath As String = Path.GetDirectoryName(BackupFileName)
                                DataReader.BasePath = SaveBasePath
                                'Append the path to the relative fileref sources preventing
                                '  the restored data nodes from being relative to the target
                                '  resx file.  The FileRefs should point back to the original
                                'files.
                                DataReader.UseResXDataNodes = True

                                'Re-add the non-string data resource items
                                For Each entry As DictionaryEntry In resxDataEnum
                                    If Not ResourceNamesUsed.Contains(CStr(entry.Key)) Then
                                        Dim dataNode As ResXDataNode = CType(entry.Value, ResXDataNode)
                                        If Not dataNode.FileRef Is Nothing Then
                                            If dataNode.FileRef.FileName.StartsWith(SaveBasePath) Then
                                                'Convert file ref to relative if it was previously set inside the resource
                                                Dim relFilename As String = dataNode.FileRef.FileName.Substring(SaveBasePath.Length + 1)
                                                dataNode = New ResXDataNode(dataNode.Name, New ResXFileRef(relFilename, dataNode.FileRef.TypeName))
                                            End If
                                        End If
                                        ResXWriter.AddResource(dataNode)
                                    End If
                                Next
                            End If
                            resxDataEnum.Close()
                        End Using
                    End If
                    ResXWriter.Generate()
                    ResXWriter.Close()
                    ResXWriter = Nothing
                Catch ex As Exception
                    Using frm As New frmError
                        frm.ShowError(ex, "Error exporting to ResX file")
                    End Using

                    ' close the writer in case of exceptions to make sure
                    ' the written ressource is consistent
                    If Not ResXWriter Is Nothing Then
                        ResXWriter.Close()
                        ResXWriter = Nothing
                    End If

                    Try
                        If File.Exists(BackupFileName) Then
                            'The resxwrite will often barf after creating an empty file
                            'So delete the original file and move to the temp old resx
                            Log("Restore old resx file after exception")
                            File.Delete(ResXFileName)
                            File.Move(BackupFileName, ResXFileName)
                        End If
                    Catch ex2 As Exception
                        Log(ex2.GetType.ToString() + " restoring resx file after exception")
                    End Try
                End Try

                'Delete the backup file
                If File.Exists(BackupFileName) Then
                    Try
                        Log("After export: Deleting " & BackupFileName)
                        File.Delete(BackupFileName)   'Clean-up
                    Catch ex As Exception
                        Log(ex.GetType.ToString() + " deleting " + BackupFileName)
                    End Try
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds a resx to the project once, tracked by full path in ResxPitArray, and sets its build
    ''' action and generator. An item already known only has its generator reapplied.
    ''' </summary>
    Public Sub AddResxToProjectItems(ByVal ResxPitArray As clsProjectItemArray, ByVal ParentProjectItems As ProjectItems, ByVal IsWpf As Boolean, ByVal ResXFileName As String, ByVal IsNeutral As Boolean, ByVal IsLocalResourceFile As Boolean)
        Dim resxPit As ProjectItem = ResxPitArray.FindByFullPath(ResXFileName)

        If resxPit Is Nothing Then
            ' add "headless" resx file to the project
            '  Regular case would be to have design file existing before its resx file
            '  Currently, singleproject satellite always exports to language culture (even neutral language)
            '  and unselected forms and controls localizable should not have an existing resx files

            Log("Adding resource file {0} to project.", ResXFileName)
            resxPit = ParentProjectItems.AddFromFile(ResXFileName)

            'Not set if a C++ project
            If mMlProject.ProgrammingLanguage <> enumProgrammingLanguage.clCpp AndAlso Not mMlProject.WebProject Then
                ' C++ and web projects keep the default build action.
                resxPit.Properties.Item("BuildAction").Value = prjBuildAction.prjBuildActionEmbeddedResource
            End If
            SetCustomToolEx(resxPit, IsWpf, IsNeutral, IsLocalResourceFile)
            ' Registered so a later call for the same path takes the branch below instead of
            ' adding the file again.
            ResxPitArray.Add(resxPit)

        Else
            SetCustomToolEx(resxPit, IsWpf, IsNeutral, IsLocalResourceFile)

            'In-case we added before the designer
            'Only the Neutral file should run the custom tool.  Overwise, since the satellite
            '  resx files don't exist yet, we will get a compile error.
            If IsNeutral AndAlso (IsWpf OrElse mMlProject.UseNamedResources) Then
                Dim vsProjectItem As VSProjectItem
                vsProjectItem = TryCast(resxPit.Object, VSProjectItem)
                If Not vsProjectItem Is Nothing Then
                    vsProjectItem.RunCustomTool()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The order of the checks matters. A neutral WPF file gets the generator even when it is a
    ''' local resource file, other local resource files are left untouched, a neutral file gets it
    ''' when named resources are used, and every other file has its generator cleared. C++/CLI
    ''' projects are never changed.
    ''' </summary>
    Private Sub SetCustomToolEx(ByVal Pit As ProjectItem, ByVal IsWpf As Boolean, ByVal IsNeutral As Boolean, ByVal IsLocalResourceFile As Boolean)
        If mMlProject.CppCli Then
            ' No changes for C++. The framework with c++ is a different implementation
            Return
        Else
            If IsNeutral AndAlso IsWpf Then
                'not performed for C++ projects
                SetCustomTool(Pit)
            ElseIf IsLocalResourceFile Then
                Return
            ElseIf IsNeutral AndAlso mMlProject.UseNamedResources Then
                'not performed for C++ projects
                SetCustomTool(Pit)
            Else
                'Must be done before  UseNamedResources and the
                'Mainfile.CustomTool method removed
                Pit.Properties.Item("CustomTool").Value = ""
                Pit.Properties.Item("CustomToolNamespace").Value = ""
            End If
        End If
    End Sub


    Public Sub AddResxToProject(ByVal ResxPitArray As clsProjectItemArray, ByVal ParentItem As ProjectItem, ByVal IsWpf As Boolean, ByVal ResXFileName As String, ByVal IsNeutral As Boolean, ByVal IsLocalResourceFile As Boolean)
        AddResxToProjectItems(ResxPitArray, ParentItem.ProjectItems, IsWpf, ResXFileName, IsNeutral, IsLocalResourceFile)
    End Sub

    ''' <summary>
    ''' Global resx files go to the project root, except in C++ projects, where they are nested
    ''' under the item MlString.h.
    ''' </summary>
    Public Sub AddGlobalResxToProject(ByVal ResxPitArray As clsProjectItemArray, ByVal IsWpf As Boolean, ByVal ResXFileName As String, ByVal IsNeutral As Boolean)
        Dim ProjectItems As ProjectItems
        Dim ParentPit As ProjectItem

        ProjectItems = mMlProject.Project.ProjectItems
        ParentPit = Nothing

        If mMlProject.WebProject Then
            '--- in a Website project all resx files are added directly in the
            '    project items root and not to a specific parent project item
        ElseIf mMlProject.ProgrammingLanguage = enumProgrammingLanguage.clCpp Then
            'MlString.h is add automatically to every C++ project.
            '  For the generated resx file, create a project item under MlString.h
            ParentPit = mMlProject.GetPit("MlString.h")
            ProjectItems = ParentPit.ProjectItems
        End If

        AddResxToProjectItems(ResxPitArray, ProjectItems, IsWpf, ResXFileName, IsNeutral, False)
    End Sub


    ''' <summary>
    ''' Judges localizability only from the neutral resx beside the main file, named after the
    ''' internal name without its extension, e.g. "Form1.resx" for "Form1.vb". A missing file gives
    ''' False, and the designer is not consulted.
    ''' </summary>
    Public Function QuickIsLocalizable(ByVal foc As clsFormOrControl) As Boolean
        Dim DirName As String
        Dim NeutralFileName As String
        Dim CompName As String

        QuickIsLocalizable = False

        DirName = IO.Path.GetDirectoryName(foc.MainFile.FullPath)
        CompName = IO.Path.GetFileNameWithoutExtension(foc.InternalName)

        Dim ResXPath As String
        NeutralFileName = CompName & ".resx"
        ResXPath = DirName & "\" & NeutralFileName

        If IO.File.Exists(ResXPath) Then
            Dim MetadataEnumOk As Boolean = False
            Using ResXReader = New System.Resources.ResXResourceReader(ResXPath, mMlProject.TypeResolver)
                QuickIsLocalizable = QuickIsLocalizableCore(ResXReader, ResXPath, MetadataEnumOk)
            End Using
            ' Retried only when the metadata could not be enumerated at all; the second result
            ' replaces the first.
            If Not MetadataEnumOk Then
                'Try again without the type resolution if there was an error 
                'Ignoring the metadata object type
                Using ResXReader = New System.Resources.ResXResourceReader(ResXPath)
                    QuickIsLocalizable = QuickIsLocalizableCore(ResXReader, ResXPath, MetadataEnumOk)
                End Using
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns a Boolean inside an Object. The flag is looked up first in the metadata, then among
    ''' the data entries. Names match case-insensitively, and a value that is not a Boolean counts
    ''' as not localizable.
    ''' </summary>
    Private Function QuickIsLocalizableCore(ByVal ResXReader As System.Resources.ResXResourceReader, ByVal ResXFileName As String, ByRef MetaDataEnumOk As Boolean) As Object
        'Purpose : Reads the Localizable setting from the given resx file.
        'Accepts : ResXReader - An existing Resource Reader
        '          ResXFileName - Path of the resx file.
        '          MetaDataEnumOk - Set when the metadata could be enumerated
        'Returns : True if the resx file marks the component as localizable
        QuickIsLocalizableCore = False

        '--- Variables for the header and resource blocks
        Dim DictionaryEnum As IDictionaryEnumerator
        Dim LocalizableBoolean As Boolean = False

        Dim resxEnum As IResourceReader = ResXReader
        If Not resxEnum Is Nothing Then
            'If we have a custom implementation of IResourceReader, then
            '  we might not have support for IDictionaryEnumerator, so
            '  keeping custom metadata might not work.
            ResXReader.BasePath = IO.Path.GetDirectoryName(ResXFileName)

            DictionaryEnum = Nothing

            Try
                DictionaryEnum = ResXReader.GetMetadataEnumerator()
                MetaDataEnumOk = True
            Catch ex2 As Exception
                DictionaryEnum = Nothing
            End Try

            If MetaDataEnumOk Then
                Dim FoundLocalizable As Boolean = False
                '--- Iterate through the name value pairs entries
                While DictionaryEnum.MoveNext
                    Try
                        Dim strName As String = DictionaryEnum.Key.ToString()
                        If String.Compare(strName, "$this.Localizable", True) = 0 Then
                            If TypeOf DictionaryEnum.Value Is Boolean Then
                                LocalizableBoolean = CType(DictionaryEnum.Value, Boolean)
                                If LocalizableBoolean Then
                                    QuickIsLocalizableCore = True
                                End If
                            End If
                            ' Counts as found even when the value is not a Boolean, which also
                            ' skips the data fallback.
                            FoundLocalizable = True
                            Exit While
                        End If
                    Catch ex As Exception
                        AddError("Error enumerating metadata in " & ResXFileName)
                    End Try
                End While

                ' The data entries are searched only when the metadata has no such entry.
                If Not FoundLocalizable Then
                    'Fix up when Localizable not correctly exported
                    For Each Prop As DictionaryEntry In resxEnum
                        Dim strName As String = Prop.Key.ToString()

                        If MatchesNoCase(strName, "$this.Localizable") Then
                            If TypeOf Prop.Value Is Boolean Then
                                LocalizableBoolean = CType(Prop.Value, Boolean)
                                If LocalizableBoolean Then
                                    QuickIsLocalizableCore = True
                                End If
                            End If
                            Exit For
                        End If
                    Next
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True when the resx already shows NewState or the designer's Localizable property was
    ''' set. Returns False when turning it on for an ignored module, when there is no main item or
    ''' designer, when the root is not a form, control or web page, or on any error.
    ''' </summary>
    Public Function SetLocalizableFoc(ByVal foc As clsFormOrControl, ByVal NewState As Boolean) As Boolean
        Dim IsLocalizable As Boolean
        Dim Pit As EnvDTE.ProjectItem   'points to the mainfile projectitem for a resx file
        Dim idh As clsDesignerWindowInfo
        Dim Instance As Object
        Dim Localizable As Boolean
        Dim prop As PropertyDescriptor

        SetLocalizableFoc = False

        IsLocalizable = QuickIsLocalizable(foc)

        ' The current state comes from the resx on disk, which may differ from the designer; the
        ' designer value is compared again below before it is changed.
        If IsLocalizable = NewState Then
            SetLocalizableFoc = True
        ElseIf NewState = True AndAlso foc.MLProject.ProjectInfo.IsIgnoredModule(foc.InternalName) Then
            SetLocalizableFoc = False
        Else
            'Set the Localizable property. (or mark the culture dirty)
            Try
                Pit = foc.MainPit
                If Not Pit Is Nothing Then
                    Log("Setting Localizable={0} for {1}", NewState, foc.InternalName)
                    'Check out the project item prior to setting the Localizable property
                    CheckOutAllProjectItemFiles(Pit)
                    '----- Attempt to set the Localizable property
                    idh = GetDesignerWindowInfo(Pit, True)
                    Try
                        If idh.HasDesigner Then
                            If RootIsFormControlWebPage(idh.IDH) Then
                                Instance = idh.IDH.RootComponent
                                prop = TypeDescriptor.GetProperties(Instance)("Localizable")
                                Localizable = prop.GetValue(Instance)
                                If Localizable <> NewState Then
                                    ' The window is activated before the change and the document
                                    ' is saved right after it, so the change reaches the disk.
                                    idh.Wnd.Activate()
                                    prop.SetValue(Instance, NewState)
                                    'Save the file after setting the Localizable property
                                    'This change always requires a save, so this is a good 
                                    '  spot to do it.
                                    idh.Doc.Save()
                                End If
                                SetLocalizableFoc = True
                            End If
                        End If
                    Finally
                        ' The designer info is disposed whether or not setting succeeded.
                        If Not idh Is Nothing Then
                            idh.Dispose()
                        End If
                    End Try
                End If
            Catch ex As Exception
                SetLocalizableFoc = False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Mono's writer starts its file only with the first entry and throws in Generate without one;
    ''' it is started here, so that a file left without entries is written empty (as .NET does).
    ''' </summary>
    Private Shared Sub StartWriter(ByVal Writer As ResXResourceWriter)
        If GetType(ResXResourceWriter).GetField("writer", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(Writer) Is Nothing Then GetType(ResXResourceWriter).GetMethod("InitWriter", BindingFlags.NonPublic Or BindingFlags.Instance)?.Invoke(Writer, Nothing)
    End Sub

End Class 'clsResXUtil
