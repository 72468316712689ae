' Stand-in for the online translation services the add-in calls, which are shut down or out of
' reach here: the Microsoft OAuth2 token endpoint (form POST -> JSON token), the Microsoft
' Translator V2 SOAP service (Translate, GetLanguagesForTranslate; Bearer token required) and
' Google Translate API v2 (translations, languages; API key required), all on one loopback
' HttpListener. Texts are translated from glossary.txt (lang<TAB>source<TAB>target); a text
' without an entry comes back marked "[lang] text". Format specifiers and tags pass through.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Web
Imports System.Xml.Linq

Public Module Program

    ''' <summary>
    ''' TranslatorServer [--port N] [--glossary FILE]: serves until Enter is pressed (or, with no
    ''' console input, until the process is stopped).
    ''' </summary>
    Public Function Main(ByVal args As String()) As Integer
        Dim port As Integer = 8088
        Dim glossary As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "glossary.txt")
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--port" Then port = Integer.Parse(args(i + 1))
            If args(i) = "--glossary" Then glossary = args(i + 1)
        Next
        Using server As New StandInServer(port, glossary)
            server.Log = Console.Out
            server.Start()
            Console.WriteLine("Translator stand-in on {0}", server.BaseUrl)
            Console.WriteLine("  token:  {0}", server.TokenUri)
            Console.WriteLine("  SOAP:   {0}", server.SoapUri)
            Console.WriteLine("  Google: {0}", server.GoogleBaseUri)
            If Console.IsInputRedirected Then
                Thread.Sleep(Timeout.Infinite)
            Else
                Console.WriteLine("Press Enter to stop.")
                Console.ReadLine()
            End If
        End Using
        Return 0
    End Function

End Module

Public Class StandInServer
    Implements IDisposable

    Private Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const TranslatorNs As String = "http://api.microsofttranslator.com/V2"
    Private Const ArraysNs As String = "http://schemas.microsoft.com/2003/10/Serialization/Arrays"
    Private Const TokenMark As String = "standin."

    ' Tags, format specifiers ({0}, %s, %-5.2f, %%), escapes (\n) and entities are kept as they are.
    Private Shared ReadOnly Kept As New Regex("(<[^>]*>|\{[0-9][^}]*\}|%[-+ #0-9.]*[diufFeEgGxXoscpn%]|\\[abfnrtv]|&#?[a-zA-Z0-9]+;)")

    Private ReadOnly mListener As New HttpListener()
    Private ReadOnly mGlossary As New Dictionary(Of String, String)
    Private ReadOnly mLanguages As New SortedSet(Of String) From {"en"}

    Public ReadOnly Property Port As Integer
    Public Property Log As TextWriter

    Public Sub New(ByVal port As Integer, ByVal glossaryPath As String)
        Me.Port = port
        For Each line As String In File.ReadAllLines(glossaryPath, Encoding.UTF8)
            Dim f As String() = line.Split(ControlChars.Tab)
            If line.StartsWith("#") OrElse f.Length < 3 Then Continue For
            mLanguages.Add(f(0).ToLowerInvariant())
            mGlossary(f(0).ToLowerInvariant() & ControlChars.Tab & f(1)) = f(2)
        Next
        mListener.Prefixes.Add(BaseUrl)
    End Sub

    Public ReadOnly Property BaseUrl As String
        Get
            Return String.Format("http://127.0.0.1:{0}/", Port)
        End Get
    End Property
    Public ReadOnly Property TokenUri As String
        Get
            Return BaseUrl & "v2/OAuth2-13"
        End Get
    End Property
    Public ReadOnly Property SoapUri As String
        Get
            Return BaseUrl & "V2/soap.svc"
        End Get
    End Property
    Public ReadOnly Property GoogleBaseUri As String
        Get
            Return BaseUrl & "language/translate/"
        End Get
    End Property

    ''' <summary>A loopback port that is free at the moment of the call.</summary>
    Public Shared Function FreePort() As Integer
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim p As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    Public Sub Start()
        mListener.Start()
        Dim t As New Thread(AddressOf Listen) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mListener.IsListening Then mListener.Stop()
        mListener.Close()
    End Sub

    Private Sub Listen()
        Do While mListener.IsListening
            Try
                Dim ctx As HttpListenerContext = mListener.GetContext()
                ThreadPool.QueueUserWorkItem(Sub(o) Handle(ctx))
            Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                Exit Do
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' The glossary translation of Text into Lang (or its neutral language). Without a whole-text
    ''' entry, each text run between protected parts is looked up; if any run is unknown, the
    ''' result starts with "[lang] ".
    ''' </summary>
    Public Function Translate(ByVal text As String, ByVal lang As String) As String
        If String.IsNullOrEmpty(text) Then Return text
        Dim whole As String = Lookup(lang, text)
        If whole IsNot Nothing Then Return whole
        Dim parts As String() = Kept.Split(text)
        Dim missing As Boolean = False
        For i As Integer = 0 To parts.Length - 1 Step 2
            Dim core As String = parts(i).Trim()
            If Not core.Any(AddressOf Char.IsLetter) Then Continue For
            Dim t As String = Lookup(lang, core)
            If t Is Nothing Then
                missing = True
            Else
                Dim lead As Integer = parts(i).IndexOf(core, StringComparison.Ordinal)
                parts(i) = parts(i).Substring(0, lead) & t & parts(i).Substring(lead + core.Length)
            End If
        Next
        Return If(missing, "[" & lang & "] ", "") & String.Concat(parts)
    End Function

    Private Function Lookup(ByVal lang As String, ByVal source As String) As String
        Dim l As String = If(lang, "").ToLowerInvariant()
        Dim result As String = Nothing
        If mGlossary.TryGetValue(l & ControlChars.Tab & source, result) Then Return result
        If l.Contains("-") AndAlso mGlossary.TryGetValue(l.Split("-"c)(0) & ControlChars.Tab & source, result) Then Return result
        Return Nothing
    End Function

    Private Function Supported(ByVal lang As String) As Boolean
        Dim l As String = If(lang, "").ToLowerInvariant()
        Return mLanguages.Contains(l) OrElse mLanguages.Contains(l.Split("-"c)(0))
    End Function

    Private Sub Handle(ByVal ctx As HttpListenerContext)
        Dim status As Integer = 200
        Try
            Dim req As HttpListenerRequest = ctx.Request
            Dim body As String = ""
            If req.HasEntityBody Then
                Using r As New StreamReader(req.InputStream, Encoding.UTF8)
                    body = r.ReadToEnd()
                End Using
            End If
            Dim path As String = req.Url.AbsolutePath.TrimEnd("/"c).ToLowerInvariant()
            Select Case path
                Case "/v2/oauth2-13"
                    status = Token(ctx, body)
                Case "/v2/soap.svc"
                    status = Soap(ctx, body)
                Case "/language/translate/v2", "/language/translate/v2/languages"
                    Dim p As NameValueCollection = HttpUtility.ParseQueryString(req.Url.Query, Encoding.UTF8)
                    If req.HttpMethod = "POST" AndAlso If(req.ContentType, "").StartsWith("application/x-www-form-urlencoded") Then
                        p.Add(HttpUtility.ParseQueryString(body, Encoding.UTF8))
                    End If
                    status = Google(ctx, p, path.EndsWith("/languages"))
                Case Else
                    status = 404
                    Reply(ctx, status, "text/plain", "Not found: " & req.Url.AbsolutePath)
            End Select
        Catch ex As Exception
            status = 500
            Try
                Reply(ctx, status, "text/plain", ex.ToString())
            Catch
            End Try
        End Try
        If Log IsNot Nothing Then
            SyncLock Log
                Log.WriteLine("{0} {1} -> {2}", ctx.Request.HttpMethod, ctx.Request.Url.PathAndQuery, status)
            End SyncLock
        End If
    End Sub

    Private Shared Sub Reply(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal contentType As String, ByVal text As String)
        Dim bytes As Byte() = New UTF8Encoding(False).GetBytes(text)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = contentType & "; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.OutputStream.Close()
    End Sub

    ''' <summary>OAuth2 client_credentials grant, answered with a token valid for 600 seconds.</summary>
    Private Function Token(ByVal ctx As HttpListenerContext, ByVal body As String) As Integer
        Dim form As NameValueCollection = HttpUtility.ParseQueryString(body, Encoding.UTF8)
        ' Any non-empty client_id and client_secret are accepted, whereas the Microsoft token
        ' endpoint checks them against a registered account.
        If ctx.Request.HttpMethod <> "POST" OrElse form("grant_type") <> "client_credentials" _
           OrElse String.IsNullOrEmpty(form("client_id")) OrElse String.IsNullOrEmpty(form("client_secret")) Then
            Reply(ctx, 400, "application/json", "{""error"":""invalid_client"",""error_description"":""ACS50012: Authentication failed.""}")
            Return 400
        End If
        ' Tokens carry the stand-in's mark, so a token stays good when the stand-in is restarted.
        Dim tok As String = TokenMark & Guid.NewGuid().ToString("N")
        Reply(ctx, 200, "application/json", String.Format(
              "{{""token_type"":""http://schemas.xmlsoap.org/ws/2009/11/swt-token-profile-1.0"",""access_token"":""{0}"",""expires_in"":""600"",""scope"":""{1}""}}",
              tok, Json(If(form("scope"), ""))))
        Return 200
    End Function

    ''' <summary>
    ''' SOAP 1.1 document/literal as the WCF and ASMX clients send it. The token comes in the
    ''' Authorization header ("Bearer x") or, for the older client, as appId "Bearer x".
    ''' </summary>
    Private Function Soap(ByVal ctx As HttpListenerContext, ByVal body As String) As Integer
        Dim op As XElement = XDocument.Parse(body).Root.Element(XName.Get("Body", SoapNs)).Elements().First()
        Dim arg = Function(n As String) CStr(op.Element(XName.Get(n, TranslatorNs)))
        Dim auth As String = If(ctx.Request.Headers("Authorization"), arg("appId"))
        ' Only the prefix is checked, so any token carrying the mark is accepted and the
        ' expires_in sent with it is never enforced, whereas the Microsoft service refuses expired
        ' or unknown tokens.
        Dim known As Boolean = auth IsNot Nothing AndAlso auth.StartsWith("Bearer " & TokenMark)
        If Not known Then
            Reply(ctx, 401, "text/plain", "Invalid or missing access token")
            Return 401
        End If
        Dim result As XElement
        Select Case op.Name.LocalName
            Case "Translate"
                ' The from argument is never read, so the glossary is looked up by target language
                ' alone, whereas the Microsoft service translates from the given source language.
                result = New XElement(XName.Get("TranslateResult", TranslatorNs), Translate(arg("text"), arg("to")))
            Case "GetLanguagesForTranslate"
                result = New XElement(XName.Get("GetLanguagesForTranslateResult", TranslatorNs),
                                      New XAttribute(XNamespace.Xmlns + "a", ArraysNs),
                                      mLanguages.Select(Function(l) New XElement(XName.Get("string", ArraysNs), l)))
            Case Else
                Reply(ctx, 500, "text/xml", Envelope(New XElement(XName.Get("Fault", SoapNs),
                      New XElement("faultcode", "s:Client"), New XElement("faultstring", "Not served by the stand-in: " & op.Name.LocalName))).ToString())
                Return 500
        End Select
        Reply(ctx, 200, "text/xml", Envelope(New XElement(XName.Get(op.Name.LocalName & "Response", TranslatorNs), result)).ToString(SaveOptions.DisableFormatting))
        Return 200
    End Function

    Private Shared Function Envelope(ByVal content As XElement) As XElement
        Return New XElement(XName.Get("Envelope", SoapNs), New XAttribute(XNamespace.Xmlns + "s", SoapNs),
                            New XElement(XName.Get("Body", SoapNs), content))
    End Function

    ''' <summary>Google v2: translations (q repeated, target, source, format) and languages.</summary>
    Private Function Google(ByVal ctx As HttpListenerContext, ByVal p As NameValueCollection, ByVal languages As Boolean) As Integer
        ' Any non-empty key is accepted, whereas Google rejects keys it did not issue.
        If String.IsNullOrEmpty(p("key")) Then Return GoogleError(ctx, 403, "The request is missing a valid API key.")
        Dim sb As New StringBuilder("{""data"":{")
        If languages Then
            sb.Append("""languages"":[")
            ' The names are .NET English culture names whatever target is given, whereas Google
            ' gives the language names in the target language.
            sb.Append(String.Join(",", mLanguages.Select(Function(l) "{""language"":""" & l & """" &
                     If(String.IsNullOrEmpty(p("target")), "", ",""name"":""" & Json(System.Globalization.CultureInfo.GetCultureInfo(l).EnglishName) & """") & "}")))
        Else
            Dim q As String() = p.GetValues("q")
            If q Is Nothing OrElse String.IsNullOrEmpty(p("target")) Then Return GoogleError(ctx, 400, "Required parameter: " & If(q Is Nothing, "q", "target"))
            If Not Supported(p("target")) Then Return GoogleError(ctx, 400, "Bad language pair: " & p("source") & "|" & p("target"))
            sb.Append("""translations"":[")
            ' The format parameter is ignored, whereas Google treats html and text input
            ' differently, and without a source the detected language is always reported as en
            ' rather than being detected from the text.
            sb.Append(String.Join(",", q.Select(Function(t) "{""translatedText"":""" & Json(Translate(t, p("target"))) & """" &
                     If(String.IsNullOrEmpty(p("source")), ",""detectedSourceLanguage"":""en""", "") & "}")))
        End If
        sb.Append("]}}")
        Reply(ctx, 200, "application/json", sb.ToString())
        Return 200
    End Function

    Private Shared Function GoogleError(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal message As String) As Integer
        Reply(ctx, status, "application/json", String.Format(
              "{{""error"":{{""code"":{0},""message"":""{1}"",""errors"":[{{""message"":""{1}"",""domain"":""global"",""reason"":""{2}""}}]}}}}",
              status, Json(message), If(status = 403, "forbidden", "badRequest")))
        Return status
    End Function

    Private Shared Function Json(ByVal s As String) As String
        Dim sb As New StringBuilder()
        For Each c As Char In s
            Select Case c
                Case """"c, "\"c
                    sb.Append("\"c).Append(c)
                Case Is < " "c
                    sb.AppendFormat("\u{0:x4}", AscW(c))
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

End Class
