Imports System.ComponentModel.Design

#Region "Constructor, types and constants"

Friend Class MyCultureInfo
    Implements IComparable

    'This is the RegistryKey in the Current User part of the registry
    'where the language-dependend font information is stored.
    Private Const RegLangFonts As String = "Software\Solritec\LanguageFonts"

    Public Shared mNameMode As enumCultureName = enumCultureName.cnSystem

    Private mCultureInfo As Globalization.CultureInfo
    Private mExcelColumn As Integer
    Private mFont As Font
    Private mResSet As Resources.ResourceSet
    Private mSelected As Boolean
    Private mFiltered As Boolean
    Private mColumnVisible As Boolean = True
    Private mDirty As Boolean = False

    'Has Microsoft translator support for this language
    Private mMicrosoftTranslatorSupport As Boolean = False
    'Microsoft ISO 639-1 language tag (usually same as mCultureinfo.Name)
    Private mMicrosoftTranslatorIetfTag As String = ""
    'Has Google translator support for this language
    Private mGoogleTranslatorSupport As Boolean = False
    'Google ISO 639-1 language tag (usually same as mCultureinfo.Name)
    Private mGoogleTranslatorIetfTag As String = ""

    Private mGdbLanguageId As Integer = &H1000
    Private mGdbNeutralId As Integer = &H1000

    Enum enumCultureName
        cnSystem
        cnEnglish
        cnNative
        cnRfc1766
    End Enum

    Private Shared DefaultFont As New Font("MS Sans Serif", 8, FontStyle.Regular)

    Public Sub New(ByVal ci As Globalization.CultureInfo)

        mCultureInfo = ci
        mExcelColumn = -1
        mSelected = False
        mFiltered = True
        mFont = DefaultFont
        GetStoredLanguageFont()
        mColumnVisible = Not IsLanguageColumnHidden(mCultureInfo.Name)

    End Sub

    Public Property CultureInfo As Globalization.CultureInfo
        Get
            Return mCultureInfo
        End Get
        Set(ByVal Value As Globalization.CultureInfo)
            Me.mCultureInfo = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        If mCultureInfo.Equals(Globalization.CultureInfo.InvariantCulture) Then
            Return ml_string(356, "(Default)")
        Else
            Select Case mNameMode
                Case enumCultureName.cnEnglish
                    Return mCultureInfo.EnglishName
                Case enumCultureName.cnSystem
                    Return mCultureInfo.DisplayName
                Case enumCultureName.cnRfc1766
                    Return mCultureInfo.Name
                Case enumCultureName.cnNative
                    Return mCultureInfo.NativeName
            End Select

            Return "<error in MyCultureInfo.ToString()>"
        End If
    End Function

    Public Property ExcelColumn As Integer
        Get
            Return mExcelColumn
        End Get
        Set(ByVal Value As Integer)
            Me.mExcelColumn = Value
        End Set
    End Property

    Public Property Font() As Font
        Get
            Return Me.mFont
        End Get
        Set(ByVal Value As Font)
            Me.mFont = Value
            StoreLanguageFont()
        End Set
    End Property

    Public ReadOnly Property ResourceSet As Resources.ResourceSet
        Get
            Return mResSet
        End Get
    End Property

    ReadOnly Property ProjLanguageId As Integer
        Get
            Return Me.mCultureInfo.LCID
        End Get
    End Property

    Property GdbLanguageId As Integer
        Get
            If mGdbLanguageId = &H1000 Then
            End If
            Return Me.mGdbLanguageId
        End Get
        Set(ByVal Value As Integer)
            mGdbLanguageId = Value
        End Set
    End Property

    Property GdbNeutralId As Integer
        Get
            If mGdbNeutralId = &H1000 Then
            End If
            Return Me.mGdbNeutralId
        End Get
        Set(ByVal Value As Integer)
            mGdbNeutralId = Value
        End Set
    End Property

    Property Selected() As Boolean
        Get
            Return Me.mSelected
        End Get
        Set(ByVal Value As Boolean)
            Me.mSelected = Value
        End Set
    End Property

    Property Filtered() As Boolean
        Get
            Return Me.mFiltered
        End Get
        Set(ByVal Value As Boolean)
            Me.mFiltered = Value
        End Set
    End Property

    Property ColumnVisible() As Boolean
        Get
            Return Me.mColumnVisible
        End Get
        Set(ByVal Value As Boolean)
            Me.mColumnVisible = Value
            HideLanguageColumn(mCultureInfo.Name, Not mColumnVisible)
        End Set
    End Property

    Property Dirty() As Boolean
        Get
            Return Me.mDirty
        End Get
        Set(ByVal Value As Boolean)
            Me.mDirty = Value
        End Set
    End Property

    ReadOnly Property VisibleName As String
        Get
            Return mCultureInfo.DisplayName
        End Get
    End Property

    ReadOnly Property IetfTag As String
        Get
            Return mCultureInfo.Name
        End Get
    End Property

    ReadOnly Property FallbackIetfTag As String
        Get
            If mCultureInfo.IsNeutralCulture OrElse mCultureInfo.Parent Is Globalization.CultureInfo.InvariantCulture Then
                Return ""
            End If
            Return mCultureInfo.Parent.Name
        End Get
    End Property

    ReadOnly Property FallbackIetfTagInProject(ByVal MLProject As clsProject) As String
        Get
            'Fallback only applies in languages for which we have resources
            If mCultureInfo.IsNeutralCulture OrElse mCultureInfo.Parent Is Globalization.CultureInfo.InvariantCulture Then
                Return ""
            End If
            'Find parent language in project
            Dim FallbackTag As String = mCultureInfo.Parent.Name
            If Not MLProject.Languages.ExistsByIetfTag(FallbackTag) Then
                Return ""
            End If
            Return FallbackTag
        End Get
    End Property

    Property MicrosoftTranslatorSupport As Boolean
        Get
            Return mMicrosoftTranslatorSupport
        End Get
        Set(ByVal Value As Boolean)
            mMicrosoftTranslatorSupport = Value
        End Set
    End Property

    Property MicrosoftTranslatorIetfTag As String
        Get
            Return mMicrosoftTranslatorIetfTag
        End Get
        Set(ByVal Value As String)
            mMicrosoftTranslatorIetfTag = Value
        End Set
    End Property

    Property GoogleTranslatorSupport As Boolean
        Get
            Return mGoogleTranslatorSupport
        End Get
        Set(ByVal Value As Boolean)
            mGoogleTranslatorSupport = Value
        End Set
    End Property

    Property GoogleTranslatorIetfTag As String
        Get
            Return mGoogleTranslatorIetfTag
        End Get
        Set(ByVal Value As String)
            mGoogleTranslatorIetfTag = Value
        End Set
    End Property

    Public Sub OpenResourceSet(ByVal FileNameWithoutExtension As String, ByVal tr As ITypeResolutionService)
        CloseResourceSet()
        Dim fni As String = FileNameWithoutExtension & "." & Me.mCultureInfo.Name & ".resx"
        If IO.File.Exists(fni) Then
            Using rr As New Resources.ResXResourceReader(fni, tr)
                If Not rr Is Nothing Then
                    rr.BasePath = IO.Path.GetDirectoryName(fni)
                    mResSet = New Resources.ResourceSet(rr)
                    Log("Resx file opened: {0}", fni)
                Else
                    Log("Failed to open resx file: {0}", fni)
                End If
            End Using
        Else
            Log("Resx file not present: {0}", fni)
        End If
    End Sub

    Public Sub CloseResourceSet()
        If mResSet IsNot Nothing Then
            mResSet.Dispose()
            mResSet = Nothing
        End If
    End Sub

    Public Function GetOrCreateIDForNewLangInProj(ByVal Store As ITranslationStore) As Integer
        Dim MaxID As Integer = mCultureInfo.LCID
        If MaxID = &H1000 Then
            MaxID = 0
            For Each l As ILanguage In Store.ProjectLanguages
                If l.LCID > MaxID Then MaxID = l.LCID
            Next
            If MaxID >= &H10000 Then
                MaxID += 1
            Else
                MaxID = &H10000 ' User defined IDs begin at 2^16
            End If
        End If
        Return MaxID
    End Function

    Sub AddToGdb()
        If Me.CultureInfo IsNot Globalization.CultureInfo.InvariantCulture Then
            Dim glr As IGdbLanguagesRow = gdb.AddCultureInfoToGlobalDb(Me.CultureInfo)
            mGdbLanguageId = glr.LanguageID
        End If
    End Sub

    Sub AddNeutralToGdb()
        If Me.CultureInfo Is Globalization.CultureInfo.InvariantCulture Then
            mGdbNeutralId = -1
        ElseIf Me.CultureInfo.IsNeutralCulture OrElse Me.CultureInfo.Parent Is Globalization.CultureInfo.InvariantCulture Then
            Dim glr As IGdbLanguagesRow = gdb.AddCultureInfoToGlobalDb(Me.CultureInfo)
            mGdbNeutralId = glr.LanguageID
        Else
            Dim nglr As IGdbLanguagesRow = gdb.AddCultureInfoToGlobalDb(Me.CultureInfo.Parent)
            mGdbNeutralId = nglr.LanguageID
        End If
    End Sub

    Public Sub AddSpecificAndNeutralToGDB()
        If Nothing Is gdb Then
            Exit Sub
        End If
        If Me.mCultureInfo IsNot Globalization.CultureInfo.InvariantCulture Then
            Dim glr As IGdbLanguagesRow = gdb.AddCultureInfoToGlobalDb(Me.mCultureInfo)
            Me.mGdbLanguageId = glr.LanguageID
            If Me.mCultureInfo.IsNeutralCulture OrElse Me.mCultureInfo.Parent Is Globalization.CultureInfo.InvariantCulture Then
                Me.mGdbNeutralId = Me.mGdbLanguageId
            Else
                Dim nglr As IGdbLanguagesRow = gdb.AddCultureInfoToGlobalDb(Me.mCultureInfo.Parent)
                Me.mGdbNeutralId = nglr.LanguageID
            End If
        End If
    End Sub

    Public Sub InitMicrosoftTranslatorSupport()

        'Caller is responsible for surrounding with MsTransSetProxyAndAppId and MsTransResetProxy

        'Get IETF tag that Microsoft Translator would expect

        Dim MtLanguage As String = mCultureInfo.Name
        Dim Found As Boolean = False

        If MTStatus = enumMtStatus.mtAvailable Then
            For Each b As String In MTIetfTags
                If b = MtLanguage Then
                    Found = True
                    Exit For
                End If
            Next

            If Not Found Then

                'Try with fallback tag
                MtLanguage = Me.FallbackIetfTag

                'BUG: Microsoft Translator can hang on an empty request string
                If MtLanguage.Length > 0 Then
                    For Each b As String In MTIetfTags
                        If b = MtLanguage Then
                            Found = True
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        mMicrosoftTranslatorSupport = Found

        'Although Microsoft Translator may not have exact match, we can translate at lower level for a translation that
        'applies to a neutral culture rather than a specific culture.

        mMicrosoftTranslatorIetfTag = MtLanguage

    End Sub

    Public Sub InitGoogleTranslatorSupport()

        'Caller is responsible for surrounding with GtSetProxyAndAppId and GtResetProxy

        'Get IETF tag that Google Translator would expect

        Dim GtLanguage As String = mCultureInfo.Name
        Dim Found As Boolean = False

        If GTStatus = enumMtStatus.mtAvailable Then
            Select Case GtLanguage
                Case "fil", "fil-PH"
                    'Incorrect tag registered in Microsoft database
                    GtLanguage = "tl"
                Case "he", "he-IL"
                    'Incorrect tag registered in Microsoft database
                    GtLanguage = "iw"
            End Select

            For Each b As Google.Apis.Translate.v2.Data.LanguagesResource In GTLanguages
                If b.Language = GtLanguage Then
                    Found = True
                    Exit For
                End If
            Next

            If Not Found Then

                'Try with fallback tag
                GtLanguage = Me.FallbackIetfTag

                'BUG: Google Translator can hang on an empty request string
                If GtLanguage.Length > 0 Then
                    For Each b As Google.Apis.Translate.v2.Data.LanguagesResource In GTLanguages
                        If b.Language = GtLanguage Then
                            Found = True
                            Exit For
                        End If
                    Next
                End If
            End If

            mGoogleTranslatorSupport = Found

            'Although Google Translator may not have exact match, we can translate at lower level for a translation that 
            'applies to a neutral culture rather than a specific culture.

            mGoogleTranslatorIetfTag = GtLanguage

        End If

    End Sub

    Private Sub StoreLanguageFont()
        Dim Tag As String = mCultureInfo.Name
        Using kk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegLangFonts)
            kk.SetValue(Tag, mFont.Name)
            Dim NSize As Integer = CInt(mFont.Size)
            kk.SetValue(Tag & "size", NSize)
        End Using
    End Sub

    Private Sub GetStoredLanguageFont()
        Dim Tag As String = mCultureInfo.Name
        Dim LanguageId As Integer = mCultureInfo.LCID
        Dim LangIdString As String = CStr(LanguageId)
        Using kk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegLangFonts)
            Dim fn As String = CStr(kk.GetValue(Tag))
            If fn Is Nothing AndAlso LanguageId <> &H1000 Then
                fn = CStr(kk.GetValue(LangIdString))
            End If
            If Not fn Is Nothing Then
                Dim fsize As Integer = 8
                Dim vn As Object = kk.GetValue(Tag & "size")
                If vn Is Nothing AndAlso LanguageId <> &H1000 Then
                    vn = kk.GetValue(LangIdString & "size")
                End If
                If IsNumeric(vn) Then
                    Try
                        fsize = CInt(vn)
                    Catch ex As Exception

                    End Try
                End If
                mFont = New Font(fn, fsize)
            End If
        End Using
    End Sub

    Private Function IsLanguageColumnHidden(ByVal IetfTag As String) As Boolean
        If AddInSettings Is Nothing Then
            Return False
        End If
        Using kk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(AddInSettings.RegKeySettings & "\HiddenLanguageColumns")
            Return CBool(kk.GetValue(IetfTag, 0))
        End Using
    End Function

    Private Sub HideLanguageColumn(ByVal IetfTag As String, ByVal HideColumn As Boolean)
        If AddInSettings IsNot Nothing Then
            Using kk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(AddInSettings.RegKeySettings & "\HiddenLanguageColumns")
                If HideColumn Then
                    kk.SetValue(IetfTag, 1, Microsoft.Win32.RegistryValueKind.DWord)
                Else
                    kk.DeleteValue(IetfTag, False)
                End If
            End Using
        End If
    End Sub

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim other As MyCultureInfo = CType(obj, MyCultureInfo)
        Return mCultureInfo.DisplayName.CompareTo(other.mCultureInfo.DisplayName)
    End Function
End Class

''' <summary>
''' Class to build context menu items for toggling column visibility.
''' </summary>
Friend Class EnableColumnMenuItem
    Inherits ToolStripMenuItem

    Private mmci As MyCultureInfo

    Public Sub New(ByVal mci As MyCultureInfo)
        MyBase.New(mci.CultureInfo.DisplayName)
        Me.Checked = mci.ColumnVisible
        mmci = mci
    End Sub

    Public ReadOnly Property mci As MyCultureInfo
        Get
            Return mmci
        End Get
    End Property

End Class

Friend Class MyCultureInfoCollection
    Inherits List(Of MyCultureInfo)

    Private mResSet As Resources.ResourceSet

    Public ReadOnly Property ResourceSet() As Resources.ResourceSet
        Get
            Return mResSet
        End Get
    End Property

    Public Sub AddToPdb(ByVal mci As MyCultureInfo, ByVal Store As ITranslationStore)
        Dim lcn As String = mci.CultureInfo.Name
        If Not ExistsByIetfTag(lcn) AndAlso _
                (mci.CultureInfo.LCID = &H1000 OrElse Not ExistsByLCID(mci.CultureInfo.LCID)) Then
            Dim iID As Integer = mci.GetOrCreateIDForNewLangInProj(Store)
            Dim VisibleName As String = mci.CultureInfo.DisplayName
            Store.AddLanguage(lcn, iID, VisibleName, Store.ProjectLanguages.Count)
            mci.AddSpecificAndNeutralToGDB()
            Me.Add(mci)
        End If
    End Sub

    Public Function AddIetfTag(ByVal IetfTag As String) As MyCultureInfo
        Dim lNew As MyCultureInfo = GetByIetfTag(IetfTag)
        If lNew Is Nothing Then
            Try
                lNew = New MyCultureInfo(New Globalization.CultureInfo(IetfTag))
                Me.Add(lNew)
            Catch ex As Exception
                'Language not present in system
            End Try
        End If
        Return lNew
    End Function

    Public Function GetByLCID(ByVal LCID As Integer) As MyCultureInfo
        For Each mcc In Me
            If mcc.CultureInfo.LCID = LCID Then
                Return mcc
            End If
        Next
        Return Nothing
    End Function

    Public Function GetByIetfTag(ByVal IetfTag As String) As MyCultureInfo
        For Each mcc In Me
            If mcc.CultureInfo.Name = IetfTag Then
                Return mcc
            End If
        Next
        Return Nothing
    End Function

    Public Function ExistsByLCID(ByVal LCID As Integer) As Boolean
        For Each mcc In Me
            If mcc.CultureInfo.LCID = LCID Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function ExistsByIetfTag(ByVal IetfTag As String) As Boolean
        For Each mcc In Me
            If mcc.CultureInfo.Name = IetfTag Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub RemoveByIetfTag(ByVal IetfTag As String)
        Dim mci As MyCultureInfo = Nothing
        For Each m In Me
            If m.CultureInfo.Name = IetfTag Then
                mci = m
                Exit For
            End If
        Next
        If Not mci Is Nothing Then
            Me.Remove(mci)
        End If
    End Sub

    Public Sub RemoveFromPdb(ByVal TransStore As ITranslationStore, ByVal IetfTag As String)
        Dim l As ILanguage = TransStore.GetLanguage(IetfTag)
        If l IsNot Nothing Then
            TransStore.RemoveLanguage(l)
        End If
        Me.RemoveByIetfTag(IetfTag)
    End Sub

    ''' <summary>
    ''' Initialises the Languages Collection. This is used to supply the language dialog which can be invoked from any Add-In Form.
    ''' </summary>
    Public Sub InitFromDatabase(ByVal Store As ITranslationStore)
        Log("Initialising languages collection from project database")
        For Each lang As ILanguage In Store.ProjectLanguages
            Dim mci As MyCultureInfo = AddIetfTag(lang.IetfTag)
            If mci Is Nothing Then Continue For
            Dim LangId As Integer = lang.LCID
            mci.AddSpecificAndNeutralToGDB()
            mci.InitMicrosoftTranslatorSupport()
            mci.InitGoogleTranslatorSupport()
            Log("Language={0}, IetfTag {1}, ProjectLanguageID={2:X8}", mci.CultureInfo.DisplayName, lang.IetfTag, LangId)
        Next
    End Sub

    ''' <summary>
    ''' Open resx file (and make the resources within it available to each language).
    ''' </summary>
    ''' <param name="FileNameWithoutExtension">Path of the resx file without its extension.</param>
    ''' <param name="tr">Type resolution service used by the resx reader.</param>
    Public Overloads Sub OpenResourceSet(ByVal FileNameWithoutExtension As String, ByVal tr As ITypeResolutionService)
        CloseResourceSet()
        Dim fni As String = FileNameWithoutExtension & ".resx"
        If IO.File.Exists(fni) Then
            Using rr As New Resources.ResXResourceReader(fni, tr)
                If rr IsNot Nothing Then
                    rr.BasePath = IO.Path.GetDirectoryName(fni)
                    mResSet = New Resources.ResourceSet(rr)
                    Log("Resx file opened: {0}", fni)
                Else
                    Log("Failed to open resx file: {0}", fni)
                End If
            End Using
        Else
            Log("Resx file not present: {0}", fni)
        End If
        'Also open culture specific resx files for each language
        For Each lang As MyCultureInfo In Me
            lang.OpenResourceSet(FileNameWithoutExtension, tr)
        Next
    End Sub

    Public Overloads Sub CloseResourceSet()
        If mResSet IsNot Nothing Then
            mResSet.Dispose()
            mResSet = Nothing
        End If
        For Each mci As MyCultureInfo In Me
            mci.CloseResourceSet()
        Next
    End Sub

    ''' <summary>
    ''' Returns True if any language column is selected.
    ''' </summary>
    Public Function AnySelected() As Boolean
        For Each mci As MyCultureInfo In Me
            If mci.Selected Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function FallBackIetfTag(ByVal IetfTag As String) As String
        Dim mci As MyCultureInfo = GetByIetfTag(IetfTag)
        If Not mci Is Nothing Then
            Dim ci As Globalization.CultureInfo = mci.CultureInfo
            If Not ci.IsNeutralCulture Then
                Dim ParentCulture As Globalization.CultureInfo = ci.Parent
                If Not ParentCulture Is Globalization.CultureInfo.InvariantCulture Then
                    Dim FallBackTag As String = mci.CultureInfo.Parent.Name
                    If ExistsByIetfTag(FallBackTag) Then
                        Return FallBackTag
                    End If
                End If
            End If
        End If
        Return ""
    End Function

    Public Function TagArray() As Wintellect.PowerCollections.[Set](Of String)
        Dim Result As New Wintellect.PowerCollections.[Set](Of String)
        For Each mci As MyCultureInfo In Me
            Result.Add(mci.IetfTag)
        Next
        Return Result
    End Function

End Class

Friend Class ControlsNodeInfo
    Public SimpleName As String
    Public ArrayIndexOrCount As Integer
    Public ResourceName As String
    Public ControlsScanID As Integer = -1
    Public ProgID As String = ""
    Public CompilerName As String = ""
End Class

Friend Class SourceNodeInfo
    Public LineNumber As Integer = -1
    Public IndexOnLine As Integer = -1
    Public StartOfStatement As Integer = -1
    Public EndOfStatement As Integer = -1
    Public SourceScanID As Integer = -1
    Public FunctionName As String = ""
    Public RelativeLineNumber As Integer = -1
End Class

#End Region
