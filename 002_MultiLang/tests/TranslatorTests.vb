Imports System.Globalization
Imports System.IO
Imports MultiLang
Imports TranslatorServer

''' <summary>
''' Online translation through the add-in's clients (token, WCF SOAP client, Google API) against
''' the translator stand-in (stubs/TranslatorServer) on a free loopback port.
''' </summary>
Public Class TranslatorTests
    Implements IDisposable

    ''' <summary>
    ''' The server is started in the constructor on a port that StandInServer.FreePort picks, and it
    ''' uses glossary.txt from the output folder.
    ''' </summary>
    Private ReadOnly mServer As New StandInServer(StandInServer.FreePort(), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "glossary.txt"))
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "mltrans" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' MySettings.Default is shared by the whole process, so the URIs written here are also seen by
    ''' the add-in's clients.
    ''' </summary>
    Private ReadOnly mSettings As Global.MultiLang.My.MySettings = Global.MultiLang.My.MySettings.Default
    Private ReadOnly mIDs As New List(Of Integer)
    Private mGerman As MyCultureInfo

    Public Sub New()
        mServer.Start()
        mSettings("MicrosoftTranslatorTokenUri") = mServer.TokenUri
        mSettings("MicrosoftTranslatorSoapUri") = mServer.SoapUri
        mSettings("GoogleTranslateBaseUri") = mServer.GoogleBaseUri
        ' MTAccess is cleared so each test begins without a value from an earlier test.
        MTAccess = Nothing
        Directory.CreateDirectory(mDir)
        If modGlobal.AddInSettings Is Nothing Then modGlobal.AddInSettings = New clsAddInSettings(17)
        modGlobal.AddInSettings.DefaultProjectStorage = enumProjectStorage.SingleXML
        modGlobal.AddInSettings.GoogleApiKey = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mServer.Dispose()
        MTAccess = Nothing
        MTStatus = enumMtStatus.mtNotInitialised
        GTStatus = enumMtStatus.mtNotInitialised
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>A project with en-US as original language, de-DE (mGerman) and original texts (mIDs).</summary>
    Private Function OpenProject(ByVal ParamArray Texts As String()) As clsProject
        ' The project file path lies in the temporary folder, so the SingleXML store is written
        ' there. A second clsProject on the same path reopens that store.
        Dim p As New clsProject(New FakeProject(Path.Combine(mDir, "WindowsApp1.vbproj")))
        p.OpenDataStore()
        p.ProjectInfo.SetStringAttribute("OriginalLanguageIetfTag", "en-US")
        ' InitAttributes must return OK; any other result means the project was not set up.
        Assert.Equal(System.Windows.Forms.DialogResult.OK, p.InitAttributes(False, True, False))
        mGerman = New MyCultureInfo(CultureInfo.GetCultureInfo("de-DE"))
        p.Languages.AddToPdb(mGerman, p.TranslationStore)
        For Each Text As String In Texts
            ' Each text gets a new string ID, and mIDs grows in step. With "Hello {0}" and "Save",
            ' mIDs(0) is the first text and mIDs(1) the second.
            mIDs.Add(p.GetNewStringIDValue(Nothing))
            p.StoreText(mIDs(mIDs.Count - 1), p.OriginalLanguage, Text, ITranslation.enumTranslationStatus.tsOriginalText)
        Next
        Return p
    End Function

    <Fact>
    Public Sub MicrosoftTranslatorFillsOnlyMissingTexts()
        ' The status is set directly, so the available languages come from the test call instead
        ' of the add-in's start.
        MTIetfTags = TestMicrosoftTranslator()
        MTStatus = enumMtStatus.mtAvailable
        Dim p As clsProject = OpenProject("Hello {0}", "Save")
        p.OriginalLanguage.InitMicrosoftTranslatorSupport()
        mGerman.InitMicrosoftTranslatorSupport()
        Assert.Equal("de", mGerman.MicrosoftTranslatorIetfTag)
        ' The second text already has a German edit, so only the first is missing.
        p.StoreText(mIDs(1), mGerman, "Sichern", ITranslation.enumTranslationStatus.tsEdited)

        Dim Steps As Integer = 0
        Dim LimitReached As Boolean
        ' One ID lacks German, so the result is 1. Steps counts 2, one for each of the two IDs
        ' with the one language, so the call steps through every ID even when it skips an existing
        ' translation. LimitReached comes back by reference.
        Assert.Equal(1, TranslateMissingTexts(p, enumOnlineTranslator.otMicrosoft, New List(Of MyCultureInfo) From {mGerman}, mIDs, Sub() Steps += 1, LimitReached))

        Dim Hello As ITranslation = p.TranslationStore.TranslationForIDAndLang(mIDs(0), "de-DE")
        Assert.Equal("Hallo {0}", Hello.Text)
        Assert.Equal(ITranslation.enumTranslationStatus.tsOnlineTranslation, Hello.Status)
        Assert.Equal("Sichern", p.TranslationStore.TranslationForIDAndLang(mIDs(1), "de-DE").Text)
        Assert.Equal(2, Steps)
        Assert.False(LimitReached)
        p.CloseDatabase()
    End Sub

    <Fact>
    Public Sub GoogleTranslatorKeepsFormatSpecifiers()
        GTLanguages = TestGoogleTranslator()
        GTStatus = enumMtStatus.mtAvailable
        Dim p As clsProject = OpenProject("Total: %d items", "Good morning")
        p.OriginalLanguage.InitGoogleTranslatorSupport()
        mGerman.InitGoogleTranslatorSupport()

        Dim Steps As Integer = 0
        Assert.Equal(2, TranslateMissingTexts(p, enumOnlineTranslator.otGoogle, New List(Of MyCultureInfo) From {mGerman}, mIDs, Sub() Steps += 1, False))

        ' The translation keeps %d unchanged.
        Assert.Equal("Summe: %d Einträge", p.TranslationStore.TranslationForIDAndLang(mIDs(0), "de-DE").Text)
        ' No glossary entry: the stand-in marks the text.
        Assert.Equal("[de] Good morning", p.TranslationStore.TranslationForIDAndLang(mIDs(1), "de-DE").Text)
        p.CloseDatabase()
    End Sub

    <Fact>
    Public Sub ReopenedProjectLanguagesKnowTheirTranslatorSupport()
        MTIetfTags = TestMicrosoftTranslator()
        MTStatus = enumMtStatus.mtAvailable
        OpenProject("Hello").CloseDatabase()

        ' A new clsProject is opened on the same project file. It reads the store written by the
        ' first project and never calls InitMicrosoftTranslatorSupport.
        Dim p As New clsProject(New FakeProject(Path.Combine(mDir, "WindowsApp1.vbproj")))
        p.OpenDataStore()
        Assert.True(p.Languages.GetByIetfTag("de-DE").MicrosoftTranslatorSupport)
        Assert.Equal("de", p.Languages.GetByIetfTag("de-DE").MicrosoftTranslatorIetfTag)
        p.CloseDatabase()
    End Sub

    <Fact>
    Public Sub RefusedCredentialsAndUnreachableServiceGiveTheirStatus()
        MTAccess = New AdmAuthentication("", "")
        ' Record.Exception returns what TestMicrosoftTranslator throws, and the status is computed
        ' from that exception.
        Assert.Equal(enumMtStatus.mtAccessDenied, OnlineTranslationErrorStatus(Record.Exception(Sub() TestMicrosoftTranslator())))

        MTAccess = Nothing
        ' The SOAP URI points at a second free port where no server was started, so the call
        ' cannot connect.
        mSettings("MicrosoftTranslatorSoapUri") = String.Format("http://127.0.0.1:{0}/V2/soap.svc", StandInServer.FreePort())
        Assert.Equal(enumMtStatus.mtNoConnection, OnlineTranslationErrorStatus(Record.Exception(Sub() TestMicrosoftTranslator())))
    End Sub

End Class
