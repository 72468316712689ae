Imports System.Globalization
Imports System.IO
Imports System.Resources
Imports System.Text.RegularExpressions

''' <summary>
''' One Visual Studio project as the add-in sees it: what kind of project it is, its store (the
''' translations and the component properties, see clsXmlTranslationStore), its languages, forms
''' and controls, scan caches, grid roots and its settings. The settings are attributes of the
''' project's store, so they survive a restart; while the store is closed they are read from the
''' store file (InitInactive) and changes are kept until the store is opened.
''' </summary>
Friend Class clsProject

    Private Const KindVB As String = "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}"
    Private Const KindCS As String = "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}"
    Private Const KindVC As String = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
    Private Const KindSmartDeviceCS As String = "{20D4826A-C6FA-45DB-90F4-C717570B9F32}"
    Private Const KindSmartDeviceVB As String = "{CB4CE8C6-1BDB-4DC7-A4D3-65A1999772F8}"
    Private Const KindWebSite As String = "{E24C65DC-7377-472B-9ABA-BC803B73C61A}"
    Private Const KindStoreUniversal As String = "{D954291E-2A0B-460D-934E-DC6B0785DB48}"
    Private Const TypeWindowsStore As String = "{BC8A1FFA-BEE3-4634-8014-F334798102B3}"
    Private Const TypeWpf As String = "{60DC8134-EBA5-43B8-BCC9-BB4BC16C2548}"
    Private Const TypeSilverlight As String = "{A1591282-1198-4647-A2B1-27E5FF5F6F3B}"

    ''' <summary>Translations an unlicensed copy may hold besides the original texts.</summary>
    Private Const UnlicensedTranslationLimit As Integer = 100

    Private Const OriginalLanguageAttribute As String = "OriginalLanguageIetfTag"

    Private mProject As EnvDTE.Project
    Private mProjectName As String
    Private mProgrammingLanguage As enumProgrammingLanguage
    Private mWebProject As Boolean
    Private mWebSite As Boolean
    Private mSmartDeviceProject As Boolean
    Private mWindowsStoreApp As Boolean
    Private mWPFProject As Boolean
    Private mSilverlightProject As Boolean
    Private mCppCli As Boolean
    Private mResourceDll As Boolean

    Private mProjectStorage As enumProjectStorage = enumProjectStorage.SingleXML
    Private mTranslationStore As ITranslationStore
    Private mProjectInfo As IProjectInfo
    ''' <summary>Read-only view of the store's settings while the project is inactive.</summary>
    Private mInactiveInfo As IProjectInfo
    ''' <summary>Settings changed while the store was closed; written when it is opened.</summary>
    Private mPendingSettings As New Dictionary(Of String, String)

    Private mLanguages As New MyCultureInfoCollection
    Private mFormsAndControls As clsFormsAndControls
    Private mResXUtil As clsResXUtil
    Private mRcUtil As clsRcUtil
    Private mMetaData As clsMetaData
    Private mTypeResolver As System.ComponentModel.Design.ITypeResolutionService
    Private mNamespaceResourceMap As Dictionary(Of String, Dictionary(Of String, clsResourceString))
    Private mResourcePrefix As String
    Private mFunctionsInSourceFiles As Dictionary(Of String, FunctionsInProjectItem)
    Private mSourceScanCache As SourceScanResultsCache
    Private mControlsScanCache As ControlsScanResultsCache

    Private mRootNodeControls As clsLanguageGridRow
    Private mRootNodeSource As clsLanguageGridRow
    Private mRootNodeResources As clsLanguageGridRow
    Private mSelected As Boolean
    Private mDirty As Boolean
    Private mNextMLIdForXaml As Integer = 1

    ''' <summary>
    ''' Classifies the project; nothing is opened yet (see OpenDataStore).
    ''' </summary>
    Public Sub New(ByVal Proj As EnvDTE.Project)
        mProject = Proj
        mProjectName = Proj.Name
        Dim Kind As String = Proj.Kind.ToUpper
        Dim TypeGuids As String = GetProjectTypeGuids(Proj)
        mWebSite = (Kind = KindWebSite)
        mWebProject = IsWebProject(Proj)
        mSmartDeviceProject = (Kind = KindSmartDeviceCS OrElse Kind = KindSmartDeviceVB)
        mWindowsStoreApp = TypeGuids.Contains(TypeWindowsStore) OrElse Kind = KindStoreUniversal
        mWPFProject = TypeGuids.Contains(TypeWpf)
        mSilverlightProject = TypeGuids.Contains(TypeSilverlight)
        Select Case Kind
            Case KindVB, KindSmartDeviceVB
                mProgrammingLanguage = enumProgrammingLanguage.clVisualBasic
            Case KindCS, KindSmartDeviceCS
                mProgrammingLanguage = enumProgrammingLanguage.clCSharp
            Case KindVC
                mProgrammingLanguage = enumProgrammingLanguage.clCpp
                ClassifyCpp()
            Case Else
                ' Web sites and store apps tell their language through the code model.
                If Proj.CodeModel IsNot Nothing AndAlso Proj.CodeModel.Language = EnvDTE.CodeModelLanguageConstants.vsCMLanguageCSharp Then
                    mProgrammingLanguage = enumProgrammingLanguage.clCSharp
                Else
                    mProgrammingLanguage = enumProgrammingLanguage.clVisualBasic
                End If
        End Select
        mFormsAndControls = New clsFormsAndControls(Me)
        mResXUtil = New clsResXUtil(Me)
        mRcUtil = New clsRcUtil(Me)
    End Sub

    ''' <summary>
    ''' C++/CLI: a configuration compiles managed code. Resource DLL: a satellite project (linked
    ''' as resource-only DLL, see clsRcUtil.AddSatelliteDllProject).
    ''' </summary>
    Private Sub ClassifyCpp()
        Dim vcp As Microsoft.VisualStudio.VCProjectEngine.VCProject = TryCast(mProject.Object, Microsoft.VisualStudio.VCProjectEngine.VCProject)
        If vcp IsNot Nothing Then
            For Each Config As Microsoft.VisualStudio.VCProjectEngine.VCConfiguration In vcp.Configurations
                If Config.ManagedExtensions <> Microsoft.VisualStudio.VCProjectEngine.compileAsManagedOptions.managedNotSet Then mCppCli = True
                Dim Linker As Microsoft.VisualStudio.VCProjectEngine.VCLinkerTool = TryCast(Config.Tools.Item("VCLinkerTool"), Microsoft.VisualStudio.VCProjectEngine.VCLinkerTool)
                If Linker IsNot Nothing AndAlso Linker.ResourceOnlyDLL Then mResourceDll = True
            Next
        End If
    End Sub

    Public Overrides Function ToString() As String
        Return mProjectName
    End Function

#Region "Life cycle"

    ''' <summary>
    ''' Opens the project's store, chosen by ProjectStorage, and reads the languages from it. The
    ''' store and the project info stay in bulk update until the caller resets it.
    ''' </summary>
    Public Sub OpenDataStore()
        mProjectStorage = DetermineStorage()
        Log("Opening the project database ({0}) of {1}", mProjectStorage, mProjectName)
        Dim Store As clsXmlTranslationStore
        Select Case mProjectStorage
            Case enumProjectStorage.AccessDatabase
                Throw New NotSupportedException(String.Format("The Access project database {0} cannot be opened: this build has no OleDb (Jet) support.", AccessStoreFile))
            Case enumProjectStorage.SolutionLevelXML
                Store = SolutionStore(SolutionStoreFile, True)
            Case Else
                Store = New clsXmlTranslationStore
                DirectCast(Store, ITranslationStore).InitForProject(mProject, mProject.DTE, True, SingleStoreFile)
        End Select
        mTranslationStore = Store
        mProjectInfo = Store.GetProjectInfo(mProjectName)
        mInactiveInfo = Nothing
        mTranslationStore.BulkUpdate = True
        mProjectInfo.BulkUpdate = True
        For Each Setting As KeyValuePair(Of String, String) In mPendingSettings
            mProjectInfo.SetStringAttribute(Setting.Key, Setting.Value)
        Next
        mPendingSettings.Clear()
        mLanguages = New MyCultureInfoCollection
        mLanguages.InitFromDatabase(mTranslationStore)
    End Sub

    ''' <summary>
    ''' Checks the project's settings after OpenDataStore. A project seen for the first time (no
    ''' original language yet) gets them from the new-project wizard; Cancel there is returned.
    ''' An original language missing from the store is added again (Repaired).
    ''' </summary>
    Public Function InitAttributes(ByRef FormExceedsMaxLength As Boolean, ByRef MultipleProjectDialogShown As Boolean, ByRef Repaired As Boolean) As DialogResult
        If OriginalIetfTag.Length = 0 Then
            Dim ci As CultureInfo = Nothing
            Dim Result As DialogResult
            Using Wizard As New frmNewProjectWizard
                Result = Wizard.ShowLangDialog(Me, ci)
            End Using
            If Result <> DialogResult.OK Then Return Result
            ' The wizard took the place of the reopen dialog.
            MultipleProjectDialogShown = True
            AddOriginalLanguage(ci)
            SetSetting(OriginalLanguageAttribute, ci.Name)
            SaveSettings()
            mProjectInfo.SaveProperties()
            If mProjectStorage = enumProjectStorage.SingleXML AndAlso GetPit(Path.GetFileName(SingleStoreFile)) Is Nothing Then
                mProject.ProjectItems.AddFromFile(SingleStoreFile)
            End If
        ElseIf OriginalLanguage Is Nothing Then
            Log("Original language {0} missing in the project database: added again", OriginalIetfTag)
            AddOriginalLanguage(CultureInfo.GetCultureInfo(OriginalIetfTag))
            Repaired = True
        End If
        Return DialogResult.OK
    End Function

    ''' <summary>
    ''' Adds the original language to the store with its translator support (as
    ''' AddLanguageToProject and Languages.InitFromDatabase give it) and its global-database ids.
    ''' </summary>
    Private Sub AddOriginalLanguage(ByVal ci As CultureInfo)
        Dim mci As New MyCultureInfo(ci)
        mci.InitMicrosoftTranslatorSupport()
        mci.InitGoogleTranslatorSupport()
        mLanguages.AddToPdb(mci, mTranslationStore)
    End Sub

    ''' <summary>
    ''' Writes the store and lets go of it; a solution-level store stays open for the other
    ''' projects of the solution (SolutionLevelTS).
    ''' </summary>
    Public Sub CloseDatabase()
        If mTranslationStore Is Nothing Then Return
        mProjectInfo.SaveProperties()
        If mProjectStorage <> enumProjectStorage.SolutionLevelXML Then
            mTranslationStore.Dispose()
        End If
        mTranslationStore = Nothing
        mProjectInfo = Nothing
        mSourceScanCache = Nothing
        mControlsScanCache = Nothing
        mMetaData = Nothing
        mNamespaceResourceMap = Nothing
    End Sub

    ''' <summary>
    ''' For a project that is not open: reads its settings from its store file (if it has one), so
    ''' that the project list can show them.
    ''' </summary>
    Public Sub InitInactive()
        If mTranslationStore IsNot Nothing Then Return
        mInactiveInfo = Nothing
        mPendingSettings.Clear()
        Select Case DetermineStorage()
            Case enumProjectStorage.SingleXML
                If File.Exists(SingleStoreFile) Then
                    Dim Store As New clsXmlTranslationStore
                    DirectCast(Store, ITranslationStore).InitForProject(mProject, mProject.DTE, False, SingleStoreFile)
                    mInactiveInfo = Store.GetProjectInfo(mProjectName)
                End If
            Case enumProjectStorage.SolutionLevelXML
                Dim Store As clsXmlTranslationStore = SolutionStore(SolutionStoreFile, False)
                If Store IsNot Nothing AndAlso Store.HasProject(mProjectName) Then mInactiveInfo = Store.GetProjectInfo(mProjectName)
        End Select
    End Sub

    ''' <summary>Takes over the name after the project was renamed.</summary>
    Public Sub ReinitialiseProjectName()
        mProjectName = mProject.Name
    End Sub

    Private ReadOnly Property SingleStoreFile() As String
        Get
            Return Path.Combine(BaseDirectory, mProjectName & "_ml.xml")
        End Get
    End Property

    Private ReadOnly Property AccessStoreFile() As String
        Get
            Return Path.Combine(BaseDirectory, mProjectName & "_ml.mdb")
        End Get
    End Property

    ''' <summary>"&lt;Solution&gt;_ml.xml" beside the solution file; Nothing for an unsaved solution.</summary>
    Private ReadOnly Property SolutionStoreFile() As String
        Get
            If mProject.DTE Is Nothing OrElse String.IsNullOrEmpty(mProject.DTE.Solution.FullName) Then Return Nothing
            Dim Sln As String = mProject.DTE.Solution.FullName
            Return Path.Combine(Path.GetDirectoryName(Sln), Path.GetFileNameWithoutExtension(Sln) & "_ml.xml")
        End Get
    End Property

    ''' <summary>
    ''' The solution's shared store (SolutionLevelTS), loaded from its file when needed; Nothing
    ''' when there is no such file and Create is False.
    ''' </summary>
    Private Function SolutionStore(ByVal FileName As String, ByVal Create As Boolean) As clsXmlTranslationStore
        Dim Store As clsXmlTranslationStore = TryCast(SolutionLevelTS, clsXmlTranslationStore)
        If Store IsNot Nothing AndAlso String.Equals(Store.FileName, FileName, StringComparison.OrdinalIgnoreCase) Then Return Store
        If FileName Is Nothing OrElse Not (Create OrElse File.Exists(FileName)) Then Return Nothing
        Store = New clsXmlTranslationStore
        DirectCast(Store, ITranslationStore).InitForProject(mProject, mProject.DTE, True, FileName)
        SolutionLevelTS = Store
        Return Store
    End Function

    ''' <summary>
    ''' The kind of store the project has (Access file, project file, section in the solution
    ''' file); a project without any gets the add-in's default.
    ''' </summary>
    Private Function DetermineStorage() As enumProjectStorage
        If File.Exists(AccessStoreFile) Then Return enumProjectStorage.AccessDatabase
        If File.Exists(SingleStoreFile) Then Return enumProjectStorage.SingleXML
        Dim SolutionFile As String = SolutionStoreFile
        Dim Store As clsXmlTranslationStore = SolutionStore(SolutionFile, False)
        If Store IsNot Nothing AndAlso Store.HasProject(mProjectName) Then Return enumProjectStorage.SolutionLevelXML
        If AddInSettings.DefaultProjectStorage = enumProjectStorage.SolutionLevelXML AndAlso SolutionFile IsNot Nothing Then
            Return enumProjectStorage.SolutionLevelXML
        End If
        Return enumProjectStorage.SingleXML
    End Function

#End Region

#Region "Settings"

    Private Function GetSetting(ByVal Name As String, ByVal DefaultValue As String) As String
        If mProjectInfo IsNot Nothing Then Return mProjectInfo.GetStringAttribute(Name, DefaultValue)
        Dim Value As String = Nothing
        If mPendingSettings.TryGetValue(Name, Value) Then Return Value
        If mInactiveInfo IsNot Nothing Then Return mInactiveInfo.GetStringAttribute(Name, DefaultValue)
        Return DefaultValue
    End Function

    Private Sub SetSetting(ByVal Name As String, ByVal Value As String)
        If mProjectInfo IsNot Nothing Then
            mProjectInfo.SetStringAttribute(Name, Value)
        Else
            mPendingSettings(Name) = Value
        End If
    End Sub

    Private Function GetFlag(ByVal Name As String, ByVal DefaultValue As Boolean) As Boolean
        Return CBool(GetSetting(Name, DefaultValue.ToString))
    End Function

    Private Sub SetFlag(ByVal Name As String, ByVal Value As Boolean)
        SetSetting(Name, Value.ToString)
    End Sub

    ''' <summary>
    ''' Writes the settings that default to add-in options, so that a later change of those options
    ''' leaves the project as it is.
    ''' </summary>
    Private Sub SaveSettings()
        SetFlag("UseNamedResources", UseNamedResources)
        SetFlag("GenerateMultilangResx", GenerateMultilangResx)
        SetFlag("ManagedCode", ManagedCode)
        SetFlag("MfcSatelliteDlls", MfcSatelliteDlls)
        SetSetting("HtmlLocalization", CInt(HtmlLocalization).ToString)
    End Sub

    Public ReadOnly Property ProjectStorage() As enumProjectStorage
        Get
            Return mProjectStorage
        End Get
    End Property

    Public ReadOnly Property OriginalIetfTag() As String
        Get
            Return GetSetting(OriginalLanguageAttribute, "")
        End Get
    End Property

    ''' <summary>The original language in Languages; Nothing while it is not defined.</summary>
    Public ReadOnly Property OriginalLanguage() As MyCultureInfo
        Get
            Return mLanguages.GetByIetfTag(OriginalIetfTag)
        End Get
    End Property

    Public ReadOnly Property OriginalLanguageDefined() As Boolean
        Get
            Return OriginalLanguage IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property OriginalCultureInfo() As CultureInfo
        Get
            Dim Tag As String = OriginalIetfTag
            If Tag.Length = 0 Then Return Nothing
            Return CultureInfo.GetCultureInfo(Tag)
        End Get
    End Property

    ''' <summary>LCID of the original language (0 while it is not defined).</summary>
    Public ReadOnly Property OriginalLanguageID() As Integer
        Get
            Dim ci As CultureInfo = OriginalCultureInfo
            Return If(ci Is Nothing, 0, ci.LCID)
        End Get
    End Property

    Public Function IsOriginalLanguage(ByVal Lang As MyCultureInfo) As Boolean
        Return Lang IsNot Nothing AndAlso IsOriginalLanguage(Lang.IetfTag)
    End Function

    Public Function IsOriginalLanguage(ByVal ci As CultureInfo) As Boolean
        Return ci IsNot Nothing AndAlso IsOriginalLanguage(ci.Name)
    End Function

    Public Function IsOriginalLanguage(ByVal IetfTag As String) As Boolean
        Dim Tag As String = OriginalIetfTag
        Return Tag.Length > 0 AndAlso String.Equals(IetfTag, Tag, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Makes IetfTag (a language of the project) the original language; .rc files of a native
    ''' project follow.
    ''' </summary>
    Public Sub ChangeOriginalLanguage(ByVal IetfTag As String)
        Dim OldLanguage As MyCultureInfo = OriginalLanguage
        SetSetting(OriginalLanguageAttribute, IetfTag)
        Dim NewLanguage As MyCultureInfo = OriginalLanguage
        If Not ManagedCode AndAlso OldLanguage IsNot Nothing AndAlso NewLanguage IsNot Nothing Then
            mRcUtil.ChangeOriginalLanguage(OldLanguage, NewLanguage)
        End If
    End Sub

    Public Property UseNamedResources() As Boolean
        Get
            Dim Default_ As Boolean = mWindowsStoreApp OrElse _
                ((mProgrammingLanguage = enumProgrammingLanguage.clVisualBasic OrElse mProgrammingLanguage = enumProgrammingLanguage.clCSharp) AndAlso AddInSettings.UseNamedResources)
            Return GetFlag("UseNamedResources", Default_)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("UseNamedResources", value)
        End Set
    End Property

    Public Property UseMlString() As Boolean
        Get
            Return Not UseNamedResources
        End Get
        Set(ByVal value As Boolean)
            UseNamedResources = Not value
        End Set
    End Property

    Public ReadOnly Property UseNamedResourcesEnabled() As Boolean
        Get
            Return Not mWindowsStoreApp AndAlso _
                (mProgrammingLanguage = enumProgrammingLanguage.clVisualBasic OrElse mProgrammingLanguage = enumProgrammingLanguage.clCSharp)
        End Get
    End Property

    Public Property GenerateMultilangResx() As Boolean
        Get
            Return GetFlag("GenerateMultilangResx", Not UseNamedResources)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("GenerateMultilangResx", value)
        End Set
    End Property

    Public ReadOnly Property GenerateMultilangResxEnabled() As Boolean
        Get
            Return ManagedCode
        End Get
    End Property

    Public Property ResxForOriginalLang() As Boolean
        Get
            Return GetFlag("ResxForOriginalLang", False)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("ResxForOriginalLang", value)
        End Set
    End Property

    Public ReadOnly Property ResxForOriginalLangEnabled() As Boolean
        Get
            Return ManagedCode AndAlso Not mWebProject
        End Get
    End Property

    ''' <summary>Runtime support through ml_UpdateControls() instead of InitializeComponent().</summary>
    Public Property AlternativeSupport() As Boolean
        Get
            Return GetFlag("AlternativeSupport", False)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("AlternativeSupport", value)
        End Set
    End Property

    Public Property NativeSupport() As Boolean
        Get
            Return Not AlternativeSupport
        End Get
        Set(ByVal value As Boolean)
            AlternativeSupport = Not value
        End Set
    End Property

    Public Property AlwaysRescanControls() As Boolean
        Get
            Return GetFlag("AlwaysRescanControls", False)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("AlwaysRescanControls", value)
        End Set
    End Property

    Public Property AlwaysRescanSource() As Boolean
        Get
            Return GetFlag("AlwaysRescanSource", False)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("AlwaysRescanSource", value)
        End Set
    End Property

    ' A new project reads its controls from the InitializeComponent text; the designer mode is chosen
    ' in the project properties or when the project is reopened.
    Public Property ScanInitializeComponents() As Boolean
        Get
            Return GetFlag("ScanInitializeComponents", True)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("ScanInitializeComponents", value)
        End Set
    End Property

    ''' <summary>
    ''' .NET code; only a C++/CLI project has the choice (default from the add-in options), other
    ''' C++ projects are native.
    ''' </summary>
    Public Property ManagedCode() As Boolean
        Get
            If mCppCli Then Return GetFlag("ManagedCode", AddInSettings.CppCliAsManagedCode)
            Return mProgrammingLanguage <> enumProgrammingLanguage.clCpp
        End Get
        Set(ByVal value As Boolean)
            If mCppCli Then SetFlag("ManagedCode", value)
        End Set
    End Property

    Public Property NativeCode() As Boolean
        Get
            Return Not ManagedCode
        End Get
        Set(ByVal value As Boolean)
            ManagedCode = Not value
        End Set
    End Property

    Public Property MfcSatelliteDlls() As Boolean
        Get
            Return GetFlag("MfcSatelliteDlls", AddInSettings.MfcSatelliteDllDefault)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("MfcSatelliteDlls", value)
        End Set
    End Property

    Public Property MfcPerLanguageRcFile() As Boolean
        Get
            Return GetFlag("MfcPerLanguageRcFile", False)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("MfcPerLanguageRcFile", value)
        End Set
    End Property

    Public Property MfcSatForOriginalLang() As Boolean
        Get
            Return GetFlag("MfcSatForOriginalLang", False)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("MfcSatForOriginalLang", value)
        End Set
    End Property

    Public Property HtmlLocalization() As clsAddInSettings.PlainHtmlLocalization
        Get
            Return CType(CInt(GetSetting("HtmlLocalization", CInt(AddInSettings.HtmlLocalization).ToString)), clsAddInSettings.PlainHtmlLocalization)
        End Get
        Set(ByVal value As clsAddInSettings.PlainHtmlLocalization)
            SetSetting("HtmlLocalization", CInt(value).ToString)
        End Set
    End Property

    Public Property HtmlTextUseAspLiteral() As Boolean
        Get
            Return HtmlLocalization = clsAddInSettings.PlainHtmlLocalization.UseAspLiteral
        End Get
        Set(ByVal value As Boolean)
            If value Then HtmlLocalization = clsAddInSettings.PlainHtmlLocalization.UseAspLiteral
        End Set
    End Property

    Public Property HtmlTextUseGlobalResource() As Boolean
        Get
            Return HtmlLocalization = clsAddInSettings.PlainHtmlLocalization.UseGlobalResource
        End Get
        Set(ByVal value As Boolean)
            If value Then HtmlLocalization = clsAddInSettings.PlainHtmlLocalization.UseGlobalResource
        End Set
    End Property

    Public Property MlHideCommentString() As String
        Get
            Return GetSetting("MlHideCommentString", "MLHIDE")
        End Get
        Set(ByVal value As String)
            SetSetting("MlHideCommentString", value)
        End Set
    End Property

    ''' <summary>Found by the last controls scan; kept for a restore from the cache.</summary>
    Public Property UsesInfragistics() As Boolean
        Get
            Return GetFlag("UsesInfragistics", False)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("UsesInfragistics", value)
        End Set
    End Property

    ''' <summary>Found by the last source scan; kept for a restore from the cache.</summary>
    Public Property UsesJavaScript() As Boolean
        Get
            Return GetFlag("UsesJavaScript", False)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("UsesJavaScript", value)
        End Set
    End Property

    Public Property WPFLocalizedResources() As Boolean
        Get
            Return GetFlag("WPFLocalizedResources", False)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("WPFLocalizedResources", value)
        End Set
    End Property

    Public Property SilverlightAppResourcesPresent() As Boolean
        Get
            Return GetFlag("SilverlightAppResourcesPresent", False)
        End Get
        Set(ByVal value As Boolean)
            SetFlag("SilverlightAppResourcesPresent", value)
        End Set
    End Property

    ''' <summary>Escape sequences are shown (add-in option) for C# and C++ only.</summary>
    Public ReadOnly Property ReallyShowEscapeSequences() As Boolean
        Get
            Return AddInSettings.ShowEscapeSequences = clsAddInSettings.DisplayEscapeSequences.EscapeSequences AndAlso _
                (mProgrammingLanguage = enumProgrammingLanguage.clCSharp OrElse mProgrammingLanguage = enumProgrammingLanguage.clCpp)
        End Get
    End Property

    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            mSelected = value
        End Set
    End Property

    Public Property Dirty() As Boolean
        Get
            Return mDirty
        End Get
        Set(ByVal value As Boolean)
            mDirty = value
        End Set
    End Property

    ''' <summary>
    ''' Number for the next "ML_nnnn" Uid of a XAML element; each read hands out the next number.
    ''' Set it to one above the highest number in use before a scan.
    ''' </summary>
    Public Property NextMLIdForXaml() As Integer
        Get
            NextMLIdForXaml = mNextMLIdForXaml
            mNextMLIdForXaml += 1
        End Get
        Set(ByVal value As Integer)
            mNextMLIdForXaml = value
        End Set
    End Property

#End Region

#Region "Kind, names and paths"

    Public ReadOnly Property Project() As EnvDTE.Project
        Get
            Return mProject
        End Get
    End Property

    Public ReadOnly Property ProjectName() As String
        Get
            Return mProjectName
        End Get
    End Property

    Public ReadOnly Property ProgrammingLanguage() As enumProgrammingLanguage
        Get
            Return mProgrammingLanguage
        End Get
    End Property

    Public ReadOnly Property ProjectType() As String
        Get
            Dim Result As String
            Select Case mProgrammingLanguage
                Case enumProgrammingLanguage.clVisualBasic
                    Result = "VB.NET"
                Case enumProgrammingLanguage.clCSharp
                    Result = "C#"
                Case Else
                    Result = If(mCppCli, "C++/CLI", "C++")
            End Select
            If mWebProject Then Result &= " Web"
            If mWPFProject Then Result &= " WPF"
            If mSilverlightProject Then Result &= " Silverlight"
            If mWindowsStoreApp Then Result &= " Windows Store"
            If mSmartDeviceProject Then Result &= " Smart Device"
            Return Result
        End Get
    End Property

    Public ReadOnly Property WebProject() As Boolean
        Get
            Return mWebProject
        End Get
    End Property

    Public ReadOnly Property WindowsStoreApp() As Boolean
        Get
            Return mWindowsStoreApp
        End Get
    End Property

    ''' <summary>Also set by the forms and controls collection when it meets a .xaml file.</summary>
    Public Property WPFProject() As Boolean
        Get
            Return mWPFProject
        End Get
        Set(ByVal value As Boolean)
            mWPFProject = value
        End Set
    End Property

    Public ReadOnly Property SilverlightProject() As Boolean
        Get
            Return mSilverlightProject
        End Get
    End Property

    Public ReadOnly Property SmartDeviceProject() As Boolean
        Get
            Return mSmartDeviceProject
        End Get
    End Property

    Public ReadOnly Property CppCli() As Boolean
        Get
            Return mCppCli
        End Get
    End Property

    Public ReadOnly Property ResourceDll() As Boolean
        Get
            Return mResourceDll
        End Get
    End Property

    ''' <summary>Windows Forms (the choice of runtime support and of the scan method applies).</summary>
    Public ReadOnly Property WindowsForms() As Boolean
        Get
            Return ManagedCode AndAlso Not (mWebProject OrElse mWPFProject OrElse mSilverlightProject OrElse mWindowsStoreApp)
        End Get
    End Property

    Public ReadOnly Property RootNamespace() As String
        Get
            Try
                Return CStr(mProject.Properties.Item("RootNamespace").Value)
            Catch ex As Exception
                ' Web sites and C++ projects have no such property.
                Return If(mProgrammingLanguage = enumProgrammingLanguage.clCpp, mProjectName, "")
            End Try
        End Get
    End Property

    Public ReadOnly Property BaseDirectory() As String
        Get
            Return Path.GetDirectoryName(mProject.FullName)
        End Get
    End Property

    ''' <summary>Where the MlString module goes: App_Code for a web site.</summary>
    Public ReadOnly Property CodeDirectory() As String
        Get
            Return If(mWebSite, Path.Combine(BaseDirectory, "App_Code"), BaseDirectory)
        End Get
    End Property

    ''' <summary>Folder of the project-wide resource files (MultiLang.resx, named resources).</summary>
    Public ReadOnly Property GlobalResxDirectory() As String
        Get
            If mWindowsStoreApp Then Return Path.Combine(BaseDirectory, "Strings")
            If mWebProject Then Return Path.Combine(BaseDirectory, "App_GlobalResources")
            Select Case mProgrammingLanguage
                Case enumProgrammingLanguage.clVisualBasic
                    Return Path.Combine(BaseDirectory, "My Project")
                Case enumProgrammingLanguage.clCSharp
                    Return Path.Combine(BaseDirectory, "Properties")
                Case Else
                    Return BaseDirectory
            End Select
        End Get
    End Property

    ''' <summary>Internal name of the resource file that holds the named resources.</summary>
    Public ReadOnly Property FileForNamedResources() As String
        Get
            Return If(mWindowsStoreApp, "Resources.resw", "Resources.resx")
        End Get
    End Property

    Public ReadOnly Property MlStringModuleName() As String
        Get
            Select Case mProgrammingLanguage
                Case enumProgrammingLanguage.clCSharp
                    Return "MlString.cs"
                Case enumProgrammingLanguage.clCpp
                    Return "MlString.cpp"
                Case Else
                    Return "MlString.vb"
            End Select
        End Get
    End Property

    ''' <summary>The path relative to BaseDirectory, or FullPath itself when it lies elsewhere.</summary>
    Public Function GetRelativePath(ByVal FullPath As String) As String
        Dim Base As String = BaseDirectory.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        If FullPath.StartsWith(Base, StringComparison.OrdinalIgnoreCase) Then Return FullPath.Substring(Base.Length)
        Return FullPath
    End Function

#End Region

#Region "Owned objects"

    Public ReadOnly Property TranslationStore() As ITranslationStore
        Get
            Return mTranslationStore
        End Get
    End Property

    Public ReadOnly Property ProjectInfo() As IProjectInfo
        Get
            Return mProjectInfo
        End Get
    End Property

    Public ReadOnly Property Languages() As MyCultureInfoCollection
        Get
            Return mLanguages
        End Get
    End Property

    Public ReadOnly Property FormsAndControls() As clsFormsAndControls
        Get
            Return mFormsAndControls
        End Get
    End Property

    Public ReadOnly Property ResXUtil() As clsResXUtil
        Get
            Return mResXUtil
        End Get
    End Property

    Public ReadOnly Property RcUtil() As clsRcUtil
        Get
            Return mRcUtil
        End Get
    End Property

    ''' <summary>Nothing until LoadMetaData has run.</summary>
    Public ReadOnly Property MetaData() As clsMetaData
        Get
            Return mMetaData
        End Get
    End Property

    Public Sub LoadMetaData()
        mMetaData = New clsMetaData(mProject, mWindowsStoreApp)
    End Sub

    Public ReadOnly Property TypeResolver() As System.ComponentModel.Design.ITypeResolutionService
        Get
            If mTypeResolver Is Nothing Then mTypeResolver = GetTypeResolver(mProject)
            Return mTypeResolver
        End Get
    End Property

    ''' <summary>The project-level imports of a VB project (Nothing for other languages).</summary>
    Public ReadOnly Property ProjectImports() As VSLangProj.Imports
        Get
            If mProgrammingLanguage <> enumProgrammingLanguage.clVisualBasic Then Return Nothing
            Dim vsp As VSLangProj.VSProject = TryCast(mProject.Object, VSLangProj.VSProject)
            Return If(vsp Is Nothing, Nothing, vsp.Imports)
        End Get
    End Property

    Public Property RootNodeControls() As clsLanguageGridRow
        Get
            Return mRootNodeControls
        End Get
        Set(ByVal value As clsLanguageGridRow)
            mRootNodeControls = value
        End Set
    End Property

    Public Property RootNodeSource() As clsLanguageGridRow
        Get
            Return mRootNodeSource
        End Get
        Set(ByVal value As clsLanguageGridRow)
            mRootNodeSource = value
        End Set
    End Property

    Public Property RootNodeResources() As clsLanguageGridRow
        Get
            Return mRootNodeResources
        End Get
        Set(ByVal value As clsLanguageGridRow)
            mRootNodeResources = value
        End Set
    End Property

    ''' <summary>Rebuilds the list of forms, controls and files from the project.</summary>
    Public Sub InitialiseFormsAndControls()
        mFormsAndControls.Reinitialise()
    End Sub

#End Region

#Region "Strings"

    ''' <summary>
    ''' Stores a text. An unlicensed copy refuses (Cancelled) a new translation beyond the first 100
    ''' in languages other than the original language.
    ''' </summary>
    Public Function StoreText(ByVal StringID As Integer, ByVal Lang As MyCultureInfo, ByVal Text As String, ByVal Status As ITranslation.enumTranslationStatus) As ITranslationStore.AddTranslationStatus
        If Not IsLicensed AndAlso Not IsOriginalLanguage(Lang) _
                AndAlso mTranslationStore.TranslationForIDAndLang(StringID, Lang.IetfTag) Is Nothing _
                AndAlso mTranslationStore.CountForNotLang(OriginalIetfTag) >= UnlicensedTranslationLimit Then
            Log("Translation of string {0} to {1} refused: unlicensed version is limited to {2} translations", StringID, Lang.IetfTag, UnlicensedTranslationLimit)
            Return ITranslationStore.AddTranslationStatus.Cancelled
        End If
        Dim OldText As String = Nothing
        Dim Result As ITranslationStore.AddTranslationStatus
        Dim OldStatus As ITranslation.enumTranslationStatus
        mTranslationStore.AddTranslation(StringID, Lang.IetfTag, Text, Status, OldText, Result, OldStatus)
        Return Result
    End Function

    ''' <summary>Removes the text of the ID in the language; False when there was none.</summary>
    Public Function DropText(ByVal StringID As Integer, ByVal Lang As MyCultureInfo) As Boolean
        Dim Translation As ITranslation = mTranslationStore.TranslationForIDAndLang(StringID, Lang.IetfTag)
        Return Translation IsNot Nothing AndAlso mTranslationStore.RemoveTranslation(Translation)
    End Function

    Public Function GetNewStringIDValue(ByVal Comment As String) As Integer
        Return mTranslationStore.NewStringID(Comment)
    End Function

    ''' <summary>A new string ID with the comment of the given one (the texts are not copied).</summary>
    Public Function CloneStringId(ByVal StringID As Integer) As Integer
        Dim Source As IStringID = mTranslationStore.GetStringID(StringID)
        Return mTranslationStore.NewStringID(If(Source Is Nothing, "", Source.Comment))
    End Function

#End Region

#Region "Project items"

    ''' <summary>The first project item (at any depth) of that name, without regard to case.</summary>
    Public Function GetPit(ByVal Name As String) As EnvDTE.ProjectItem
        Return FindPit(mProject.ProjectItems, Function(Pit) String.Equals(Pit.Name, Name, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>The WPF application definition (App.xaml); Nothing when there is none.</summary>
    Public Function GetApplicationDefinitionPit() As EnvDTE.ProjectItem
        Return FindPit(mProject.ProjectItems, AddressOf IsApplicationDefinition)
    End Function

    Private Shared Function IsApplicationDefinition(ByVal Pit As EnvDTE.ProjectItem) As Boolean
        If Not Pit.Name.EndsWith(".xaml", StringComparison.OrdinalIgnoreCase) Then Return False
        Try
            Return CStr(Pit.Properties.Item("ItemType").Value) = "ApplicationDefinition"
        Catch ex As Exception
            ' Project systems without the ItemType property: the template names.
            Return String.Equals(Pit.Name, "App.xaml", StringComparison.OrdinalIgnoreCase) OrElse _
                   String.Equals(Pit.Name, "Application.xaml", StringComparison.OrdinalIgnoreCase)
        End Try
    End Function

    Private Shared Function FindPit(ByVal Pits As EnvDTE.ProjectItems, ByVal Test As Func(Of EnvDTE.ProjectItem, Boolean)) As EnvDTE.ProjectItem
        If Pits Is Nothing Then Return Nothing
        For Each Pit As EnvDTE.ProjectItem In Pits
            If Test(Pit) Then Return Pit
            Dim Found As EnvDTE.ProjectItem = FindPit(Pit.ProjectItems, Test)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

#End Region

#Region "Named resources"

    ''' <summary>
    ''' Maps "namespace.class" of every global resource file (and ":strings" for the .resw files of
    ''' a store app) to its string resources, for the source parser.
    ''' </summary>
    Public ReadOnly Property NamespaceResourceMap() As Dictionary(Of String, Dictionary(Of String, clsResourceString))
        Get
            Return mNamespaceResourceMap
        End Get
    End Property

    Public Sub CreateNamespaceResourceMap()
        mNamespaceResourceMap = New Dictionary(Of String, Dictionary(Of String, clsResourceString))
        For Each foc As clsFormOrControl In mFormsAndControls.GlobalResources
            Dim FileName As String = foc.MainFile.FullPath
            Dim Keys As New List(Of String)
            If FileName.EndsWith(".resw", StringComparison.OrdinalIgnoreCase) Then
                Keys.Add(":strings")
            Else
                Dim Prefix As String = ResourcePrefixFor(foc.MainPit)
                Keys.Add(Prefix)
                If mProgrammingLanguage = enumProgrammingLanguage.clVisualBasic Then
                    ' VB generates a module, so its members are reached through the namespace as well.
                    Keys.Add(Prefix.Substring(0, Math.Max(0, Prefix.LastIndexOf("."c))))
                End If
            End If
            Dim ResourceFile As New clsResourceFile(FileName, Keys(0))
            Dim Map As New Dictionary(Of String, clsResourceString)
            Using Reader As New ResXResourceReader(FileName, TypeResolver)
                Reader.BasePath = Path.GetDirectoryName(FileName)
                For Each Entry As DictionaryEntry In Reader
                    Dim Text As String = TryCast(Entry.Value, String)
                    If Text IsNot Nothing Then Map(CStr(Entry.Key)) = New clsResourceString(ResourceFile, CStr(Entry.Key), Text)
                Next
            End Using
            For Each Key As String In Keys
                If Key.Length = 0 Then Continue For
                Dim Existing As Dictionary(Of String, clsResourceString) = Nothing
                If mNamespaceResourceMap.TryGetValue(Key, Existing) Then
                    For Each Entry As KeyValuePair(Of String, clsResourceString) In Map
                        Existing(Entry.Key) = Entry.Value
                    Next
                Else
                    mNamespaceResourceMap.Add(Key, Map)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' "namespace.class" through which code reaches the resources of a resx file: the custom tool
    ''' namespace, or the default one (web: "Resources"; C#: root namespace and folders).
    ''' </summary>
    Private Function ResourcePrefixFor(ByVal Pit As EnvDTE.ProjectItem) As String
        Dim ClassName As String = Path.GetFileNameWithoutExtension(Pit.Name)
        Dim Ns As String = ""
        Try
            Ns = CStr(Pit.Properties.Item("CustomToolNamespace").Value)
        Catch ex As Exception
            ' Items without a code generator (web sites, C++).
        End Try
        If String.IsNullOrEmpty(Ns) Then
            If mWebProject Then
                Ns = "Resources"
            ElseIf mProgrammingLanguage = enumProgrammingLanguage.clCSharp Then
                Ns = RootNamespace
                Dim Folder As String = Path.GetDirectoryName(GetRelativePath(Pit.FileNames(0)))
                If Not String.IsNullOrEmpty(Folder) Then
                    Ns = Ns & "." & Folder.Replace(Path.DirectorySeparatorChar, "."c).Replace(Path.AltDirectorySeparatorChar, "."c).Replace(" "c, "_"c)
                End If
            End If
        End If
        Return If(String.IsNullOrEmpty(Ns), ClassName, Ns.Trim("."c) & "." & ClassName)
    End Function

    ''' <summary>
    ''' Takes the code prefix of named resources from the named-resource file just created.
    ''' </summary>
    Public Sub ReinitResourcePrefix(ByVal Pit As EnvDTE.ProjectItem)
        mResourcePrefix = ResourcePrefixFor(Pit)
    End Sub

    ''' <summary>
    ''' The resource name of the string (one is made from Text when it has none yet) in FullName;
    ''' the resource is entered as a property of the named-resource file.
    ''' </summary>
    Public Sub GetOrFabricateResourceName(ByVal StringID As Integer, ByVal Text As String, ByRef FullName As String)
        Dim StringIdObject As IStringID = mTranslationStore.GetStringID(StringID)
        Dim Name As String = If(StringIdObject Is Nothing, "", StringIdObject.ResourceName)
        If String.IsNullOrEmpty(Name) Then
            Name = FabricateResourceName(Text)
            mTranslationStore.SetResourceName(StringID, Name)
        End If
        If mProjectInfo.FindProperty(FileForNamedResources, Name) Is Nothing Then
            mProjectInfo.AddProperty(FileForNamedResources, Name, StringID, True, Name, False)
        End If
        FullName = Name
    End Sub

    ''' <summary>
    ''' An identifier from the words of Text ("Save the file" gives "SaveTheFile", at most 30
    ''' characters), made unique among the store's resource names.
    ''' </summary>
    Private Function FabricateResourceName(ByVal Text As String) As String
        Dim Name As New System.Text.StringBuilder
        For Each Word As Match In Regex.Matches(If(Text, ""), "[\p{L}\p{Nd}]+")
            Name.Append(Char.ToUpperInvariant(Word.Value(0))).Append(Word.Value.Substring(1))
            If Name.Length >= 30 Then Exit For
        Next
        Dim BaseName As String = Name.ToString
        If BaseName.Length > 30 Then BaseName = BaseName.Substring(0, 30)
        If BaseName.Length = 0 OrElse Char.IsDigit(BaseName(0)) Then BaseName = "Str" & BaseName
        Dim Used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each sid As IStringID In mTranslationStore.ProjectStringIDs
            Used.Add(sid.ResourceName)
        Next
        Dim Result As String = BaseName
        Dim n As Integer = 1
        While Used.Contains(Result)
            n += 1
            Result = BaseName & "_" & n
        End While
        Return Result
    End Function

    ''' <summary>The code that reads the named resource FullName.</summary>
    Public Function OuterTestForNamedResources(ByVal FullName As String) As String
        If mWindowsStoreApp Then Return String.Format("ml.GetString(""{0}"")", FullName.Replace("."c, "/"c))
        If mResourcePrefix Is Nothing Then
            Dim Pit As EnvDTE.ProjectItem = GetPit(FileForNamedResources)
            If Pit IsNot Nothing Then
                ReinitResourcePrefix(Pit)
            Else
                Dim ClassName As String = Path.GetFileNameWithoutExtension(FileForNamedResources)
                If mWebProject Then
                    mResourcePrefix = "Resources." & ClassName
                ElseIf mProgrammingLanguage = enumProgrammingLanguage.clVisualBasic Then
                    mResourcePrefix = "My.Resources." & ClassName
                Else
                    mResourcePrefix = "Properties." & ClassName
                End If
            End If
        End If
        Return mResourcePrefix & "." & FullName
    End Function

#End Region

#Region "MlString module"

    ''' <summary>Template files of the MlString module for this kind of project (add-in options).</summary>
    Private Function MlStringTemplates() As String()
        If mProgrammingLanguage = enumProgrammingLanguage.clCpp Then
            If ManagedCode Then Return {AddInSettings.CPPMlStringTemplate_cpp, AddInSettings.CPPMlStringTemplate_h}
            Return {AddInSettings.Unmanaged_MlString_cpp, AddInSettings.Unmanaged_MlString_h}
        End If
        Dim VB As Boolean = (mProgrammingLanguage = enumProgrammingLanguage.clVisualBasic)
        If mSmartDeviceProject Then Return {If(VB, AddInSettings.SD_VBMlStringTemplate, AddInSettings.SD_CSMlStringTemplate)}
        If mWindowsStoreApp Then Return {If(VB, AddInSettings.WinStore_VBMlStringTemplate, AddInSettings.WinStore_CSMlStringTemplate)}
        If mWebSite Then Return {If(VB, AddInSettings.Web_VBMlStringTemplate, AddInSettings.Web_CSMlStringTemplate)}
        If mWebProject Then Return {If(VB, AddInSettings.WebApp_VBMlStringTemplate, AddInSettings.WebApp_CSMlStringTemplate)}
        Return {If(VB, AddInSettings.VBMlStringTemplate, AddInSettings.CSMlStringTemplate)}
    End Function

    ''' <summary>
    ''' Adds the MlString module (from its template) to the project, with the culture list filled
    ''' in. ModGeneratedBefore tells that the project had it already (nothing is added then).
    ''' </summary>
    Public Sub AddMlStringModule(ByRef ModGeneratedBefore As Boolean)
        ModGeneratedBefore = GetPit(MlStringModuleName) IsNot Nothing
        If ModGeneratedBefore Then Return
        Dim Items As EnvDTE.ProjectItems = mProject.ProjectItems
        If mWebSite Then
            Dim AppCode As EnvDTE.ProjectItem = GetPit("App_Code")
            Items = If(AppCode Is Nothing, Items.AddFolder("App_Code"), AppCode).ProjectItems
        End If
        For Each Template As String In MlStringTemplates()
            If Not File.Exists(Template) Then
                Log("MlString template ""{0}"" not found; the module is not added", Template)
                Return
            End If
            Items.AddFromTemplate(Template, "MlString" & Path.GetExtension(Template))
        Next
        GenerateSupportedCulturesList()
    End Sub

    ''' <summary>
    ''' Writes the project's cultures (the original language first) and its root namespace into the
    ''' declarations of SupportedCultures and RootNamespace in the MlString module.
    ''' </summary>
    Public Sub GenerateSupportedCulturesList()
        Dim Pit As EnvDTE.ProjectItem = GetPit(MlStringModuleName)
        If Pit Is Nothing Then Return
        Dim Tags As New List(Of String)
        If OriginalIetfTag.Length > 0 Then Tags.Add("""" & OriginalIetfTag & """")
        For Each mci As MyCultureInfo In mLanguages
            If Not IsOriginalLanguage(mci) Then Tags.Add("""" & mci.IetfTag & """")
        Next
        Dim Cultures As String = String.Join(", ", Tags.ToArray)
        Dim Ns As String = """" & RootNamespace & """"
        Using View As New TextViewWrapper(Pit)
            Dim Text As String = View.FullText
            Dim NewText As String
            If mProgrammingLanguage = enumProgrammingLanguage.clVisualBasic Then
                ' e.g. Public SupportedCultures As String() = {"en-US", "de-DE"}
                NewText = Regex.Replace(Text, "(?m)^(?<head>[^'\r\n]*\bSupportedCultures\b(?:\(\))?\s+As\s+[^=\r\n]*=\s*)[^\r\n]*", "${head}{" & Cultures & "}")
                NewText = Regex.Replace(NewText, "(?m)^(?<head>[^'\r\n]*\bRootNamespace\b\s+As\s+String\s*=\s*)[^\r\n]*", "${head}" & Ns)
            Else
                ' e.g. public static string[] SupportedCultures = { "en-US", "de-DE" };
                NewText = Regex.Replace(Text, "(?m)^(?<head>[ \t]*(?:[\w<>\[\]^:]+[ \t]+)+SupportedCultures\s*(?:\[\s*\])?\s*=(?!=)\s*)[^;]*;", "${head}{ " & Cultures & " };")
                NewText = Regex.Replace(NewText, "(?m)^(?<head>[ \t]*(?:[\w<>\[\]^:]+[ \t]+)+RootNamespace\s*=(?!=)\s*)[^;]*;", "${head}" & Ns & ";")
            End If
            If NewText <> Text Then
                View.FullText = NewText
                View.SaveConditional()
            End If
        End Using
    End Sub

#End Region

#Region "Scan caches"

    Private ReadOnly Property SourceScanFile() As String
        Get
            Return Path.Combine(BaseDirectory, mProjectName & "_SourceScan_ml.xml")
        End Get
    End Property

    Private ReadOnly Property ControlsScanFile() As String
        Get
            Return Path.Combine(BaseDirectory, mProjectName & "_ControlsScan_ml.xml")
        End Get
    End Property

    Private ReadOnly Property ControlsCache() As ControlsScanResultsCache
        Get
            If mControlsScanCache Is Nothing Then
                mControlsScanCache = New ControlsScanResultsCache
                If File.Exists(ControlsScanFile) Then mControlsScanCache.ReadXml(ControlsScanFile)
            End If
            Return mControlsScanCache
        End Get
    End Property

    ''' <summary>Results of the last source scan (from the cache file), to restore instead of scanning.</summary>
    Public Function GetSourceScanResults() As SourceScanResultsCache.SourceScanResultsDataTable
        If mSourceScanCache Is Nothing Then
            mSourceScanCache = New SourceScanResultsCache
            If File.Exists(SourceScanFile) Then mSourceScanCache.ReadXml(SourceScanFile)
        End If
        Return mSourceScanCache.SourceScanResults
    End Function

    Public Function ClearSourceScanResults() As SourceScanResultsCache.SourceScanResultsDataTable
        Dim Table As SourceScanResultsCache.SourceScanResultsDataTable = GetSourceScanResults()
        Table.Clear()
        Return Table
    End Function

    Public Function FindBySourceScanID(ByVal SourceScanID As Integer) As SourceScanResultsCache.SourceScanResultsRow
        Return GetSourceScanResults().FindBySourceScanID(SourceScanID)
    End Function

    Public Sub SaveSourceScanResults()
        If mSourceScanCache IsNot Nothing Then mSourceScanCache.WriteXml(SourceScanFile)
    End Sub

    ''' <summary>Results of the last controls scan (from the cache file), to restore instead of scanning.</summary>
    Public Function GetControlsScanResults() As ControlsScanResultsCache.ControlsScanResultsDataTable
        Return ControlsCache.ControlsScanResults
    End Function

    Public Sub SaveControlsScanResults()
        ControlsCache.WriteXml(ControlsScanFile)
    End Sub

    Public ReadOnly Property SourceScanResultsAvailable() As Boolean
        Get
            Return GetSourceScanResults().Count > 0
        End Get
    End Property

    Public ReadOnly Property ControlsScanResultsAvailable() As Boolean
        Get
            Return ControlsCache.ControlsScanResults.Count > 0
        End Get
    End Property

    ''' <summary>Keeps which components are selected (controls cache file).</summary>
    Public Sub SaveSelectedComponents()
        Dim Table As ControlsScanResultsCache.SelectedComponentsDataTable = ControlsCache.SelectedComponents
        Table.Clear()
        For Each foc As clsFormOrControl In mFormsAndControls
            If Table.FindByComponent(foc.InternalName) Is Nothing Then Table.AddSelectedComponentsRow(foc.InternalName, foc.Selected)
        Next
        ControlsCache.WriteXml(ControlsScanFile)
    End Sub

    ''' <summary>Selects the components as saved; components not saved yet are selected.</summary>
    Public Sub RestoreSelectedComponents()
        Dim Table As ControlsScanResultsCache.SelectedComponentsDataTable = ControlsCache.SelectedComponents
        For Each foc As clsFormOrControl In mFormsAndControls
            Dim Row As ControlsScanResultsCache.SelectedComponentsRow = Table.FindByComponent(foc.InternalName)
            foc.Selected = Row Is Nothing OrElse Row.IsSelected
        Next
    End Sub

    ''' <summary>Functions per source file (key: lower-case path), filled by GetFunctionsInSourceFiles.</summary>
    Public ReadOnly Property FunctionsInSourceFiles() As Dictionary(Of String, FunctionsInProjectItem)
        Get
            Return mFunctionsInSourceFiles
        End Get
    End Property

    Public Sub GetFunctionsInSourceFiles()
        mFunctionsInSourceFiles = New Dictionary(Of String, FunctionsInProjectItem)
        Try
            RecursiveFindFunctions(mFunctionsInSourceFiles, mProject.CodeModel.CodeElements)
        Catch ex As Exception
            ' Web sites have no project code model.
            Log("{0} reading the code model of project {1}", ex.GetType.ToString, mProjectName)
        End Try
    End Sub

#End Region

#Region "Grid order"

    ''' <summary>Order of the component nodes in the controls grid.</summary>
    Public Function SortControls(ByVal x As TreeGridViewVirtual.TreeGridNode, ByVal y As TreeGridViewVirtual.TreeGridNode) As Integer
        Return String.Compare(DirectCast(x, clsLanguageGridRow).SortKey, DirectCast(y, clsLanguageGridRow).SortKey, StringComparison.CurrentCultureIgnoreCase)
    End Function

    ''' <summary>Order of the file nodes in the source grid.</summary>
    Public Function SortSource(ByVal x As TreeGridViewVirtual.TreeGridNode, ByVal y As TreeGridViewVirtual.TreeGridNode) As Integer
        Return String.Compare(DirectCast(x, clsLanguageGridRow).Name, DirectCast(y, clsLanguageGridRow).Name, StringComparison.CurrentCultureIgnoreCase)
    End Function

#End Region

End Class
