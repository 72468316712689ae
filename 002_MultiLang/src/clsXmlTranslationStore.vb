Imports System.IO
Imports System.Xml

''' <summary>
''' Project store kept in one plain XML file: "&lt;Project&gt;_ml.xml" beside the project
''' (SingleXML), or "&lt;Solution&gt;_ml.xml" beside the solution, shared by its projects
''' (SolutionLevelXML). The file holds the languages, the string IDs with their texts, and one
''' &lt;Project&gt; section per project with its attributes and component properties:
''' <code>
''' &lt;MultiLangStore Version="1" NextStringID="3"&gt;
'''   &lt;Language IetfTag="en-US" LCID="1033" Name="English (United States)" ColumnNumber="0" /&gt;
'''   &lt;String ID="1" Comment="" ResourceName=""&gt;
'''     &lt;Text Lang="en-US" Status="tsOriginalText"&gt;OK&lt;/Text&gt;
'''   &lt;/String&gt;
'''   &lt;Project Name="WindowsApp1"&gt;
'''     &lt;Attribute Name="OriginalLanguageIetfTag" Value="en-US" /&gt;
'''     &lt;Component Name="Form1.vb"&gt;
'''       &lt;Property Name="btOK.Text" StringID="1" Selected="true" ResourceName="btOK.Text" Hidden="false" /&gt;
'''     &lt;/Component&gt;
'''   &lt;/Project&gt;
''' &lt;/MultiLangStore&gt;
''' </code>
''' Every change is written at once unless BulkUpdate is set (of the store or of the project info
''' that made the change); the pending changes are written when it is reset.
''' </summary>
Friend Class clsXmlTranslationStore
    Implements ITranslationStore

    ''' <summary>
    ''' Path of the XML file, taken unchanged from AdditionalInfo in InitForProject; Save and Load
    ''' both use it, so it must be set before the first change.
    ''' </summary>
    Private mFileName As String
    ''' <summary>
    ''' Languages in the order they were added or loaded; Save writes them in this order and
    ''' GetLanguage scans it linearly.
    ''' </summary>
    Private mLanguages As New List(Of ILanguage)
    ''' <summary>
    ''' Sorted by ID, so the file, ProjectStringIDs and the per-language maps list strings in
    ''' ascending ID order, whatever order they were registered in.
    ''' </summary>
    Private mStringIDs As New SortedDictionary(Of Integer, XmlStoreStringID)
    ''' <summary>
    ''' Keys ignore case, so "WindowsApp1" and "windowsapp1" share one section and one Project
    ''' element in the file.
    ''' </summary>
    Private mProjects As New Dictionary(Of String, clsProjectInfo)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' The ID NewStringID hands out next. Register and Load raise it past any higher ID they meet,
    ''' and removing an ID never lowers it.
    ''' </summary>
    Private mNextStringID As Integer = 1
    Private mBulkUpdate As Boolean
    ''' <summary>
    ''' Set only by InitForProject from the file's ReadOnly attribute; while it is set, Save returns
    ''' without writing and changes stay in memory.
    ''' </summary>
    Private mIsReadOnly As Boolean
    ''' <summary>
    ''' Set by the first unsaved change and reset only after a successful write; if Save throws it
    ''' stays set, so the next Save tries again.
    ''' </summary>
    Private mDirty As Boolean

    Friend ReadOnly Property FileName() As String
        Get
            Return mFileName
        End Get
    End Property

    ''' <summary>
    ''' The section of one project in this file; created (empty) when the project has none yet.
    ''' </summary>
    Friend Function GetProjectInfo(ByVal ProjectName As String) As clsProjectInfo
        ' An unknown name creates an empty section and keeps it, so the next Save writes a Project
        ' element for that name even if nothing is added to it.
        Dim Info As clsProjectInfo = Nothing
        If Not mProjects.TryGetValue(ProjectName, Info) Then
            Info = New clsProjectInfo(Me, ProjectName)
            mProjects.Add(ProjectName, Info)
        End If
        Return Info
    End Function

    ''' <summary>
    ''' Unlike GetProjectInfo, this only tests and never creates a section.
    ''' </summary>
    Friend Function HasProject(ByVal ProjectName As String) As Boolean
        Return mProjects.ContainsKey(ProjectName)
    End Function

    ''' <summary>
    ''' Called for every change; writes the file unless the store or the changing project info is in
    ''' bulk update.
    ''' </summary>
    Friend Sub Changed(Optional ByVal InfoBulkUpdate As Boolean = False)
        ' The flag is set before the bulk test so a deferred change is not lost: resetting
        ' BulkUpdate calls Save, which writes only when this flag is set.
        mDirty = True
        If Not mBulkUpdate AndAlso Not InfoBulkUpdate Then
            Save()
        End If
    End Sub

    Friend Sub Save()
        ' Nothing is written for a read-only file or when nothing changed since the last write, so
        ' resetting BulkUpdate after no changes leaves the file untouched.
        If mIsReadOnly OrElse Not mDirty Then Return
        ' The whole document is rebuilt from memory on each write. Load picks elements by name, so
        ' the order of the kinds (languages, strings, projects) does not matter to it.
        Dim Root As New XElement("MultiLangStore", New XAttribute("Version", 1), New XAttribute("NextStringID", mNextStringID))
        For Each l As ILanguage In mLanguages
            Root.Add(New XElement("Language", New XAttribute("IetfTag", l.IetfTag), New XAttribute("LCID", l.LCID), _
                                  New XAttribute("Name", l.Name), New XAttribute("ColumnNumber", l.ColumnNumber)))
        Next
        For Each sid As XmlStoreStringID In mStringIDs.Values
            ' Comment and ResourceName are never Nothing here, because the string ID constructor
            ' and the store's setters turn Nothing into "". XAttribute rejects a null value.
            Dim se As New XElement("String", New XAttribute("ID", sid.ID), New XAttribute("Comment", sid.mComment), _
                                   New XAttribute("ResourceName", sid.mResourceName))
            For Each t As XmlStoreTranslation In sid.Translations.Values
                ' The status is stored by its enum name, for example "tsOriginalText", which Load
                ' turns back into the enum with Enum.Parse.
                se.Add(New XElement("Text", New XAttribute("Lang", t.mIetfTag), New XAttribute("Status", t.mStatus.ToString), t.mText))
            Next
            Root.Add(se)
        Next
        For Each Info As clsProjectInfo In mProjects.Values
            ' Each project info builds its own Project element with its attributes and components.
            Root.Add(Info.ToXml())
        Next
        ' Entitize keeps carriage returns in texts (a reader would turn a literal CR LF into LF);
        ' control characters of a text are written as character references.
        Dim Settings As New XmlWriterSettings With {.Indent = True, .NewLineHandling = NewLineHandling.Entitize, .CheckCharacters = False}
        ' XmlWriter.Create replaces the file's whole content, and the Using block closes it before
        ' the dirty flag is reset.
        Using w As XmlWriter = XmlWriter.Create(mFileName, Settings)
            Root.Save(w)
        End Using
        mDirty = False
    End Sub

    Private Sub Load()
        Dim Root As XElement
        ' CheckCharacters is off, as in the writer, so control characters written as character
        ' references load back instead of failing.
        Using Reader As XmlReader = XmlReader.Create(mFileName, New XmlReaderSettings With {.CheckCharacters = False})
            ' PreserveWhitespace keeps leading and trailing spaces and line breaks inside Text
            ' elements, since they are part of the strings.
            Root = XDocument.Load(Reader, LoadOptions.PreserveWhitespace).Root
        End Using
        ' A file without NextStringID keeps the default 1, which the string loop below then
        ' raises.
        If Root.@NextStringID IsNot Nothing Then mNextStringID = CInt(Root.@NextStringID)
        For Each le As XElement In Root.Elements("Language")
            mLanguages.Add(New XmlStoreLanguage(le.@IetfTag, CInt(le.@LCID), le.@Name, CInt(le.@ColumnNumber)))
        Next
        For Each se As XElement In Root.Elements("String")
            ' A missing Comment or ResourceName attribute gives Nothing, which the constructor
            ' stores as "".
            Dim sid As New XmlStoreStringID(CInt(se.@ID), se.@Comment, se.@ResourceName)
            For Each te As XElement In se.Elements("Text")
                ' Enum.Parse throws ArgumentException for a name the enum does not have, so one
                ' unknown Status aborts the whole load.
                Dim Status As ITranslation.enumTranslationStatus = CType([Enum].Parse(GetType(ITranslation.enumTranslationStatus), te.@Status), ITranslation.enumTranslationStatus)
                ' Assignment rather than Add, so a repeated Lang within one String keeps the last
                ' text. The key comparison ignores case.
                sid.Translations(te.@Lang) = New XmlStoreTranslation(sid, te.@Lang, te.Value, Status)
            Next
            mStringIDs(sid.ID) = sid
            ' Example: NextStringID="3" and a String with ID 5 give mNextStringID 6, so a new
            ' string cannot take a loaded ID.
            If sid.ID >= mNextStringID Then mNextStringID = sid.ID + 1
        Next
        For Each pe As XElement In Root.Elements("Project")
            Dim Info As New clsProjectInfo(Me, pe.@Name)
            ' The section fills its attributes and components from its own element.
            Info.FromXml(pe)
            ' Keyed by the name the section reports, ignoring case; a second section with the same
            ' name replaces the first.
            mProjects(Info.ProjectName) = Info
        Next
    End Sub

#Region "ITranslationStore"

    Private Function InitForProject(ByVal Project As EnvDTE.Project, ByVal VisStudioDTE As EnvDTE.DTE, ByVal CreateNewStore As Boolean, ByVal AdditionalInfo As String) As Boolean Implements ITranslationStore.InitForProject
        ' The path is stored before the existence test, so a new store (result True) writes to it
        ' with its first change.
        mFileName = AdditionalInfo
        If File.Exists(mFileName) Then
            Load()
            ' Read after loading, so a read-only file is still loaded fully; only its later writes
            ' are suppressed.
            mIsReadOnly = (File.GetAttributes(mFileName) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly
            ' False means an existing store was opened; True below means a new store that is still
            ' empty.
            Return False
        End If
        If Not CreateNewStore Then
            Throw New FileNotFoundException("Project database not found", mFileName)
        End If
        ' The file is written with the first change.
        Return True
    End Function

    Private Sub Dispose() Implements ITranslationStore.Dispose
        ' Pending changes from bulk update are written before the collections are cleared. After
        ' Dispose the store holds nothing.
        Save()
        mStringIDs.Clear()
        mLanguages.Clear()
        mProjects.Clear()
    End Sub

    Private Sub StoreContents(ByVal DestinationStore As ITranslationStore) Implements ITranslationStore.StoreContents
        ' Copies languages first, then each string with its ID, comment, resource name and texts,
        ' into the destination store. Project sections are not copied, and the ByRef results of
        ' AddTranslation are discarded.
        For Each l As ILanguage In mLanguages
            DestinationStore.AddLanguage(l.IetfTag, l.LCID, l.Name, l.ColumnNumber)
        Next
        For Each sid As XmlStoreStringID In mStringIDs.Values
            DestinationStore.NewStringID(sid.ID, sid.mComment, sid.mResourceName)
            For Each t As XmlStoreTranslation In sid.Translations.Values
                Dim OldText As String = Nothing
                Dim Status As ITranslationStore.AddTranslationStatus
                Dim OldStatus As ITranslation.enumTranslationStatus
                DestinationStore.AddTranslation(sid.ID, t.mIetfTag, t.mText, t.mStatus, OldText, Status, OldStatus)
            Next
        Next
    End Sub

    Private Function AddLanguage(ByVal IetfTag As String, ByVal LCID As Integer, ByVal Name As String, ByVal ColumnNumber As Integer) As ILanguage Implements ITranslationStore.AddLanguage
        ' An existing tag, compared without case, is returned as it is: its LCID, name and column
        ' are not updated and nothing is written.
        Dim l As ILanguage = GetLanguage(IetfTag)
        If l Is Nothing Then
            l = New XmlStoreLanguage(IetfTag, LCID, Name, ColumnNumber)
            mLanguages.Add(l)
            Changed()
        End If
        Return l
    End Function

    Private Function GetLanguage(ByVal IetfTag As String) As ILanguage Implements ITranslationStore.GetLanguage
        For Each l As ILanguage In mLanguages
            ' Case is ignored, so "en-us" finds a stored "en-US".
            If String.Equals(l.IetfTag, IetfTag, StringComparison.OrdinalIgnoreCase) Then Return l
        Next
        Return Nothing
    End Function

    ''' <summary>The language goes together with all of its translations.</summary>
    Private Function RemoveLanguage(ByVal Language As ILanguage) As Boolean Implements ITranslationStore.RemoveLanguage
        ' Translations are removed by tag before the language itself. mLanguages.Remove works by
        ' reference, so the result is False for a language object this list does not hold,
        ' although translations with its tag are removed anyway and the file is written.
        For Each sid As XmlStoreStringID In mStringIDs.Values
            sid.Translations.Remove(Language.IetfTag)
        Next
        RemoveLanguage = mLanguages.Remove(Language)
        Changed()
    End Function

    Private Function Transfer(ByVal Destination As ILanguage, ByVal Source As ILanguage) As Boolean Implements ITranslationStore.Transfer
        ' Moves each text from Source's tag to Destination's and rewrites the tag inside the
        ' translation object, so both lookups and the saved Lang follow. A Destination text
        ' already present for that ID is replaced. No language is added or removed.
        For Each sid As XmlStoreStringID In mStringIDs.Values
            Dim t As XmlStoreTranslation = Nothing
            If sid.Translations.TryGetValue(Source.IetfTag, t) Then
                sid.Translations.Remove(Source.IetfTag)
                t.mIetfTag = Destination.IetfTag
                sid.Translations(Destination.IetfTag) = t
            End If
        Next
        Changed()
        Return True
    End Function

    Private Sub SetColumnNumber(ByVal IetfTag As String, ByVal ColumnNumber As Integer) Implements ITranslationStore.SetColumnNumber
        Dim l As ILanguage = GetLanguage(IetfTag)
        If l IsNot Nothing Then
            ' Changes only the column; ColumnNumber is the one writable language property.
            l.ColumnNumber = ColumnNumber
            Changed()
        End If
    End Sub

    ''' <summary>
    ''' Stores Text for the ID (registered if new) and language. Status tells whether the text was
    ''' added, replaced an older one (OldText and OldTranslationStatus then hold it) or was the same
    ''' as before, in which case nothing changes.
    ''' </summary>
    Private Function AddTranslation(ByVal ID As Integer, ByVal IetfTag As String, ByVal Text As String, ByVal TranslationStatus As ITranslation.enumTranslationStatus, ByRef OldText As String, ByRef Status As ITranslationStore.AddTranslationStatus, ByRef OldTranslationStatus As ITranslation.enumTranslationStatus) As ITranslation Implements ITranslationStore.AddTranslation
        ' Register creates the ID if it is unknown, so a text can be stored for an ID that was
        ' never created through NewStringID.
        Dim sid As XmlStoreStringID = Register(ID)
        Dim t As XmlStoreTranslation = Nothing
        If sid.Translations.TryGetValue(IetfTag, t) Then
            OldText = t.mText
            OldTranslationStatus = t.mStatus
            ' Ordinal, case-sensitive comparison, so "Ok" after "OK" counts as Replaced. For an
            ' identical text the passed status is ignored: an existing tsOriginalText "OK" stays
            ' tsOriginalText and nothing is written.
            If String.Equals(t.mText, Text) Then
                Status = ITranslationStore.AddTranslationStatus.IdenticalText
                Return t
            End If
            t.mText = Text
            t.mStatus = TranslationStatus
            Status = ITranslationStore.AddTranslationStatus.Replaced
        Else
            OldText = Nothing
            ' tsUnknown in OldTranslationStatus marks that there was no earlier text.
            OldTranslationStatus = ITranslation.enumTranslationStatus.tsUnknown
            t = New XmlStoreTranslation(sid, IetfTag, Text, TranslationStatus)
            sid.Translations(IetfTag) = t
            Status = ITranslationStore.AddTranslationStatus.Added
        End If
        Changed()
        Return t
    End Function

    Private Sub SetTranslationStatus(ByVal Translation As ITranslation, ByVal Status As ITranslation.enumTranslationStatus) Implements ITranslationStore.SetTranslationStatus
        ' DirectCast needs an XmlStoreTranslation; a translation object of another store type
        ' throws InvalidCastException.
        DirectCast(Translation, XmlStoreTranslation).mStatus = Status
        Changed()
    End Sub

    Private Function RemoveTranslation(ByVal Translation As ITranslation) As Boolean Implements ITranslationStore.RemoveTranslation
        Dim sid As XmlStoreStringID = Nothing
        ' Found by the translation's ID and tag, not by reference; nothing is written when that
        ' pair is absent.
        If mStringIDs.TryGetValue(Translation.ID, sid) AndAlso sid.Translations.Remove(Translation.IetfTag) Then
            Changed()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the entry for ID and creates an empty one when it is absent. Example: with
    ''' mNextStringID 3, registering 7 makes it 8, while registering 2 leaves it at 3.
    ''' </summary>
    Private Function Register(ByVal ID As Integer) As XmlStoreStringID
        Dim sid As XmlStoreStringID = Nothing
        If Not mStringIDs.TryGetValue(ID, sid) Then
            sid = New XmlStoreStringID(ID, "", "")
            mStringIDs.Add(ID, sid)
            If ID >= mNextStringID Then mNextStringID = ID + 1
            Changed()
        End If
        Return sid
    End Function

    ''' <summary>IDs are never handed out twice, even after the string was removed.</summary>
    Private Function NewStringID(ByVal Comment As String) As Integer Implements ITranslationStore.NewStringID
        Dim sid As XmlStoreStringID = Register(mNextStringID)
        ' A Nothing comment keeps the "" set by Register.
        If Comment IsNot Nothing Then sid.mComment = Comment
        Return sid.ID
    End Function

    Private Sub NewStringID1(ByVal StringID As Integer) Implements ITranslationStore.NewStringID
        Register(StringID)
    End Sub

    Private Sub NewStringID2(ByVal StringID As Integer, ByVal Comment As String, ByVal ResourceName As String) Implements ITranslationStore.NewStringID
        Dim sid As XmlStoreStringID = Register(StringID)
        ' Both values are replaced even for an existing ID, and Nothing becomes "".
        sid.mComment = If(Comment, "")
        sid.mResourceName = If(ResourceName, "")
        Changed()
    End Sub

    Private Function GetStringID(ByVal ID As Integer) As IStringID Implements ITranslationStore.GetStringID
        Dim sid As XmlStoreStringID = Nothing
        ' Nothing for an unknown ID.
        mStringIDs.TryGetValue(ID, sid)
        Return sid
    End Function

    Private Function RemoveStringID(ByVal StringId As IStringID) As Boolean Implements ITranslationStore.RemoveStringID
        ' The ID's translations go with it. Changed runs even when the ID was not present.
        RemoveStringID = mStringIDs.Remove(StringId.ID)
        Changed()
    End Function

    Private Function FindExistingStringId(ByVal Text As String, ByVal OriginalLangIetfTag As String) As IStringID Implements ITranslationStore.FindExistingStringId
        ' Scans in ascending ID order and returns the first string whose text in that language
        ' matches exactly (ordinal, case-sensitive); the tag lookup ignores case.
        For Each sid As XmlStoreStringID In mStringIDs.Values
            Dim t As XmlStoreTranslation = Nothing
            If sid.Translations.TryGetValue(OriginalLangIetfTag, t) AndAlso String.Equals(t.mText, Text) Then Return sid
        Next
        Return Nothing
    End Function

    Private Function FindExistingId(ByVal Text As String, ByVal OriginalLangIetfTag As String) As Integer Implements ITranslationStore.FindExistingId
        Dim sid As IStringID = FindExistingStringId(Text, OriginalLangIetfTag)
        ' -1 stands for no match.
        Return If(sid Is Nothing, -1, sid.ID)
    End Function

    Private Sub SetComment(ByVal Id As Integer, ByVal Comment As String) Implements ITranslationStore.SetComment
        ' An unknown ID is created by Register before the comment is set; Nothing is stored as "".
        Register(Id).mComment = If(Comment, "")
        Changed()
    End Sub

    Private Sub SetComment1(ByVal StringID As IStringID, ByVal Comment As String) Implements ITranslationStore.SetComment
        SetComment(StringID.ID, Comment)
    End Sub

    Private Sub SetResourceName(ByVal Id As Integer, ByVal ResourceName As String) Implements ITranslationStore.SetResourceName
        ' As in SetComment, an unknown ID is created first and Nothing is stored as "".
        Register(Id).mResourceName = If(ResourceName, "")
        Changed()
    End Sub

    Private Sub SetResourceName1(ByVal StringID As IStringID, ByVal ResourceName As String) Implements ITranslationStore.SetResourceName
        SetResourceName(StringID.ID, ResourceName)
    End Sub

    Private ReadOnly Property AllLanguages() As IEnumerable Implements ITranslationStore.AllLanguages
        Get
            ' The store's own list, not a copy; ProjectLanguages returns the same list.
            Return mLanguages
        End Get
    End Property

    Private ReadOnly Property ProjectLanguages() As ICollection(Of ILanguage) Implements ITranslationStore.ProjectLanguages
        Get
            Return mLanguages
        End Get
    End Property

    Private ReadOnly Property ProjectStringIDs() As ICollection(Of IStringID) Implements ITranslationStore.ProjectStringIDs
        Get
            ' A snapshot, so string IDs removed while enumerating it do not disturb the loop.
            Return New List(Of IStringID)(mStringIDs.Values)
        End Get
    End Property

    Private ReadOnly Property ProjectTranslations() As ICollection(Of ITranslation) Implements ITranslationStore.ProjectTranslations
        Get
            Dim Result As New List(Of ITranslation)
            For Each sid As XmlStoreStringID In mStringIDs.Values
                ' Grouped by ascending string ID.
                Result.AddRange(sid.Translations.Values)
            Next
            Return Result
        End Get
    End Property

    Private ReadOnly Property IsReadOnly() As Boolean Implements ITranslationStore.IsReadOnly
        Get
            Return mIsReadOnly
        End Get
    End Property

    Private Property BulkUpdate() As Boolean Implements ITranslationStore.BulkUpdate
        Get
            Return mBulkUpdate
        End Get
        Set(ByVal value As Boolean)
            mBulkUpdate = value
            ' Only resetting writes; setting True just defers the writes Changed would make.
            If Not value Then Save()
        End Set
    End Property

    ''' <summary>
    ''' Visits every translation of every string once; the counters below differ only in the test
    ''' they pass.
    ''' </summary>
    Private Function CountWhere(ByVal Test As Func(Of XmlStoreTranslation, Boolean)) As Integer
        Dim n As Integer = 0
        For Each sid As XmlStoreStringID In mStringIDs.Values
            For Each t As XmlStoreTranslation In sid.Translations.Values
                If Test(t) Then n += 1
            Next
        Next
        Return n
    End Function

    Private Function CountForId(ByVal Id As Integer) As Integer Implements ITranslationStore.CountForId
        Dim sid As XmlStoreStringID = Nothing
        ' 0 for an unknown ID.
        Return If(mStringIDs.TryGetValue(Id, sid), sid.Translations.Count, 0)
    End Function

    Private Function CountForLang(ByVal IetfTag As String) As Integer Implements ITranslationStore.CountForLang
        ' The tag is compared without case, like the keys of the translation dictionaries.
        Return CountWhere(Function(t) String.Equals(t.mIetfTag, IetfTag, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Function CountForNotLang(ByVal IetfTag As String) As Integer Implements ITranslationStore.CountForNotLang
        Return CountWhere(Function(t) Not String.Equals(t.mIetfTag, IetfTag, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Function CountForStatus(ByVal Status As ITranslation.enumTranslationStatus) As Integer Implements ITranslationStore.CountForStatus
        Return CountWhere(Function(t) t.mStatus = Status)
    End Function

    Private Function CountForStatusAndNotLang(ByVal Status As ITranslation.enumTranslationStatus, ByVal IetfTag As String) As Integer Implements ITranslationStore.CountForStatusAndNotLang
        ' Example: counting tsOriginalText outside "en-US" skips every en-US text, whatever its
        ' status.
        Return CountWhere(Function(t) t.mStatus = Status AndAlso Not String.Equals(t.mIetfTag, IetfTag, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Function TranslationForIDAndLang(ByVal Id As Integer, ByVal IetfTag As String) As ITranslation Implements ITranslationStore.TranslationForIDAndLang
        Dim sid As XmlStoreStringID = Nothing
        Dim t As XmlStoreTranslation = Nothing
        ' Guarded because Dictionary.TryGetValue throws on a Nothing key. The result is Nothing
        ' for an unknown ID or language.
        If mStringIDs.TryGetValue(Id, sid) AndAlso IetfTag IsNot Nothing Then sid.Translations.TryGetValue(IetfTag, t)
        Return t
    End Function

    Private Function TranslationsForID(ByVal Id As Integer) As ICollection(Of ITranslation) Implements ITranslationStore.TranslationsForID
        ' A new list on each call; changing it does not change the store.
        Return New List(Of ITranslation)(TranslationsMapForID(Id).Values)
    End Function

    ''' <summary>IDs are kept in ascending order, so both sort modes give that order.</summary>
    Private Function TranslationsForLang(ByVal IetfTag As String, Optional ByVal Sort As ITranslationStore.SortTranslations = ITranslationStore.SortTranslations.stNone) As ICollection(Of ITranslation) Implements ITranslationStore.TranslationsForLang
        Return New List(Of ITranslation)(TranslationsMapForLang(IetfTag).Values)
    End Function

    Private Function TranslationsMapForID(ByVal Id As Integer) As Dictionary(Of String, ITranslation) Implements ITranslationStore.TranslationsMapForID
        ' The default comparer is case-sensitive, unlike the translation dictionaries, so keys
        ' keep the stored tag spelling.
        Dim Result As New Dictionary(Of String, ITranslation)
        Dim sid As XmlStoreStringID = Nothing
        If mStringIDs.TryGetValue(Id, sid) Then
            For Each t As XmlStoreTranslation In sid.Translations.Values
                Result.Add(t.mIetfTag, t)
            Next
        End If
        Return Result
    End Function

    Private Function TranslationsMapForLang(ByVal IetfTag As String) As Dictionary(Of Integer, ITranslation) Implements ITranslationStore.TranslationsMapForLang
        Dim Result As New Dictionary(Of Integer, ITranslation)
        Dim t As XmlStoreTranslation = Nothing
        For Each sid As XmlStoreStringID In mStringIDs.Values
            ' Entries are added in ascending ID order from the sorted store.
            If sid.Translations.TryGetValue(IetfTag, t) Then Result.Add(sid.ID, t)
        Next
        Return Result
    End Function

#End Region

End Class

Friend Class XmlStoreLanguage
    Implements ILanguage

    ''' <summary>
    ''' Fixed after construction except the column number.
    ''' </summary>
    Private mIetfTag As String
    Private mLCID As Integer
    Private mName As String
    Private mColumnNumber As Integer

    Public Sub New(ByVal IetfTag As String, ByVal LCID As Integer, ByVal Name As String, ByVal ColumnNumber As Integer)
        mIetfTag = IetfTag
        mLCID = LCID
        mName = Name
        mColumnNumber = ColumnNumber
    End Sub

    Private ReadOnly Property IetfTag() As String Implements ILanguage.IetfTag
        Get
            Return mIetfTag
        End Get
    End Property

    Private ReadOnly Property LCID() As Integer Implements ILanguage.LCID
        Get
            Return mLCID
        End Get
    End Property

    Private ReadOnly Property Name() As String Implements ILanguage.Name
        Get
            Return mName
        End Get
    End Property

    Private Property ColumnNumber() As Integer Implements ILanguage.ColumnNumber
        Get
            Return mColumnNumber
        End Get
        Set(ByVal value As Integer)
            ' Set by the store's SetColumnNumber, which then calls Changed.
            mColumnNumber = value
        End Set
    End Property
End Class

''' <summary>A string ID with its translations keyed by IETF tag.</summary>
Friend Class XmlStoreStringID
    Implements IStringID

    ''' <summary>
    ''' Keyed by IETF tag, ignoring case, so "en-us" and "en-US" are one entry. The store adds,
    ''' removes and re-keys entries here directly.
    ''' </summary>
    Friend ReadOnly Translations As New Dictionary(Of String, XmlStoreTranslation)(StringComparer.OrdinalIgnoreCase)
    Private mID As Integer
    ''' <summary>
    ''' Friend so the store can set them directly. They never hold Nothing, because the constructor
    ''' and the store's setters store "" instead.
    ''' </summary>
    Friend mComment As String
    Friend mResourceName As String

    Public Sub New(ByVal ID As Integer, ByVal Comment As String, ByVal ResourceName As String)
        mID = ID
        mComment = If(Comment, "")
        mResourceName = If(ResourceName, "")
    End Sub

    Public ReadOnly Property ID() As Integer Implements IStringID.ID
        Get
            Return mID
        End Get
    End Property

    Private ReadOnly Property Comment() As String Implements IStringID.Comment
        Get
            Return mComment
        End Get
    End Property

    Private ReadOnly Property ResourceName() As String Implements IStringID.ResourceName
        Get
            Return mResourceName
        End Get
    End Property
End Class

''' <summary>
''' A translation of the XML store. ID and Text are public: Mono binds a list to the properties of
''' its items' class (the string table of frmSelectDifferentString), not of ITranslation.
''' </summary>
Friend Class XmlStoreTranslation
    Implements ITranslation

    ''' <summary>
    ''' The owning string ID; ID is read through it.
    ''' </summary>
    Private mStringID As XmlStoreStringID
    ''' <summary>
    ''' Changed in place by Transfer when a text moves to another language.
    ''' </summary>
    Friend mIetfTag As String
    Friend mText As String
    ''' <summary>
    ''' Written directly by AddTranslation and SetTranslationStatus.
    ''' </summary>
    Friend mStatus As ITranslation.enumTranslationStatus

    Public Sub New(ByVal StringID As XmlStoreStringID, ByVal IetfTag As String, ByVal Text As String, ByVal Status As ITranslation.enumTranslationStatus)
        mStringID = StringID
        mIetfTag = IetfTag
        mText = Text
        mStatus = Status
    End Sub

    Public ReadOnly Property ID() As Integer Implements ITranslation.ID
        Get
            ' Always the owning entry's ID, so it cannot differ from the key the text is stored
            ' under.
            Return mStringID.ID
        End Get
    End Property

    Private ReadOnly Property IetfTag() As String Implements ITranslation.IetfTag
        Get
            Return mIetfTag
        End Get
    End Property

    Private ReadOnly Property Status() As ITranslation.enumTranslationStatus Implements ITranslation.Status
        Get
            Return mStatus
        End Get
    End Property

    Public ReadOnly Property Text() As String Implements ITranslation.Text
        Get
            Return mText
        End Get
    End Property
End Class
