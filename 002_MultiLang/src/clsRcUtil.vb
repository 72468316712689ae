' Keeps the list of existing .rc files for one multilingual project and drives their per-language
' work inside the Visual Studio solution. GetRcFiles (called by GetLanguagesFromRc and RcFileScan)
' fills mRcFiles, and most other methods walk that list, so it must be loaded first. RcFileScan
' reads every file's strings, then spreads string-ID ranges over the files, then scans each file
' with mCurrentScan set so NewStringIdFromResourceH asks that file first. For MFC satellite DLLs
' it edits resource-compiler defines through the VC project engine. It also finds, adds or removes
' one satellite project per language, named project name, underscore, IETF tag.
Imports System.Text.RegularExpressions
Imports EnvDTE
Imports EnvDTE80
Imports VsWebSite.Interop
Imports Microsoft.VisualStudio.VCProjectEngine
Imports Wintellect.PowerCollections


Friend Class clsRcUtil

    ''' <summary>
    ''' Holds the project settings that decide satellite DLLs, per-language rc files and the
    ''' original language.
    ''' </summary>
    Private mMLProject As clsProject
    ''' <summary>
    ''' Stays Nothing until GetRcFiles runs; SetMaxStringIdForRcFiles re-sorts it in place by
    ''' MinStringID.
    ''' </summary>
    Private mRcFiles As List(Of clsRcFile)
    ''' <summary>
    ''' Set only while RcFileScan works through one file, and cleared after it.
    ''' </summary>
    Private mCurrentScan As clsRcFile = Nothing

    Public Sub New(ByVal MLProject As clsProject)
        mMLProject = MLProject
        mRcFiles = Nothing
    End Sub

    Public ReadOnly Property RcFiles() As List(Of clsRcFile)
        Get
            Return mRcFiles
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the list from scratch on every call, taking the first file name of each
    ''' forms-and-controls item. It keeps only names ending in .rc (case-insensitive) that exist on
    ''' disk.
    ''' </summary>
    Public Function GetRcFiles() As List(Of clsRcFile)
        Dim Fic As clsFile
        Dim FileName As String

        mRcFiles = New List(Of clsRcFile)

        For Each Fic In mMLProject.FormsAndControls.Files
            FileName = Fic.Pit.FileNames(0)
            If FileName.ToLower.EndsWith(".rc") Then
                If IO.File.Exists(FileName) Then
                    mRcFiles.Add(New clsRcFile(mMLProject, FileName, Fic.InternalName))
                End If
            End If

        Next
        Return mRcFiles
    End Function

    ''' <summary>
    ''' Runs in this order: project defines first, then satellite projects, then the rc export, so
    ''' satellite projects exist before the exported files are used.
    ''' </summary>
    Public Sub ExportRcStrings()
        Dim SatelliteDllName As String
        Dim SatelliteDllProject As EnvDTE.Project
        Dim MCi As MyCultureInfo
        Dim ex As Exception

        'Add or remove preprocessor definitions in original Dll project
        If mMLProject.MfcSatelliteDlls Then
            AddPreprocessorDefines(mMLProject.Project, mMLProject.OriginalCultureInfo)
        Else
            RemovePreprocessorDefines(mMLProject.Project)
        End If

        'Add or remove satellite DLLs
        If mMLProject.MfcSatelliteDlls Then
            For Each MCi In mMLProject.Languages
                SatelliteDllName = mMLProject.ProjectName & "_" & MCi.IetfTag
                SatelliteDllProject = FindSatelliteDllProject(SatelliteDllName)
                ' Reads as "not (original language without its own satellite)": a project is made
                ' for every language except the original one when MfcSatForOriginalLang is off. In
                ' that case any existing project for it is removed.
                If (Not mMLProject.MfcSatForOriginalLang AndAlso MCi.IetfTag = mMLProject.OriginalIetfTag) = False Then
                    If SatelliteDllProject Is Nothing Then
                        Try
                            SatelliteDllProject = AddSatelliteDllProject(SatelliteDllName, MCi) 'Adds Satellite Dll project if it does not exist
                        Catch ex
                            Using FormError As New frmError
                                FormError.ShowError(ex, "Error adding satellite DLL")
                            End Using
                        End Try
                    End If
                Else
                    If Not SatelliteDllProject Is Nothing Then
                        'If Satellite DLL project exists for original culture then remove it from solution
                        oDte.Solution.Remove(SatelliteDllProject)
                    End If
                End If
            Next
        End If

        'For multiple resource files create separate rc file for each language
        If mMLProject.MfcPerLanguageRcFile Then
            For Each RcFile As clsRcFile In mRcFiles
                RcFile.ExportRcStringsToMultipleFiles()
            Next
        Else
            For Each RcFile As clsRcFile In mRcFiles
                RcFile.ExportRcStringsToFile()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Converts every file, then rebinds each satellite project to the new set of rc file names.
    ''' </summary>
    Public Sub ConvertToMultipleRcFiles()
        For Each RcFile As clsRcFile In mRcFiles
            RcFile.ConvertToMultipleRcFiles()
        Next
        SwitchRcFilesInSatelliteDlls()
    End Sub

    Public Sub ConvertToSingleRcFiles()
        For Each RcFile As clsRcFile In mRcFiles
            RcFile.ConvertToSingleRcFiles()
        Next
        SwitchRcFilesInSatelliteDlls()
    End Sub

    ''' <summary>
    ''' Only languages whose satellite project is already in the solution are touched; none are
    ''' created here.
    ''' </summary>
    Private Sub SwitchRcFilesInSatelliteDlls()
        Dim SatelliteDllName As String
        Dim SatelliteDllProject As EnvDTE.Project
        Dim MCi As MyCultureInfo

        If mMLProject.MfcSatelliteDlls Then
            For Each MCi In mMLProject.Languages
                SatelliteDllName = mMLProject.ProjectName & "_" & MCi.IetfTag
                SatelliteDllProject = FindSatelliteDllProject(SatelliteDllName)
                If Not SatelliteDllProject Is Nothing Then
                    SwitchRcFilesInSatelliteDll(SatelliteDllProject, MCi)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reloads forms and controls before GetRcFiles, so mRcFiles reflects the current project
    ''' items.
    ''' </summary>
    Public Sub GetLanguagesFromRc(ByRef LanguageAdded As Boolean)
        mMLProject.InitialiseFormsAndControls()
        Dim RcFiles As List(Of clsRcFile) = GetRcFiles()

        For Each RcFile As clsRcFile In RcFiles
            RcFile.GetLanguagesFromRcFile(LanguageAdded)
        Next
    End Sub

    ''' <summary>
    ''' One WarningDisplayed flag is passed through every file, so all files share it.
    ''' StringsImported is reset, then left to the files to set.
    ''' </summary>
    Public Sub ImportAllRcStrings(ByRef StringsImported As Boolean)
        Dim WarningDisplayed As Boolean = False

        StringsImported = False
        For Each RcFile As clsRcFile In mRcFiles
            RcFile.ImportAllRcStringsFromFile(StringsImported, WarningDisplayed)
        Next
    End Sub

    Public Sub RemoveLanguageFromRcFiles(ByVal IetfTag As String)
        For Each rci In mRcFiles
            If rci.LanguageInFile(IetfTag) Then
                rci.RemoveLanguageFromFile(IetfTag)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unlike the other list walkers this one tolerates mRcFiles being Nothing. It only edits files
    ''' that already contain the new original language's tag.
    ''' </summary>
    Public Sub ChangeOriginalLanguage(ByVal OldMci As MyCultureInfo, ByVal NewMci As MyCultureInfo)
        If mRcFiles IsNot Nothing Then
            For Each RcFile As clsRcFile In mRcFiles
                If RcFile.LanguageInFile(NewMci.IetfTag) Then
                    RcFile.ChangeOriginalLanguageInFile(OldMci, NewMci)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' After sorting by MinStringID, each file's MaxStringID is the next file's start rounded down
    ''' to a multiple of 16, minus 1. Example: two files both undefined give 128 and 128+4096=4224.
    ''' 4224 And 65520 stays 4224, so the first file gets MaxStringID 4223. A next start of 4230
    ''' would also round down to 4224.
    ''' </summary>
    Public Sub SetMaxStringIdForRcFiles()
        Dim RcIndex, NextMinStringID, CurrentMaxStringID As Integer

        If mRcFiles.Count > 0 Then
            mRcFiles.Sort(AddressOf clsRcFile.CompareMinStringID)
            CurrentMaxStringID = mRcFiles(0).MinStringID

            'Ensure min string Id is set for each rc file
            If CurrentMaxStringID = clsRcFile.UNDEFINED_STRING_ID Then
                ' A missing start on the lowest file defaults to 128.
                CurrentMaxStringID = 128
                mRcFiles(0).MinStringID = CurrentMaxStringID
            End If

            For RcIndex = 0 To mRcFiles.Count - 2
                NextMinStringID = mRcFiles(RcIndex + 1).MinStringID

                If NextMinStringID = clsRcFile.UNDEFINED_STRING_ID Then
                    ' A missing start is placed 4096 above the previous file's (rounded) start and
                    ' stored unrounded.
                    NextMinStringID = CurrentMaxStringID + 4096
                    mRcFiles(RcIndex + 1).MinStringID = NextMinStringID
                End If

                NextMinStringID = NextMinStringID And 65520
                CurrentMaxStringID = NextMinStringID
                ' Only files before the last get a MaxStringID here; the last file's is not set by
                ' this loop.
                mRcFiles(RcIndex).MaxStringID = NextMinStringID - 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Matches a project by a fixed project-kind GUID and a case-insensitive name. A solution
    ''' folder is searched through FindSatelliteDllProjectInFolder, so nested folders are searched
    ''' recursively.
    ''' </summary>
    Private Function CheckSatelliteDllProject(ByVal Proj As EnvDTE.Project, ByVal ProjectName As String) As EnvDTE.Project
        Dim FoundProj As Project = Nothing

        If Proj.Kind.ToUpper = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" AndAlso _
                String.Compare(Proj.Name, ProjectName, True) = 0 Then
            FoundProj = Proj
        ElseIf Proj.Kind.ToUpper = EnvDTE80.ProjectKinds.vsProjectKindSolutionFolder Then
            'Is probably Folder so search folders in this project
            FoundProj = FindSatelliteDllProjectInFolder(Proj, ProjectName)
        End If
        Return FoundProj
    End Function

    Private Function FindSatelliteDllProjectInFolder(ByVal Folder As EnvDTE.Project, ByVal ProjectName As String) As EnvDTE.Project
        Dim FoundProj As EnvDTE.Project = Nothing

        ' Stops at the first match; folder items without a SubProject are skipped.
        For Each proj As EnvDTE.ProjectItem In Folder.ProjectItems
            If Not proj.SubProject Is Nothing Then
                If TypeOf proj.SubProject Is Project Then
                    FoundProj = CheckSatelliteDllProject(proj.SubProject, ProjectName)
                    If Not FoundProj Is Nothing Then
                        Exit For
                    End If
                End If
            End If
        Next
        Return FoundProj
    End Function

    Private Function FindSatelliteDllProject(ByVal ProjectName As String) As EnvDTE.Project
        Dim FoundProj As Project = Nothing, ProjID As Integer

        ' Solution.Projects is 1-based; only top-level entries are walked here, with folders
        ' handled in CheckSatelliteDllProject.
        For ProjID = 1 To oDte.Solution.Projects.Count
            If TypeOf oDte.Solution.Projects.Item(ProjID) Is EnvDTE.Project Then
                FoundProj = CheckSatelliteDllProject(oDte.Solution.Projects.Item(ProjID), ProjectName)
                If Not FoundProj Is Nothing Then
                    Exit For
                End If
            End If
        Next

        Return FoundProj
    End Function

    ''' <summary>
    ''' Adds AFX_RESOURCE_DLL and AFX_TARG_ plus the culture's three-letter Windows name to every
    ''' configuration's resource compiler, then sets its Culture to the LCID. An empty value becomes
    ''' e.g. "AFX_RESOURCE_DLL;AFX_TARG_ENU". Contains is a substring test, so a define that only
    ''' contains these names also counts as present.
    ''' </summary>
    Private Sub AddPreprocessorDefines(ByVal DteProject As EnvDTE.Project, ByVal ci As Globalization.CultureInfo)
        Dim Project As Microsoft.VisualStudio.VCProjectEngine.VCProject
        Dim Config As Microsoft.VisualStudio.VCProjectEngine.VCConfiguration
        Dim LangPreprocessorName As String
        Dim ResourceCompilerTool As Microsoft.VisualStudio.VCProjectEngine.VCResourceCompilerTool
        Dim CurrentPreprocessorDefinitions As String

        Project = CType(DteProject.Object, VCProject)
        LangPreprocessorName = "AFX_TARG_" & ci.ThreeLetterWindowsLanguageName

        For Each Config In Project.Configurations
            ResourceCompilerTool = Config.Tools.Item("VCResourceCompilerTool")
            If ResourceCompilerTool IsNot Nothing Then
                CurrentPreprocessorDefinitions = ResourceCompilerTool.PreprocessorDefinitions

                If CurrentPreprocessorDefinitions.Length = 0 Then
                    CurrentPreprocessorDefinitions = "AFX_RESOURCE_DLL;" & LangPreprocessorName
                Else
                    If Not CurrentPreprocessorDefinitions.Contains("AFX_RESOURCE_DLL") Then
                        CurrentPreprocessorDefinitions &= ";AFX_RESOURCE_DLL"
                    End If
                    If Not CurrentPreprocessorDefinitions.Contains(LangPreprocessorName) Then
                        CurrentPreprocessorDefinitions &= ";" & LangPreprocessorName
                    End If
                End If

                'set values
                ResourceCompilerTool.PreprocessorDefinitions = CurrentPreprocessorDefinitions
                ResourceCompilerTool.Culture = ci.LCID
            End If
        Next
    End Sub

    ''' <summary>
    ''' Example: "WIN32,AFX_RESOURCE_DLL,AFX_TARG_ENU" becomes
    ''' "WIN32;AFX_RESOURCE_DLL;AFX_TARG_ENU". It then becomes "WIN32;;AFX_TARG_ENU", then
    ''' "WIN32;;", and finally "WIN32;". A lone ";" left over is turned into an empty string.
    ''' </summary>
    Private Sub RemovePreprocessorDefines(ByVal DteProject As EnvDTE.Project)
        Dim Project As Microsoft.VisualStudio.VCProjectEngine.VCProject
        Dim ResourceCompilerTool As Microsoft.VisualStudio.VCProjectEngine.VCResourceCompilerTool
        Dim Config As Microsoft.VisualStudio.VCProjectEngine.VCConfiguration
        Dim DefnValue As String
        Dim RegexObj As Regex
        Dim LenBeforeReplace As Integer

        Project = CType(DteProject.Object, VCProject)

        For Each Config In Project.Configurations
            ResourceCompilerTool = Config.Tools.Item("VCResourceCompilerTool")
            If ResourceCompilerTool IsNot Nothing Then
                DefnValue = ResourceCompilerTool.PreprocessorDefinitions
                LenBeforeReplace = DefnValue.Length
                DefnValue = DefnValue.Replace(",", ";")
                DefnValue = DefnValue.Replace("AFX_RESOURCE_DLL", "")
                RegexObj = New Regex("AFX_TARG_[^;]*")
                DefnValue = RegexObj.Replace(DefnValue, "")
                Do While DefnValue.Contains(";;")
                    DefnValue = DefnValue.Replace(";;", ";")
                Loop

                If DefnValue = ";" Then
                    DefnValue = ""
                End If

                ' Comma-to-semicolon changes alone keep the length, so the setting is written back
                ' only when something was really removed.
                If DefnValue.Length < LenBeforeReplace Then
                    ResourceCompilerTool.PreprocessorDefinitions = DefnValue
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The project goes in a subdirectory named after it under the base directory. The template
    ''' project file is copied there only if no such file exists, so an earlier copy is reused.
    ''' </summary>
    Private Function AddSatelliteDllProject(ByVal ProjectName As String, ByVal mci As MyCultureInfo) As EnvDTE.Project
        Dim Proj As EnvDTE.Project, Sln As EnvDTE.Solution = oDte.Solution
        Dim IetfTag As String = mci.IetfTag
        Dim SatLanguageProject As String = AddInSettings.Unmanaged_SatelliteDll_prj
        Dim baseDir As New IO.DirectoryInfo(mMLProject.BaseDirectory)
        Dim directoryInfo As IO.DirectoryInfo = baseDir.CreateSubdirectory(ProjectName)
        Dim FileName As String = ProjectName & IO.Path.GetExtension(SatLanguageProject)
        Dim FullName As String = IO.Path.Combine(directoryInfo.FullName, FileName)

        If Not IO.File.Exists(FullName) Then
            IO.File.Copy(SatLanguageProject, FullName)
        End If

        Proj = Sln.AddFromFile(FullName, False)
        Proj.Name = ProjectName
        AddPreprocessorDefines(Proj, mci.CultureInfo)


        'Set project settings
        Dim vsSatellite As Microsoft.VisualStudio.VCProjectEngine.VCProject = CType(Proj.Object, Microsoft.VisualStudio.VCProjectEngine.VCProject)
        Dim vsOriginal As Microsoft.VisualStudio.VCProjectEngine.VCProject = CType(mMLProject.Project.Object, Microsoft.VisualStudio.VCProjectEngine.VCProject)
        For Each C1 As Microsoft.VisualStudio.VCProjectEngine.VCConfiguration In vsSatellite.Configurations
            For Each C2 As Microsoft.VisualStudio.VCProjectEngine.VCConfiguration In vsOriginal.Configurations
                If C2.Name = C1.Name AndAlso C2.Platform.Name = C1.Platform.Name Then
                    Dim OutDir As String = C2.OutputDirectory
                    ' The satellite project sits one directory deeper, so relative paths gain
                    ' "..": ".\Release" becomes "..\Release" and "Release" becomes "..\Release".
                    ' Each then gets "\" and the tag, e.g. "..\Release\fr-FR\". $(SolutionDir) and
                    ' rooted paths are left as they are.
                    If OutDir.StartsWith(".\") Then
                        OutDir = "." & OutDir
                    ElseIf OutDir.StartsWith("$(SolutionDir)") Then
                        'Do nothing, path OK.
                    ElseIf Not IO.Path.IsPathRooted(OutDir) Then
                        OutDir = "..\" & OutDir
                    End If

                    If Not OutDir.EndsWith("\") Then
                        OutDir = OutDir & "\"
                    End If

                    OutDir = OutDir & IetfTag & "\"
                    C1.OutputDirectory = OutDir
                End If
            Next
        Next


        ' Header names are lowercased and tracked so a header shared by several rc files is added
        ' once; rc files here are added without an existence check.
        Dim AddedRcFiles As New [Set](Of String)

        'add files to new Dll project which are not already there.
        For Each rci As clsRcFile In mRcFiles
            Dim RcFileName As String = rci.FileName
            If mMLProject.MfcPerLanguageRcFile Then
                Dim RcFilePath As String = IO.Path.GetFileNameWithoutExtension(RcFileName)
                Dim RcDirName As String = IO.Path.GetDirectoryName(RcFileName)
                ' With per-language files, "dir\app.rc" maps to "dir\app_fr-FR.rc" for tag fr-FR.
                RcFileName = IO.Path.Combine(RcDirName, RcFilePath & "_" & mci.IetfTag & ".rc")
            End If
            Proj.ProjectItems.AddFromFile(RcFileName)


            Dim HeaderFileName As String = rci.HFile.ToLower
            If HeaderFileName.Length > 0 Then
                If Not AddedRcFiles.Contains(HeaderFileName) Then
                    If IO.File.Exists(HeaderFileName) Then
                        Proj.ProjectItems.AddFromFile(HeaderFileName)
                    End If

                    AddedRcFiles.Add(HeaderFileName)
                End If
            End If
        Next

        Return Proj

    End Function

    Private Sub SwitchRcFilesInSatelliteDll(ByVal SatelliteDllProject As EnvDTE.Project, ByVal mci As MyCultureInfo)
        Dim idx1 As Integer
        Dim FileName As String

        ' Walks backwards because Remove shifts the later item indices.
        For idx1 = SatelliteDllProject.ProjectItems.Count To 1 Step -1
            Dim Proj As EnvDTE.ProjectItem = SatelliteDllProject.ProjectItems.Item(idx1)

            'Remove any rc files
            If Proj.Name.EndsWith(".rc", True, Nothing) Then
                Proj.Remove()
            End If
        Next

        For Each rci As clsRcFile In mRcFiles
            'add files to new Dll project
            FileName = rci.FileName
            If mMLProject.MfcPerLanguageRcFile Then
                Dim RcFilePath As String = IO.Path.GetFileNameWithoutExtension(FileName)
                Dim RcDirName As String = IO.Path.GetDirectoryName(FileName)
                FileName = IO.Path.Combine(RcDirName, RcFilePath & "_" & mci.IetfTag & ".rc")
            End If
            ' Unlike AddSatelliteDllProject, only rc files present on disk are added back.
            If IO.File.Exists(FileName) Then
                SatelliteDllProject.ProjectItems.AddFromFile(FileName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts at 128 and asks the file being scanned first, then each listed file in order until
    ''' one reports a new ID. The returned value is stringId as those calls leave it.
    ''' </summary>
    Public Function NewStringIdFromResourceH(ByRef ResourceName As String) As Integer
        Dim bNewID As Boolean = False
        Dim stringId As Integer = 128
        Dim RcFile As clsRcFile

        If Not mCurrentScan Is Nothing Then
            bNewID = mCurrentScan.NewStringId(stringId, ResourceName)
        End If

        If Not bNewID Then
            For Each RcFile In mRcFiles
                bNewID = RcFile.NewStringId(stringId, ResourceName)
                If bNewID Then
                    Exit For
                End If
            Next
        End If
        Return stringId
    End Function

    'Scan .rc files for menus and dialogs.
    'Also convert idc_static to -1 where that is possible
    Public Sub RcFileScan(ByRef LanguageAdded As Boolean)
        Dim RcFile As clsRcFile

        GetRcFiles()

        If mRcFiles.Count > 0 Then
            ' Three progress steps per file: one in the read loop and two in the scan loop.
            InitProgressBar(3 * mRcFiles.Count, String.Format(MLString.ml_string(1639, "Scanning .rc files: {0}"), mMLProject.ProjectName))

            For Each RcFile In mRcFiles
                spProgressGlobal.Text = String.Format(MLString.ml_string(1640, "Reading strings from {0}"), RcFile.InternalName)
                RcFile.ImportRcFileStrings(LanguageAdded)
                IncrementProgressBar()
            Next

            ' Runs only after every file's strings are read, and re-sorts the list, so the scan
            ' loop below visits files in MinStringID order.
            SetMaxStringIdForRcFiles()

            For Each RcFile In mRcFiles
                ' Set before the file's own processing so ID requests during it go to this file
                ' first.
                mCurrentScan = RcFile
                spProgressGlobal.Text = String.Format(MLString.ml_string(1641, "Removing ID_STATIC from {0}"), RcFile.InternalName)
                RcFile.RemoveIdcStaticInFile_2()
                IncrementProgressBar()

                spProgressGlobal.Text = String.Format(MLString.ml_string(1642, "Scanning dialogs and menus in {0}"), RcFile.InternalName)
                RcFile.ScanSingleRcFileEx(RcFile.InternalName)
                IncrementProgressBar()

                mCurrentScan = Nothing
            Next
        End If
    End Sub
End Class
