Imports System.Globalization
Imports System.IO
Imports MultiLang

''' <summary>
''' clsProject with its XML project store: open, store, close, open again; the unlicensed limit.
''' </summary>
Public Class ProjectTests
    Implements IDisposable

    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "mlproj" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' One fake for the whole test, so a reopened project reads the same store file in mDir.
    ''' </summary>
    Private ReadOnly mFake As New FakeProject(Path.Combine(mDir, "WindowsApp1.vbproj"))

    Public Sub New()
        Directory.CreateDirectory(mDir)
        ' Settings are made only if no earlier test set them; single XML storage puts the store
        ' next to the fake project file.
        If modGlobal.AddInSettings Is Nothing Then modGlobal.AddInSettings = New clsAddInSettings(17)
        modGlobal.AddInSettings.DefaultProjectStorage = enumProjectStorage.SingleXML
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>Opens the project as ProjectInit does, with en-US as original language.</summary>
    Private Function OpenProject() As clsProject
        Dim p As New clsProject(mFake)
        p.OpenDataStore()
        ' Only a new store needs the original language; a reopened store already has one.
        If p.OriginalIetfTag.Length = 0 Then p.ProjectInfo.SetStringAttribute("OriginalLanguageIetfTag", "en-US")
        ' InitAttributes must return OK with these arguments, or the project is not ready for the
        ' test.
        Assert.Equal(System.Windows.Forms.DialogResult.OK, p.InitAttributes(False, True, False))
        Return p
    End Function

    <Fact>
    Public Sub TranslationIsInTheStoreFileAndBackAfterReopening()
        Dim p As clsProject = OpenProject()
        Dim German As New MyCultureInfo(CultureInfo.GetCultureInfo("de-DE"))
        p.Languages.AddToPdb(German, p.TranslationStore)
        ' GetNewStringIDValue(Nothing) gives a fresh ID, stored first with the original text and
        ' then with German.
        Dim ID As Integer = p.GetNewStringIDValue(Nothing)
        p.StoreText(ID, p.OriginalLanguage, "Open file", ITranslation.enumTranslationStatus.tsOriginalText)
        Assert.Equal(ITranslationStore.AddTranslationStatus.Added, p.StoreText(ID, German, "Datei öffnen", ITranslation.enumTranslationStatus.tsEdited))
        ' Setting BulkUpdate to False on both stores is what puts the text into the store file
        ' before it is read.
        p.TranslationStore.BulkUpdate = False
        p.ProjectInfo.BulkUpdate = False
        ' The store file is the project's name with "_ml.xml", in the project's folder.
        Assert.Contains("Datei öffnen", File.ReadAllText(Path.Combine(mDir, "WindowsApp1_ml.xml")))
        p.CloseDatabase()

        Dim Reopened As clsProject = OpenProject()
        Assert.Equal(enumProjectStorage.SingleXML, Reopened.ProjectStorage)
        Assert.True(Reopened.IsOriginalLanguage("en-US"))
        Assert.True(Reopened.Languages.ExistsByIetfTag("de-DE"))
        ' The translation comes back from the file under the same ID and language.
        Assert.Equal("Datei öffnen", Reopened.TranslationStore.TranslationForIDAndLang(ID, "de-DE").Text)
        Reopened.CloseDatabase()
    End Sub

    <Fact>
    Public Sub StoreLanguageThatTheSystemLacksLeavesTheOthersOpen()
        Dim p As clsProject = OpenProject()
        ' A language added on a machine that knows it; this one has no culture for it.
        p.TranslationStore.AddLanguage("tlh", &H1000, "Klingon", p.TranslationStore.ProjectLanguages.Count)
        p.Languages.AddToPdb(New MyCultureInfo(CultureInfo.GetCultureInfo("de-DE")), p.TranslationStore)
        p.TranslationStore.BulkUpdate = False
        p.ProjectInfo.BulkUpdate = False
        p.CloseDatabase()

        Dim Reopened As clsProject = OpenProject()
        Assert.True(Reopened.Languages.ExistsByIetfTag("de-DE"))
        Assert.False(Reopened.Languages.ExistsByIetfTag("tlh"))
        Reopened.CloseDatabase()
    End Sub

    <Fact>
    Public Sub UnlicensedRunRefuses101stTranslationButNotOriginalsOrChanges()
        ' IsLicensed is a shared global; from here the project runs unlicensed.
        modLicenseCalc.IsLicensed = False
        Dim p As clsProject = OpenProject()
        Dim French As New MyCultureInfo(CultureInfo.GetCultureInfo("fr-FR"))
        p.Languages.AddToPdb(French, p.TranslationStore)
        ' Each ID gets its original text first, then a French translation; all 100 must be
        ' accepted.
        For i As Integer = 1 To 100
            Dim ID As Integer = p.GetNewStringIDValue(Nothing)
            p.StoreText(ID, p.OriginalLanguage, "Text " & i, ITranslation.enumTranslationStatus.tsOriginalText)
            Assert.Equal(ITranslationStore.AddTranslationStatus.Added, p.StoreText(ID, French, "Texte " & i, ITranslation.enumTranslationStatus.tsEdited))
        Next
        Dim Last As Integer = p.GetNewStringIDValue(Nothing)
        ' The 101st original text is still accepted.
        Assert.Equal(ITranslationStore.AddTranslationStatus.Added, p.StoreText(Last, p.OriginalLanguage, "Text 101", ITranslation.enumTranslationStatus.tsOriginalText))
        ' The 101st French translation is refused with Cancelled and not stored, as the next
        ' assert checks.
        Assert.Equal(ITranslationStore.AddTranslationStatus.Cancelled, p.StoreText(Last, French, "Texte 101", ITranslation.enumTranslationStatus.tsEdited))
        Assert.Null(p.TranslationStore.TranslationForIDAndLang(Last, "fr-FR"))
        ' Changing the existing translation of ID Last - 1 gives Replaced, not a new translation,
        ' so the limit does not refuse it.
        Assert.Equal(ITranslationStore.AddTranslationStatus.Replaced, p.StoreText(Last - 1, French, "Texte cent", ITranslation.enumTranslationStatus.tsEdited))
        p.CloseDatabase()
    End Sub

    <Fact>
    Public Sub NewTextOfAReadOnlyStoreGetsNoIdAndIsNotStored()
        Dim p As clsProject = OpenProject()
        p.StoreText(p.GetNewStringIDValue(Nothing), p.OriginalLanguage, "Open file", ITranslation.enumTranslationStatus.tsOriginalText)
        p.CloseDatabase()
        Dim StoreFile As String = Path.Combine(mDir, "WindowsApp1_ml.xml")
        ' The store is marked read-only; the Finally block makes it writable again so Dispose can
        ' delete the folder.
        File.SetAttributes(StoreFile, FileAttributes.ReadOnly)
        Try
            Dim Reopened As clsProject = OpenProject()
            Assert.True(Reopened.TranslationStore.IsReadOnly)
            ' -1 means no string ID was given to the new text.
            Assert.Equal(-1, modDbUtil.NewPropertyWithString(Reopened, "Form1", "Form1.Button1.Text", "Button1.Text", "Save file"))
            ' Nothing was stored under -1 either.
            Assert.Null(Reopened.TranslationStore.TranslationForIDAndLang(-1, "en-US"))
            Reopened.CloseDatabase()
        Finally
            File.SetAttributes(StoreFile, FileAttributes.Normal)
        End Try
    End Sub

End Class

''' <summary>
''' A VB project of an unsaved solution, with nothing but a name, a kind and a path.
''' </summary>
Public Class FakeProject
    Implements EnvDTE.Project

    Private ReadOnly mFullName As String

    Public Sub New(ByVal FullName As String)
        mFullName = FullName
    End Sub

    ''' <summary>
    ''' Writable and defaults to "WindowsApp1", the same base name as the store file the tests
    ''' expect.
    ''' </summary>
    Public Property Name As String = "WindowsApp1" Implements EnvDTE.Project.Name

    Public ReadOnly Property Kind As String Implements EnvDTE.Project.Kind
        Get
            Return "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}"
        End Get
    End Property

    Public ReadOnly Property FullName As String Implements EnvDTE.Project.FullName
        Get
            Return mFullName
        End Get
    End Property

    Public ReadOnly Property FileName As String Implements EnvDTE.Project.FileName
        Get
            Return mFullName
        End Get
    End Property

    ''' <summary>
    ''' UniqueName is only the file name, without its folder.
    ''' </summary>
    Public ReadOnly Property UniqueName As String Implements EnvDTE.Project.UniqueName
        Get
            Return Path.GetFileName(mFullName)
        End Get
    End Property

    ''' <summary>
    ''' These members are auto-properties that keep their default values, Nothing or False; nothing
    ''' in the fake sets them.
    ''' </summary>
    Public Property IsDirty As Boolean Implements EnvDTE.Project.IsDirty
    Public Property Saved As Boolean Implements EnvDTE.Project.Saved
    Public ReadOnly Property Collection As EnvDTE.Projects Implements EnvDTE.Project.Collection
    Public ReadOnly Property DTE As EnvDTE.DTE Implements EnvDTE.Project.DTE
    Public ReadOnly Property ProjectItems As EnvDTE.ProjectItems Implements EnvDTE.Project.ProjectItems
    Public ReadOnly Property Properties As EnvDTE.Properties Implements EnvDTE.Project.Properties
    Public ReadOnly Property [Object] As Object Implements EnvDTE.Project.Object
    Public ReadOnly Property ExtenderNames As Object Implements EnvDTE.Project.ExtenderNames
    Public ReadOnly Property ExtenderCATID As String Implements EnvDTE.Project.ExtenderCATID
    Public ReadOnly Property ConfigurationManager As EnvDTE.ConfigurationManager Implements EnvDTE.Project.ConfigurationManager
    Public ReadOnly Property Globals As EnvDTE.Globals Implements EnvDTE.Project.Globals
    Public ReadOnly Property ParentProjectItem As EnvDTE.ProjectItem Implements EnvDTE.Project.ParentProjectItem
    Public ReadOnly Property CodeModel As EnvDTE.CodeModel Implements EnvDTE.Project.CodeModel

    Public ReadOnly Property Extender(ByVal ExtenderName As String) As Object Implements EnvDTE.Project.Extender
        Get
            ' Every extender name gives Nothing.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' SaveAs, Save and Delete do nothing, so project code can call them without touching any file.
    ''' </summary>
    Public Sub SaveAs(ByVal NewFileName As String) Implements EnvDTE.Project.SaveAs
    End Sub

    Public Sub Save(Optional ByVal FileName As String = "") Implements EnvDTE.Project.Save
    End Sub

    Public Sub Delete() Implements EnvDTE.Project.Delete
    End Sub
End Class
