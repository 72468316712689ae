Option Explicit On


Module modOnlineTranslation

#Region "Translation Pre/Post-Processing"

    ' Hide any format specifiers so they aren't translated (% or { followed by any characters and a letter are assumed to be format specifiers)
    Private RegExPreProcess As New System.Text.RegularExpressions.Regex("(?<pre>\s*)(?<format>((['""]?%.*?[diufFeEgGxXoscpn%]['""]?)|(\\[abfnrtv])|({[0-9].*?}))+)(?<post>\s*)")

    ' Show any hidden format specifiers after translation
    Private RegExPostProcess_SB_SA As New System.Text.RegularExpressions.Regex("\s*<code class=""1"">(.*?)</code>\s*")
    Private RegExPostProcess_SB As New System.Text.RegularExpressions.Regex("\s*<code class=""2"">(.*?)</code>\s*")
    Private RegExPostProcess_SA As New System.Text.RegularExpressions.Regex("\s*<code class=""3"">(.*?)</code>\s*")
    Private RegExPostProcess_NS As New System.Text.RegularExpressions.Regex("\s*<code class=""4"">(.*?)</code>\s*")

    ' Final cleanup on translated string
    Private RegExCleanUp As New System.Text.RegularExpressions.Regex("</?code.*?>")

    ''' <summary>
    ''' Hidden specifiers are wrapped in &lt;code class="N"&gt; tags. N records the whitespace
    ''' around them: 1 both sides, 2 before only, 3 after only, 4 none.
    ''' </summary>
    Public Function PreProcessOnlineTranslation(ByVal MLProject As clsProject, ByVal OriginalString As String) As String

        Dim FixedString As String = OriginalString
        Dim Index As Integer
        Dim CurMatch As System.Text.RegularExpressions.Match

        ' Escape all special characters so they don't get translated and display different (managed code only - unmanaged automatically escapes strings when it saves RESX files)
        If MLProject.ManagedCode Then
            FixedString = modEscape.Escape(FixedString, MLProject.ProgrammingLanguage, False)
        End If

        Dim Matches = RegExPreProcess.Matches(FixedString)
        ' Walks the matches from last to first so that insertions never shift the indexes of
        ' matches still to be handled.
        For Index = Matches.Count - 1 To 0 Step -1
            CurMatch = Matches.Item(Index)

            ' Only whether whitespace exists is kept, not how much. "Total:  %d" comes back as
            ' "Total: %d".
            If CurMatch.Groups("pre").Length > 0 Then
                If CurMatch.Groups("post").Length > 0 Then
                    With CurMatch.Groups("format")
                        ' The closing tag goes in first so that .Index still points at the start
                        ' of the specifier when the opening tag is inserted.
                        FixedString = FixedString.Insert(.Index + .Length, "</code>")
                        FixedString = FixedString.Insert(.Index, "<code class=""1"">")
                    End With
                Else
                    With CurMatch.Groups("format")
                        FixedString = FixedString.Insert(.Index + .Length, "</code>")
                        FixedString = FixedString.Insert(.Index, "<code class=""2"">")
                    End With
                End If
            Else
                If CurMatch.Groups("post").Length > 0 Then
                    With CurMatch.Groups("format")
                        FixedString = FixedString.Insert(.Index + .Length, "</code>")
                        FixedString = FixedString.Insert(.Index, "<code class=""3"">")
                    End With
                Else
                    With CurMatch.Groups("format")
                        FixedString = FixedString.Insert(.Index + .Length, "</code>")
                        FixedString = FixedString.Insert(.Index, "<code class=""4"">")
                    End With
                End If
            End If
        Next

        Return FixedString

    End Function

    Public Function PostProcessOnlineTranslation(ByVal MLProject As clsProject, ByVal TranslatedString As String) As String

        Dim FixedString As String = TranslatedString

        ' Restore any format specifiers hidden for translation
        FixedString = RegExPostProcess_SB_SA.Replace(FixedString, " $1 ")
        FixedString = RegExPostProcess_SB.Replace(FixedString, " $1")
        FixedString = RegExPostProcess_SA.Replace(FixedString, "$1 ")
        FixedString = RegExPostProcess_NS.Replace(FixedString, "$1")

        ' Handle oddball characters that shouldn't be in there
        FixedString = RegExCleanUp.Replace(FixedString, "")

        ' Unescape strings that were escaped (managed code only - unmanaged automatically escapes strings when it saves RESX files)
        If MLProject.ManagedCode Then
            ' Unescaping runs after all tags are gone, so the text matches what was produced
            ' before escaping in PreProcessOnlineTranslation.
            FixedString = modEscape.UnEscape(FixedString, MLProject.ProgrammingLanguage, False)
        End If

        Return FixedString

    End Function

#End Region

#Region "Translation services"

    ' The add-in's own Microsoft translator account; its values are not part of the source.
    Private Const MicrosoftTranslatorClientId As String = "YOUR_CLIENT_ID"
    Private Const MicrosoftTranslatorClientSecret As String = "YOUR_CLIENT_SECRET"

    ''' <summary>
    ''' Client of the Microsoft translator at the address of the setting MicrosoftTranslatorSoapUri:
    ''' transport security for https, none for a plain http address.
    ''' </summary>
    Friend Function MicrosoftTranslatorClient() As TranslatorService.LanguageServiceClient
        Dim epa As New ServiceModel.EndpointAddress(My.Settings.MicrosoftTranslatorSoapUri)
        Dim binding As New ServiceModel.BasicHttpBinding(If(epa.Uri.Scheme = Uri.UriSchemeHttps, ServiceModel.BasicHttpSecurityMode.Transport, ServiceModel.BasicHttpSecurityMode.None))
        Return New TranslatorService.LanguageServiceClient(binding, epa)
    End Function

    ''' <summary>
    ''' Makes one call of Client with the bearer token of MTAccess in the Authorization header
    ''' (MTAccess renews the token shortly before it expires).
    ''' </summary>
    Friend Function MicrosoftTranslatorCall(Of T)(ByVal Client As TranslatorService.LanguageServiceClient, ByVal Operation As Func(Of TranslatorService.LanguageServiceClient, T)) As T
        Dim token As AdmAccessToken = DirectCast(MTAccess.AccessToken, AdmAccessToken)
        Dim requestProperty As New ServiceModel.Channels.HttpRequestMessageProperty()
        requestProperty.Method = "POST"
        requestProperty.Headers.Add("Authorization", "Bearer " + token.access_token)
        Using newScope As New ServiceModel.OperationContextScope(Client.InnerChannel)
            ServiceModel.OperationContext.Current.OutgoingMessageProperties(ServiceModel.Channels.HttpRequestMessageProperty.Name) = requestProperty
            Return WithoutSynchronizationContext(Function() Operation(Client))
        End Using
    End Function

    ''' <summary>
    ''' Runs [Call] with no synchronization context. Mono's WCF client hands part of a call's work
    ''' to the calling thread's context; on the UI thread, which waits for the reply, a call could
    ''' hang for good.
    ''' </summary>
    Friend Function WithoutSynchronizationContext(Of T)(ByVal [Call] As Func(Of T)) As T
        Dim Context As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Try
            Return [Call]()
        Finally
            Threading.SynchronizationContext.SetSynchronizationContext(Context)
        End Try
    End Function

    ''' <summary>
    ''' Availability test of the Microsoft translator. MTAccess, the token source of every later
    ''' call, is created here on first use. Returns the language tags the service translates.
    ''' </summary>
    Friend Function TestMicrosoftTranslator() As String()
        If MTAccess Is Nothing Then MTAccess = New AdmAuthentication(MicrosoftTranslatorClientId, MicrosoftTranslatorClientSecret)
        Dim client As TranslatorService.LanguageServiceClient = MicrosoftTranslatorClient()
        Try
            Return MicrosoftTranslatorCall(client, Function(c) c.GetLanguagesForTranslate(""))
        Finally
            client.Abort()
        End Try
    End Function

    ''' <summary>
    ''' Google translator at the address of the setting GoogleTranslateBaseUri; ApiKey goes with
    ''' every request.
    ''' </summary>
    Friend Function GoogleTranslateService(ByVal ApiKey As String) As Google.Apis.Translate.v2.TranslateService
        Return New Google.Apis.Translate.v2.TranslateService(New Google.Apis.Services.BaseClientService.Initializer With {.ApiKey = ApiKey, .BaseUri = My.Settings.GoogleTranslateBaseUri})
    End Function

    ''' <summary>The user's Google API key, else the add-in's own.</summary>
    Friend Function GoogleApiKeyOrOwn() As String
        Return If(String.IsNullOrEmpty(AddInSettings.GoogleApiKey), "YOUR_GOOGLE_API_KEY", AddInSettings.GoogleApiKey)
    End Function

    ''' <summary>Availability test of the Google translator: the languages it translates.</summary>
    Friend Function TestGoogleTranslator() As IList(Of Google.Apis.Translate.v2.Data.LanguagesResource)
        Return GoogleTranslateService(GoogleApiKeyOrOwn()).Languages.List().Execute().Languages
    End Function

    ''' <summary>
    ''' Translates online the original text of each of IDs that has no text yet in one of Targets
    ''' and stores it with status tsOnlineTranslation; format specifiers are protected as in the
    ''' translation-memory dialog. Progress is called once per ID and language. Returns the number
    ''' of texts stored; stops with LimitReached when the store refuses one (unlicensed limit).
    ''' </summary>
    Friend Function TranslateMissingTexts(ByVal MLProject As clsProject, ByVal Translator As enumOnlineTranslator, ByVal Targets As List(Of MyCultureInfo), ByVal IDs As List(Of Integer), ByVal Progress As Action, ByRef LimitReached As Boolean) As Integer
        Dim IsMicrosoft As Boolean = Translator = enumOnlineTranslator.otMicrosoft
        Dim Store As ITranslationStore = MLProject.TranslationStore
        Dim Original As MyCultureInfo = MLProject.OriginalLanguage
        Dim Client As TranslatorService.LanguageServiceClient = Nothing
        Dim Service As Google.Apis.Translate.v2.TranslateService = Nothing
        Dim Count As Integer = 0
        LimitReached = False
        If IsMicrosoft Then Client = MicrosoftTranslatorClient() Else Service = GoogleTranslateService(GoogleApiKeyOrOwn())
        Try
            For Each Lang As MyCultureInfo In Targets
                Dim FromTag As String = If(IsMicrosoft, Original.MicrosoftTranslatorIetfTag, Original.GoogleTranslatorIetfTag)
                Dim ToTag As String = If(IsMicrosoft, Lang.MicrosoftTranslatorIetfTag, Lang.GoogleTranslatorIetfTag)
                For Each ID As Integer In IDs
                    Dim Existing As ITranslation = Store.TranslationForIDAndLang(ID, Lang.IetfTag)
                    Dim OriginalText As ITranslation = Store.TranslationForIDAndLang(ID, Original.IetfTag)
                    If (Existing Is Nothing OrElse String.IsNullOrEmpty(Existing.Text)) _
                       AndAlso OriginalText IsNot Nothing AndAlso Not String.IsNullOrEmpty(OriginalText.Text) Then

                        ' The translators cut & at the end of a text, so it is removed first.
                        Dim Text As String = PreProcessOnlineTranslation(MLProject, OriginalText.Text.Replace("&", ""))
                        If IsMicrosoft Then
                            Text = MicrosoftTranslatorCall(Client, Function(c) c.Translate("", Text, FromTag, ToTag, "text/plain", "general"))
                        Else
                            Dim l As Google.Apis.Translate.v2.TranslationsResource.ListRequest = Service.Translations.List(Text, ToTag)
                            l.Source = FromTag
                            l.Format = Google.Apis.Translate.v2.TranslationsResource.ListRequest.FormatEnum.Text
                            Text = l.Execute().Translations(0).TranslatedText
                        End If
                        Text = PostProcessOnlineTranslation(MLProject, Text)

                        If MLProject.StoreText(ID, Lang, Text, ITranslation.enumTranslationStatus.tsOnlineTranslation) = ITranslationStore.AddTranslationStatus.Cancelled Then
                            LimitReached = True
                            Return Count
                        End If
                        Count += 1
                    End If
                    Progress()
                Next
            Next
        Finally
            If Client IsNot Nothing Then Client.Abort()
        End Try
        Return Count
    End Function

    ''' <summary>
    ''' The translator status that a failed call tells: the service refused the credentials
    ''' (HTTP 400, 401 or 403), could not be reached, or failed otherwise.
    ''' </summary>
    Friend Function OnlineTranslationErrorStatus(ByVal Ex As Exception) As enumMtStatus
        Do While Ex IsNot Nothing
            Dim HttpStatus As Integer = 0
            If TypeOf Ex Is ServiceModel.Security.MessageSecurityException Then Return enumMtStatus.mtAccessDenied
            If TypeOf Ex Is ServiceModel.EndpointNotFoundException OrElse TypeOf Ex Is Net.Sockets.SocketException Then Return enumMtStatus.mtNoConnection
            If TypeOf Ex Is Google.GoogleApiException Then HttpStatus = DirectCast(Ex, Google.GoogleApiException).HttpStatusCode
            If TypeOf Ex Is Net.WebException Then
                Dim Response As Net.HttpWebResponse = TryCast(DirectCast(Ex, Net.WebException).Response, Net.HttpWebResponse)
                If Response Is Nothing Then Return enumMtStatus.mtNoConnection
                HttpStatus = Response.StatusCode
            End If
            If HttpStatus = 400 OrElse HttpStatus = 401 OrElse HttpStatus = 403 Then Return enumMtStatus.mtAccessDenied
            Ex = Ex.InnerException
        Loop
        Return enumMtStatus.mtError
    End Function

    ''' <summary>
    ''' Tells of a failed call of an online translator; Retry when the user wants it made again. The
    ''' Microsoft translator's dialog (frmProxy) also edits the proxy and can switch it off.
    ''' </summary>
    Friend Function AskRetryAfterTranslatorError(ByVal Translator As enumOnlineTranslator, ByVal Ex As Exception) As DialogResult
        If Translator = enumOnlineTranslator.otGoogle Then
            Return clsMessage.ShowMessage("Google translator: " & OnlineTranslationStatusText(OnlineTranslationErrorStatus(Ex)) & vbCrLf & Ex.Message,
                                          MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning)
        End If
        Using f As New frmProxy
            Dim Result As DialogResult = f.MicrosoftTranslatorError(Ex)
            Return If(AddInSettings.UseMicrosoftTranslator, Result, DialogResult.Ignore)
        End Using
    End Function

#End Region

End Module
