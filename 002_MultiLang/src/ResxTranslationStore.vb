' Loads a project's translations from RESX files into memory and exposes them through
' ITranslationStore. InitForProject reads the neutral MultiLang.resx in the project's global
' resource directory for string IDs and their comments. It then walks the project tree to find
' MultiLang.<tag>.resx items that name a valid culture, and reads each of those files for
' translated text and status. String IDs, languages and translations are kept in three collections
' that the read-only properties hand out directly. ResxStringID, ResxLanguage and ResxTranslation
' are the in-memory records, and each translation holds a reference to its string ID.
Imports EnvDTE
Imports System.ComponentModel.Design
Imports System.Globalization
Imports System.Resources
Imports System.Text.RegularExpressions
Imports Wintellect.PowerCollections

''' <summary>
''' Members are Private and can be reached only through the ITranslationStore interface they
''' implement.
''' </summary>
Friend Class ResxTranslationStore
    Implements ITranslationStore

    Private mProject As EnvDTE.Project
    ''' <summary>
    ''' String IDs keyed by their number; because the dictionary is ordered, Values come out in
    ''' ascending ID order.
    ''' </summary>
    Private mProjectStringIDs As OrderedDictionary(Of Integer, IStringID)
    Private mProjectLanguages As List(Of ILanguage)
    ''' <summary>
    ''' All translations, with several per string ID (one for each language file the ID appears in);
    ''' the False argument disallows identical values under one key.
    ''' </summary>
    Private mProjectTranslations As OrderedMultiDictionary(Of Integer, ITranslation)
    Private mBulkUpdate As Boolean
    Private mIsReadOnly As Boolean

    ''' <summary>
    ''' Extracts the culture tag from names like "MultiLang.fr-FR.resx" into the ietf group
    ''' ("fr-FR"). Matching ignores case and is not anchored, so the name only has to contain the
    ''' pattern.
    ''' </summary>
    Private mMultiLangResxRegEx As Regex = New Regex("MultiLang\.(?<ietf>[^\.]+)\.ResX", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' Rebuilds all three collections from scratch, so calling it again discards anything loaded
    ''' earlier. CreateNewStore and AdditionalInfo are not read.
    ''' </summary>
    Private Function InitForProject(Project As EnvDTE.Project, VisStudioDTE As EnvDTE.DTE, CreateNewStore As Boolean, AdditionalInfo As String) As Boolean Implements ITranslationStore.InitForProject
        mProject = Project
        mProjectStringIDs = New OrderedDictionary(Of Integer, IStringID)
        mProjectLanguages = New List(Of ILanguage)
        mProjectTranslations = New OrderedMultiDictionary(Of Integer, ITranslation)(False)

        ' Late-bound property lookup on the project object; it fails at run time if the project
        ' has no GlobalResxDirectory.
        Dim strResxDir As String = CType(CObj(mProject).GlobalResxDirectory, String)
        Dim strPath As String
        Dim strFileName As String = "MultiLang.resx"
        strPath = strResxDir + "\" + strFileName
        Using CollectionReader As New ResXResourceReader(strPath, GetTypeResolver(Project))
            Dim MultiLangResxStream As IResourceReader
            MultiLangResxStream = CollectionReader
            If Not (MultiLangResxStream Is Nothing) Then
                ' BasePath lets file references inside the resx resolve relative to the resource
                ' directory. UseResXDataNodes makes each value a ResXDataNode so that its comment
                ' can be read.
                CollectionReader.BasePath = strResxDir
                CollectionReader.UseResXDataNodes = True

                Dim de As DictionaryEntry
                For Each de In MultiLangResxStream
                    Dim linkText As String = CType(de.Key, String)
                    ' Only keys made of an underscore plus digits are string IDs, e.g. "_42" gives
                    ' ID 42. Other keys are ignored, and an underscore key followed by non-digits
                    ' makes Integer.Parse throw.
                    If linkText(0) = "_"c Then
                        Dim sID As Integer = Integer.Parse(linkText.Substring(1))
                        Dim theResxDataNode As ResXDataNode = CType(de.Value, ResXDataNode)
                        If Not (theResxDataNode Is Nothing) Then
                            ' The neutral file is read before any language file, so the comment
                            ' kept on each ID comes from it.
                            Dim ID As ResxStringID = New ResxStringID(sID, theResxDataNode.Comment)
                            mProjectStringIDs.Add(sID, ID)
                        End If
                    End If
                Next
            End If
            MultiLangResxStream.Close()
        End Using
        ' Fills mProjectLanguages, which the loop below iterates; it must run before that loop.
        ScanProjectItemsForMultiLang(Project.ProjectItems)

        For Each ProjectLanguage As ILanguage In mProjectLanguages
            ' The path is rebuilt from the culture's canonical Name rather than the matched item
            ' name, e.g. tag "fr-FR" reads "<dir>\MultiLang.fr-FR.resx".
            Dim strPathForLanguage As String = String.Format("{0}\MultiLang.{1}.resx", strResxDir, ProjectLanguage.IetfTag)
            Using LanguageResxReader As New ResXResourceReader(strPathForLanguage, GetTypeResolver(Project))
                Dim LanguageResxStream As IResourceReader
                LanguageResxStream = LanguageResxReader
                If Not (LanguageResxStream Is Nothing) Then
                    LanguageResxReader.BasePath = strResxDir
                    LanguageResxReader.UseResXDataNodes = True

                    Dim de As DictionaryEntry
                    For Each de In LanguageResxStream
                        Dim linkText As String = CType(de.Key, String)
                        If linkText(0) = "_"c Then
                            Dim sID As Integer = Integer.Parse(linkText.Substring(1))
                            Dim theResxDataNode As ResXDataNode = CType(de.Value, ResXDataNode)
                            If Not (theResxDataNode Is Nothing) Then
                                ' An ID that appears only in a language file still gets a
                                ' StringID, with an empty comment, so every translation has one to
                                ' reference.
                                If Not mProjectStringIDs.ContainsKey(sID) Then
                                    Dim ID As ResxStringID = New ResxStringID(sID, "")
                                    mProjectStringIDs.Add(sID, ID)
                                End If
                                ' Values that are not strings come back as Nothing through
                                ' TryCast. Like empty strings, they produce no translation.
                                Dim TransText As String = TryCast(theResxDataNode.GetValue(CType(Nothing, ITypeResolutionService)), String)
                                If Not String.IsNullOrEmpty(TransText) Then
                                    Dim TransStatus As ITranslation.enumTranslationStatus
                                    ' In language files the resource comment holds the translation
                                    ' status as an integer.
                                    Dim Comment As String = theResxDataNode.Comment
                                    ' A comment that is missing or not an integer leaves
                                    ' TransStatus at the enumeration's zero value; the Boolean
                                    ' result is not checked.
                                    Integer.TryParse(Comment, TransStatus)
                                    Dim Translation As ResxTranslation = New ResxTranslation(mProjectStringIDs(sID), _
                                                                                             TransText, _
                                                                                             ProjectLanguage.IetfTag, _
                                                                                             TransStatus)
                                    ' Stored under the numeric ID, so one ID collects the
                                    ' translations from every language file it appears in.
                                    mProjectTranslations.Add(sID, Translation)
                                End If
                            End If
                        End If
                    Next
                End If
                LanguageResxStream.Close()
            End Using
        Next

        Return False
    End Function

    ''' <summary>
    ''' Walks the project tree depth-first and adds a language for each item of the checked Kind
    ''' whose name matches the pattern.
    ''' </summary>
    Private Sub ScanProjectItemsForMultiLang(Pits As EnvDTE.ProjectItems)
        For Each pit As EnvDTE.ProjectItem In Pits
            ' Only items of this one Kind are considered as language files; items of other kinds
            ' are still descended into below.
            If pit.Kind = "{6BB5F8EE-4483-11D3-8BCF-00C04F8EC28C}" Then
                Dim resxMatch As Match = mMultiLangResxRegEx.Match(pit.Name)
                If resxMatch.Success Then
                    ' Groups(1) is the ietf group, the only group in the pattern besides the whole
                    ' match.
                    Dim strIetf As String = resxMatch.Groups(1).ToString
                    ' A tag that .NET does not recognize as a culture makes the CultureInfo
                    ' constructor throw. The exception is swallowed, and that file is skipped.
                    Try
                        Dim ci As CultureInfo = New CultureInfo(strIetf)
                        Dim lang As ResxLanguage = New ResxLanguage(ci)
                        mProjectLanguages.Add(lang)
                    Catch ex As Exception
                    End Try
                End If
            End If
            ' Child items, such as files under a folder, are scanned through recursion.
            If Not pit.ProjectItems Is Nothing Then
                ScanProjectItemsForMultiLang(pit.ProjectItems)
            End If
        Next
    End Sub

    Private Function AddLanguage(IetfTag As String, LCID As Integer, Name As String, ColumnNumber As Integer) As ILanguage Implements ITranslationStore.AddLanguage
        Return Nothing
    End Function

    Private Function AddTranslation(ID As Integer, IetfTag As String, Text As String, TranslationStatus As ITranslation.enumTranslationStatus, ByRef OldText As String, ByRef Status As ITranslationStore.AddTranslationStatus, ByRef OldTranslationStatus As ITranslation.enumTranslationStatus) As ITranslation Implements ITranslationStore.AddTranslation
        Return Nothing
    End Function

    Private Sub SetTranslationStatus(Translation As ITranslation, Status As ITranslation.enumTranslationStatus) Implements ITranslationStore.SetTranslationStatus
    End Sub

    Private ReadOnly Property AllLanguages As System.Collections.IEnumerable Implements ITranslationStore.AllLanguages
        Get
            ' Returns the live internal list, not a copy, so callers see later changes.
            Return mProjectLanguages
        End Get
    End Property

    Private Property BulkUpdate As Boolean Implements ITranslationStore.BulkUpdate
        Get
            Return mBulkUpdate
        End Get
        Set(value As Boolean)
            mBulkUpdate = value
        End Set
    End Property

    Private Function CountForId(Id As Integer) As Integer Implements ITranslationStore.CountForId
        Return 0
    End Function

    Private Function CountForLang(IetfTag As String) As Integer Implements ITranslationStore.CountForLang
        Return 0
    End Function

    Private Function CountForNotLang(IetfTag As String) As Integer Implements ITranslationStore.CountForNotLang
        Return 0
    End Function

    Private Function CountForStatus(Status As ITranslation.enumTranslationStatus) As Integer Implements ITranslationStore.CountForStatus
        Return 0
    End Function

    Private Function CountForStatusAndNotLang(Status As ITranslation.enumTranslationStatus, IetfTag As String) As Integer Implements ITranslationStore.CountForStatusAndNotLang
        Return 0
    End Function

    Private Sub Dispose() Implements ITranslationStore.Dispose
    End Sub

    Private Function FindExistingStringId(Text As String, OriginalLangIetfTag As String) As IStringID Implements ITranslationStore.FindExistingStringId
        Return Nothing
    End Function

    Private Function FindExistingId(Text As String, OriginalLangIetfTag As String) As Integer Implements ITranslationStore.FindExistingId
        Return -1
    End Function

    Private Function GetLanguage(IetfTag As String) As ILanguage Implements ITranslationStore.GetLanguage
        Return Nothing
    End Function

    Private Function GetStringID(ID As Integer) As IStringID Implements ITranslationStore.GetStringID
        Return Nothing
    End Function

    Private ReadOnly Property IsReadOnly As Boolean Implements ITranslationStore.IsReadOnly
        Get
            Return mIsReadOnly
        End Get
    End Property

    Private Function NewStringID(Comment As String) As Integer Implements ITranslationStore.NewStringID
        Return Nothing
    End Function

    Private Sub NewStringID1(StringID As Integer) Implements ITranslationStore.NewStringID
    End Sub

    Private Sub NewStringID2(StringID As Integer, Comment As String, ResourceName As String) Implements ITranslationStore.NewStringID
    End Sub

    Public ReadOnly Property MaxStringID() As Integer
        Get
            Return Nothing
        End Get
    End Property


    Private ReadOnly Property ProjectLanguages As ICollection(Of ILanguage) Implements ITranslationStore.ProjectLanguages
        Get
            ' Same live list as AllLanguages, typed as a collection.
            Return mProjectLanguages
        End Get
    End Property

    Private ReadOnly Property ProjectStringIDs As ICollection(Of IStringID) Implements ITranslationStore.ProjectStringIDs
        Get
            ' Values are ordered by ascending string ID.
            Return mProjectStringIDs.Values
        End Get
    End Property

    Private ReadOnly Property ProjectTranslations As ICollection(Of ITranslation) Implements ITranslationStore.ProjectTranslations
        Get
            ' Values are grouped and ordered by string ID.
            Return mProjectTranslations.Values
        End Get
    End Property

    Private Function RemoveLanguage(Language As ILanguage) As Boolean Implements ITranslationStore.RemoveLanguage
        Return Nothing
    End Function

    Private Function RemoveStringID(StringId As IStringID) As Boolean Implements ITranslationStore.RemoveStringID
        Return False
    End Function

    Private Sub SetComment(Id As Integer, Comment As String) Implements ITranslationStore.SetComment
        Dim asID As ResxStringID = CType(GetStringID(Id), ResxStringID)
        asID.SetComment(Comment)
    End Sub

    ''' <summary>
    ''' The cast requires a ResxStringID; any other IStringID implementation throws
    ''' InvalidCastException.
    ''' </summary>
    Private Sub SetComment1(StringID As IStringID, Comment As String) Implements ITranslationStore.SetComment
        Dim asID As ResxStringID = CType(StringID, ResxStringID)
        asID.SetComment(Comment)
    End Sub

    Private Sub SetResourceName(Id As Integer, ResourceName As String) Implements ITranslationStore.SetResourceName
        Dim asID As ResxStringID = CType(GetStringID(Id), ResxStringID)
        asID.SetResourceName(ResourceName)
    End Sub

    ''' <summary>
    ''' Same cast rule as SetComment1; the name is set on the in-memory ID record.
    ''' </summary>
    Private Sub SetResourceName1(StringID As IStringID, ResourceName As String) Implements ITranslationStore.SetResourceName
        Dim asID As ResxStringID = CType(StringID, ResxStringID)
        asID.SetResourceName(ResourceName)
    End Sub

    Private Function RemoveTranslation(Translation As ITranslation) As Boolean Implements ITranslationStore.RemoveTranslation
        Return Nothing
    End Function

    Private Sub StoreContents(DestinationStore As ITranslationStore) Implements ITranslationStore.StoreContents
    End Sub

    Private Function Transfer(Destination As ILanguage, Source As ILanguage) As Boolean Implements ITranslationStore.Transfer
        Return Nothing
    End Function

    Private Sub SetColumnNumber(IetfTag As String, ColumnNumber As Integer) Implements ITranslationStore.SetColumnNumber
    End Sub

    Private Function TranslationForIDAndLang(Id As Integer, IetfTag As String) As ITranslation Implements ITranslationStore.TranslationForIDAndLang
        Return Nothing
    End Function

    Private Function TranslationsForID(Id As Integer) As ICollection(Of ITranslation) Implements ITranslationStore.TranslationsForID
        Return Nothing
    End Function

    Private Function TranslationsForLang(IetfTag As String, Optional Sort As ITranslationStore.SortTranslations = ITranslationStore.SortTranslations.stNone) As ICollection(Of ITranslation) Implements ITranslationStore.TranslationsForLang
        Return Nothing
    End Function

    Private Function TranslationsMapForID(Id As Integer) As Dictionary(Of String, ITranslation) Implements ITranslationStore.TranslationsMapForID
        Return Nothing
    End Function

    Private Function TranslationsMapForLang(IetfTag As String) As Dictionary(Of Integer, ITranslation) Implements ITranslationStore.TranslationsMapForLang
        Return Nothing
    End Function

End Class

''' <summary>
''' In-memory string ID record holding a number, its comment, and a resource name that starts empty.
''' The interface exposes these read-only, while the Friend setters let the store change the comment
''' and name.
''' </summary>
Friend Class ResxStringID
    Implements IStringID

    Private mID As Integer
    Private mComment As String
    Private mResourceName As String

    Public Sub New(TheID As Integer, TheComment As String)
        mID = TheID
        mComment = TheComment
        mResourceName = String.Empty
    End Sub

    Private ReadOnly Property Comment As String Implements IStringID.Comment
        Get
            Return mComment
        End Get
    End Property

    Private ReadOnly Property ID As Integer Implements IStringID.ID
        Get
            Return mID
        End Get
    End Property

    Private ReadOnly Property ResourceName As String Implements IStringID.ResourceName
        Get
            Return mResourceName
        End Get
    End Property

    ''' <summary>
    ''' Friend, so only code in this assembly, such as the store's SetComment methods, can change
    ''' the comment.
    ''' </summary>
    Friend Sub SetComment(Comment As String)
        mComment = Comment
    End Sub

    Friend Sub SetResourceName(ResourceName As String)
        mResourceName = ResourceName
    End Sub
End Class

''' <summary>
''' Language record built from a CultureInfo; the tag, LCID and display name are copied once, at
''' construction.
''' </summary>
Friend Class ResxLanguage
    Implements ILanguage

    Private mIetfTag As String
    Private mLCID As Integer
    Private mName As String
    Private mColumnNumber As Integer
    Private mCI As CultureInfo

    Public Sub New(ci As CultureInfo)
        mCI = ci
        ' Name gives the culture's canonical tag, e.g. "fr-FR". The store uses it to build file
        ' paths and to tag translations.
        mIetfTag = ci.Name
        mLCID = ci.LCID
        ' DisplayName is localized to the UI culture of the running process.
        mName = ci.DisplayName
        ' Column number starts at 0 and can be changed through the interface property.
        mColumnNumber = 0
    End Sub


    Private ReadOnly Property IetfTag As String Implements ILanguage.IetfTag
        Get
            Return mIetfTag
        End Get
    End Property

    Private ReadOnly Property LCID As Integer Implements ILanguage.LCID
        Get
            Return mLCID
        End Get
    End Property

    Private ReadOnly Property Name As String Implements ILanguage.Name
        Get
            Return mName
        End Get
    End Property

    Private Property ColumnNumber As Integer Implements ILanguage.ColumnNumber
        Get
            Return mColumnNumber
        End Get
        Set(value As Integer)
            mColumnNumber = value
        End Set
    End Property
End Class

''' <summary>
''' One translated text for one string ID in one language, with its status; nothing can change it
''' after construction.
''' </summary>
Friend Class ResxTranslation
    Implements ITranslation

    Private mStringID As IStringID
    Private mIetfTag As String
    Private mText As String
    Private mStatus As ITranslation.enumTranslationStatus

    Public Sub New(StringID As IStringID, Text As String, IetfTag As String, Status As ITranslation.enumTranslationStatus)
        mStringID = StringID
        mIetfTag = IetfTag
        mText = Text
        mStatus = Status
    End Sub

    Private ReadOnly Property ID As Integer Implements ITranslation.ID
        Get
            ' Read through the linked StringID rather than stored here, so it always matches that
            ' record.
            Return mStringID.ID
        End Get
    End Property

    Private ReadOnly Property IetfTag As String Implements ITranslation.IetfTag
        Get
            Return mIetfTag
        End Get
    End Property

    Private ReadOnly Property Status As ITranslation.enumTranslationStatus Implements ITranslation.Status
        Get
            Return mStatus
        End Get
    End Property

    Private ReadOnly Property Text As String Implements ITranslation.Text
        Get
            Return mText
        End Get
    End Property
End Class
