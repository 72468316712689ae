' Wraps a remote SOAP translation service as a client object. Each service operation gets a
' blocking method that sends its arguments through Invoke and casts the first returned part, plus
' two ...Async overloads that start the same call through InvokeAsync and later raise a matching
' ...Completed event. The async path runs from the ...Async overload, through a per-operation
' SendOrPostCallback field filled on first use, to a private On...OperationCompleted handler that
' wraps the base class's InvokeCompletedEventArgs in event args for that operation. The endpoint
' is read from application settings at construction. The Url and UseDefaultCredentials properties
' share a flag, so default credentials switched on automatically for a localhost endpoint are
' switched off again when the URL moves elsewhere, unless a caller set them deliberately.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace com.microsofttranslator.apiv2
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members, and DesignerCategory("code")
    ''' makes the IDE open the class as code rather than in a designer. The binding name ties the
    ''' class to the service binding whose operations the methods below call; each method's SOAP
    ''' attribute supplies the action and namespaces for its request.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BasicHttpBinding_LanguageService", [Namespace]:="http://tempuri.org/")>  _
    Public Class SoapService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached completion delegate for AddTranslationAsync. It stays Nothing until the first
        ''' async call, which points it at OnAddTranslationOperationCompleted, so later calls reuse
        ''' one delegate instead of creating a new one each time.
        ''' </summary>
        Private AddTranslationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BreakSentencesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DetectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DetectArrayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAppIdTokenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLanguageNamesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLanguagesForSpeakOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLanguagesForTranslateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTranslationsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TranslateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddTranslationArrayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTranslationsArrayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SpeakOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is the last of fourteen such delegate fields, one per operation. Each is filled
        ''' lazily by its own ...Async overload and is otherwise only handed to InvokeAsync.
        ''' </summary>
        Private TranslateArrayOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' While False, default credentials are treated as an automatic choice that the Url setter
        ''' may undo. It becomes True once a caller assigns UseDefaultCredentials, or when the
        ''' constructor finds a non-local endpoint.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Sets the endpoint first and only then decides credentials. The local test needs the
        ''' final URL, so the order matters.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The value goes through the shadowed Url setter below, not straight to the base
            ' class. A settings value that is not an absolute URI makes the Uri parsing in
            ' IsLocalFileSystemWebService throw, so construction fails.
            Me.Url = Global.MultiLang.My.MySettings.Default.MultiLang_com_microsofttranslator_apiv2_SoapService
            ' For a localhost endpoint on port 1024 or above, default credentials are switched on.
            ' For any other endpoint the base class's setting is left as it is, and the choice is
            ' only marked final.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must follow the line above. Assigning UseDefaultCredentials through the
                ' shadowed property sets the flag to True, and resetting it here marks the value
                ' as automatic so a later non-local Url can undo it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting endpoint marks the credential choice as settled, so later
                ' Url changes never touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing endpoints can undo automatically enabled default
        ''' credentials. Reading passes straight through to the base value.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The test reads MyBase.Url before the assignment below, so it compares the old
                ' endpoint with the new one. Example: moving from localhost port 8080 to a remote
                ' host on port 80, with the flag still False, switches default credentials off.
                ' Moving from localhost 8080 to localhost 9090 leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly rather than Me.UseDefaultCredentials, so
                    ' the flag stays False and the value remains automatic. A later move back to
                    ' localhost does not switch it on again, because only the constructor does
                    ' that.
                    MyBase.UseDefaultCredentials = false
                End If
                ' A malformed value has already thrown during the check above, so the base Url is
                ' changed only for a value that parsed, or when the check short-circuited earlier.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to record that a caller chose the value. After any
        ''' assignment through here, the Url setter leaves default credentials alone for the life of
        ''' the object.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised when an AddTranslationAsync call ends. The operation returns nothing, so its args
        ''' carry only the error, the cancel flag and the user state.
        ''' </summary>
        Public Event AddTranslationCompleted As AddTranslationCompletedEventHandler
        
        ''' <summary>
        ''' This and the following events, unlike AddTranslationCompleted and
        ''' AddTranslationArrayCompleted, use operation-specific args types that receive the
        ''' response parts.
        ''' </summary>
        Public Event BreakSentencesCompleted As BreakSentencesCompletedEventHandler
        
        Public Event DetectCompleted As DetectCompletedEventHandler
        
        Public Event DetectArrayCompleted As DetectArrayCompletedEventHandler
        
        Public Event GetAppIdTokenCompleted As GetAppIdTokenCompletedEventHandler
        
        Public Event GetLanguageNamesCompleted As GetLanguageNamesCompletedEventHandler
        
        Public Event GetLanguagesForSpeakCompleted As GetLanguagesForSpeakCompletedEventHandler
        
        Public Event GetLanguagesForTranslateCompleted As GetLanguagesForTranslateCompletedEventHandler
        
        Public Event GetTranslationsCompleted As GetTranslationsCompletedEventHandler
        
        Public Event TranslateCompleted As TranslateCompletedEventHandler
        
        Public Event AddTranslationArrayCompleted As AddTranslationArrayCompletedEventHandler
        
        Public Event GetTranslationsArrayCompleted As GetTranslationsArrayCompletedEventHandler
        
        Public Event SpeakCompleted As SpeakCompletedEventHandler
        
        Public Event TranslateArrayCompleted As TranslateArrayCompletedEventHandler
        
        ''' <summary>
        ''' The first argument is the SOAPAction value sent with the request. Literal use with the
        ''' wrapped style means the parameters become child elements of one element named after the
        ''' operation, in the request namespace. IsNullable:=true makes a Nothing string go out as
        ''' an explicit nil element instead of being left out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/AddTranslation", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AddTranslation(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal originalText As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal translatedText As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal from As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal [to] As String, ByVal rating As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal ratingSpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal contentType As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal category As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal user As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal uri As String)
            ' Invoke maps the array to the method's parameters by position, so it must keep the
            ' declared order. ratingSpecified travels in the array but is XmlIgnore, so it only
            ' decides whether rating is written. For example, rating 4 with ratingSpecified False
            ' sends no rating element. The Invoke result is discarded because the operation has no
            ' return value.
            Me.Invoke("AddTranslation", New Object() {appId, originalText, translatedText, from, [to], rating, ratingSpecified, contentType, category, user, uri})
        End Sub
        
        ''' <summary>
        ''' Shorter overload that passes Nothing as the user state. Handlers then cannot tell this
        ''' call apart from other calls started the same way, and CancelAsync has no distinct state
        ''' with which to target it.
        ''' </summary>
        Public Overloads Sub AddTranslationAsync(ByVal appId As String, ByVal originalText As String, ByVal translatedText As String, ByVal from As String, ByVal [to] As String, ByVal rating As Integer, ByVal ratingSpecified As Boolean, ByVal contentType As String, ByVal category As String, ByVal user As String, ByVal uri As String)
            Me.AddTranslationAsync(appId, originalText, translatedText, from, [to], rating, ratingSpecified, contentType, category, user, uri, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once. InvokeAsync sends the request in the background and, when the request
        ''' ends, posts the cached callback through the synchronization context captured at this
        ''' call. In a UI application the event is therefore raised on the thread that started the
        ''' call.
        ''' </summary>
        Public Overloads Sub AddTranslationAsync(ByVal appId As String, ByVal originalText As String, ByVal translatedText As String, ByVal from As String, ByVal [to] As String, ByVal rating As Integer, ByVal ratingSpecified As Boolean, ByVal contentType As String, ByVal category As String, ByVal user As String, ByVal uri As String, ByVal userState As Object)
            ' Lazy fill of the shared delegate. Two threads racing here would at worst each assign
            ' an equivalent delegate.
            If (Me.AddTranslationOperationCompleted Is Nothing) Then
                Me.AddTranslationOperationCompleted = AddressOf Me.OnAddTranslationOperationCompleted
            End If
            Me.InvokeAsync("AddTranslation", New Object() {appId, originalText, translatedText, from, [to], rating, ratingSpecified, contentType, category, user, uri}, Me.AddTranslationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The event's hidden backing field AddTranslationCompletedEvent is tested first, so
        ''' nothing is cast or allocated when no handler is attached. A failed request reaches
        ''' handlers as a non-Nothing Error in the args rather than as a thrown exception.
        ''' </summary>
        Private Sub OnAddTranslationOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddTranslationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddTranslationCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply is a nullable array of integers whose items sit in the serialization-arrays
        ''' namespace. A nil reply element deserializes to Nothing, so callers should test for
        ''' Nothing before reading Length.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/BreakSentences", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BreakSentences(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal text As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal language As String) As <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)> Integer()
            ' Invoke returns the unwrapped response parts. Only one part is declared, so index 0
            ' is the whole return value, and a SOAP fault from the service is thrown here as an
            ' exception instead.
            Dim results() As Object = Me.Invoke("BreakSentences", New Object() {appId, text, language})
            Return CType(results(0),Integer())
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as user state, the same as the other short overloads.
        ''' </summary>
        Public Overloads Sub BreakSentencesAsync(ByVal appId As String, ByVal text As String, ByVal language As String)
            Me.BreakSentencesAsync(appId, text, language, Nothing)
        End Sub
        
        ''' <summary>
        ''' The one cached delegate serves every BreakSentencesAsync call. Several calls may be in
        ''' flight at once, and they are told apart only by the userState each was started with.
        ''' </summary>
        Public Overloads Sub BreakSentencesAsync(ByVal appId As String, ByVal text As String, ByVal language As String, ByVal userState As Object)
            If (Me.BreakSentencesOperationCompleted Is Nothing) Then
                Me.BreakSentencesOperationCompleted = AddressOf Me.OnBreakSentencesOperationCompleted
            End If
            Me.InvokeAsync("BreakSentences", New Object() {appId, text, language}, Me.BreakSentencesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Unlike the AddTranslation handler, this passes invokeArgs.Results on to
        ''' BreakSentencesCompletedEventArgs, so the returned data reaches handlers only through
        ''' that type.
        ''' </summary>
        Private Sub OnBreakSentencesOperationCompleted(ByVal arg As Object)
            If (Not (Me.BreakSentencesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BreakSentencesCompleted(Me, New BreakSentencesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-text counterpart of DetectArray. Both appId and text may be Nothing and are then
        ''' sent as nil elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/Detect", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Detect(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal text As String) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
            Dim results() As Object = Me.Invoke("Detect", New Object() {appId, text})
            ' The cast to String cannot fail for a nil reply, which simply yields Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DetectAsync(ByVal appId As String, ByVal text As String)
            Me.DetectAsync(appId, text, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument array mirrors the synchronous Detect call. InvokeAsync looks up the Detect
        ''' method by name, so its serializer attributes also govern this background request.
        ''' </summary>
        Public Overloads Sub DetectAsync(ByVal appId As String, ByVal text As String, ByVal userState As Object)
            If (Me.DetectOperationCompleted Is Nothing) Then
                Me.DetectOperationCompleted = AddressOf Me.OnDetectOperationCompleted
            End If
            Me.InvokeAsync("Detect", New Object() {appId, text}, Me.DetectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The cast works because InvokeAsync is what supplies arg here. Calling this handler with
        ''' any other object would throw InvalidCastException.
        ''' </summary>
        Private Sub OnDetectOperationCompleted(ByVal arg As Object)
            If (Not (Me.DetectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DetectCompleted(Me, New DetectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends all texts in one request, with each item written in the serialization-arrays
        ''' namespace. A Nothing texts array is sent as a nil element rather than as an empty list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/DetectArray", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DetectArray(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> ByVal texts() As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> String()
            Dim results() As Object = Me.Invoke("DetectArray", New Object() {appId, texts})
            ' The reply is cast to a string array as a whole. Nothing here checks that it has one
            ' entry per input text.
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub DetectArrayAsync(ByVal appId As String, ByVal texts() As String)
            Me.DetectArrayAsync(appId, texts, Nothing)
        End Sub
        
        ''' <summary>
        ''' Callers reusing one non-Nothing userState for overlapping DetectArrayAsync calls lose
        ''' the ability to tell the completions apart in the handler.
        ''' </summary>
        Public Overloads Sub DetectArrayAsync(ByVal appId As String, ByVal texts() As String, ByVal userState As Object)
            If (Me.DetectArrayOperationCompleted Is Nothing) Then
                Me.DetectArrayOperationCompleted = AddressOf Me.OnDetectArrayOperationCompleted
            End If
            Me.InvokeAsync("DetectArray", New Object() {appId, texts}, Me.DetectArrayOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The same null test and cast as the other handlers. Only the args type,
        ''' DetectArrayCompletedEventArgs, differs.
        ''' </summary>
        Private Sub OnDetectArrayOperationCompleted(ByVal arg As Object)
            If (Not (Me.DetectArrayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DetectArrayCompleted(Me, New DetectArrayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Each of the three Integer parameters has a paired XmlIgnore flag, and only values whose
        ''' flag is True are written. For example, expireSeconds 600 with expireSecondsSpecified
        ''' False sends no expiry element, and the same Integer with the flag True sends it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/GetAppIdToken", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAppIdToken(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, ByVal minRatingRead As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal minRatingReadSpecified As Boolean, ByVal maxRatingWrite As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal maxRatingWriteSpecified As Boolean, ByVal expireSeconds As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal expireSecondsSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
            ' The flags must stay directly after their values in this array, because Invoke pairs
            ' entries with parameters by position.
            Dim results() As Object = Me.Invoke("GetAppIdToken", New Object() {appId, minRatingRead, minRatingReadSpecified, maxRatingWrite, maxRatingWriteSpecified, expireSeconds, expireSecondsSpecified})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetAppIdTokenAsync(ByVal appId As String, ByVal minRatingRead As Integer, ByVal minRatingReadSpecified As Boolean, ByVal maxRatingWrite As Integer, ByVal maxRatingWriteSpecified As Boolean, ByVal expireSeconds As Integer, ByVal expireSecondsSpecified As Boolean)
            Me.GetAppIdTokenAsync(appId, minRatingRead, minRatingReadSpecified, maxRatingWrite, maxRatingWriteSpecified, expireSeconds, expireSecondsSpecified, Nothing)
        End Sub
        
        ''' <summary>
        ''' Carries the same seven values as the synchronous call plus userState, which the base
        ''' class returns unchanged in the completion args.
        ''' </summary>
        Public Overloads Sub GetAppIdTokenAsync(ByVal appId As String, ByVal minRatingRead As Integer, ByVal minRatingReadSpecified As Boolean, ByVal maxRatingWrite As Integer, ByVal maxRatingWriteSpecified As Boolean, ByVal expireSeconds As Integer, ByVal expireSecondsSpecified As Boolean, ByVal userState As Object)
            If (Me.GetAppIdTokenOperationCompleted Is Nothing) Then
                Me.GetAppIdTokenOperationCompleted = AddressOf Me.OnGetAppIdTokenOperationCompleted
            End If
            Me.InvokeAsync("GetAppIdToken", New Object() {appId, minRatingRead, minRatingReadSpecified, maxRatingWrite, maxRatingWriteSpecified, expireSeconds, expireSecondsSpecified}, Me.GetAppIdTokenOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The token string reaches handlers only through GetAppIdTokenCompletedEventArgs, which is
        ''' built from the raw Results array.
        ''' </summary>
        Private Sub OnGetAppIdTokenOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAppIdTokenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAppIdTokenCompleted(Me, New GetAppIdTokenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes locale and languageCodes through unchanged. Nothing here checks that the returned
        ''' array has one name per code, so callers that pair the two arrays by index should compare
        ''' their lengths first.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/GetLanguageNames", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLanguageNames(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal locale As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> ByVal languageCodes() As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> String()
            Dim results() As Object = Me.Invoke("GetLanguageNames", New Object() {appId, locale, languageCodes})
            ' A nil reply gives Nothing rather than an empty array.
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub GetLanguageNamesAsync(ByVal appId As String, ByVal locale As String, ByVal languageCodes() As String)
            Me.GetLanguageNamesAsync(appId, locale, languageCodes, Nothing)
        End Sub
        
        ''' <summary>
        ''' The codes array is placed in the argument array by reference. Changing it before the
        ''' request is serialized on the background path could alter what is sent.
        ''' </summary>
        Public Overloads Sub GetLanguageNamesAsync(ByVal appId As String, ByVal locale As String, ByVal languageCodes() As String, ByVal userState As Object)
            If (Me.GetLanguageNamesOperationCompleted Is Nothing) Then
                Me.GetLanguageNamesOperationCompleted = AddressOf Me.OnGetLanguageNamesOperationCompleted
            End If
            Me.InvokeAsync("GetLanguageNames", New Object() {appId, locale, languageCodes}, Me.GetLanguageNamesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetLanguageNamesCompleted even when the call failed. Handlers must check Error
        ''' before reading any result.
        ''' </summary>
        Private Sub OnGetLanguageNamesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLanguageNamesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLanguageNamesCompleted(Me, New GetLanguageNamesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only appId. The reply is a nullable string array cast straight from the first
        ''' response part.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/GetLanguagesForSpeak", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLanguagesForSpeak(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String) As <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays"), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)> String()
            Dim results() As Object = Me.Invoke("GetLanguagesForSpeak", New Object() {appId})
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub GetLanguagesForSpeakAsync(ByVal appId As String)
            Me.GetLanguagesForSpeakAsync(appId, Nothing)
        End Sub
        
        ''' <summary>
        ''' With only appId to send, the argument array has a single element. The order rule still
        ''' applies if parameters are added.
        ''' </summary>
        Public Overloads Sub GetLanguagesForSpeakAsync(ByVal appId As String, ByVal userState As Object)
            If (Me.GetLanguagesForSpeakOperationCompleted Is Nothing) Then
                Me.GetLanguagesForSpeakOperationCompleted = AddressOf Me.OnGetLanguagesForSpeakOperationCompleted
            End If
            Me.InvokeAsync("GetLanguagesForSpeak", New Object() {appId}, Me.GetLanguagesForSpeakOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Follows the common handler shape, with GetLanguagesForSpeakCompletedEventArgs as the
        ''' wrapper type.
        ''' </summary>
        Private Sub OnGetLanguagesForSpeakOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLanguagesForSpeakCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLanguagesForSpeakCompleted(Me, New GetLanguagesForSpeakCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as GetLanguagesForSpeak, with a different SOAP action. The two differ
        ''' only in the attribute strings and the cast target.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/GetLanguagesForTranslate", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLanguagesForTranslate(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> String()
            Dim results() As Object = Me.Invoke("GetLanguagesForTranslate", New Object() {appId})
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub GetLanguagesForTranslateAsync(ByVal appId As String)
            Me.GetLanguagesForTranslateAsync(appId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses GetLanguagesForTranslateOperationCompleted across calls once it has been set.
        ''' </summary>
        Public Overloads Sub GetLanguagesForTranslateAsync(ByVal appId As String, ByVal userState As Object)
            If (Me.GetLanguagesForTranslateOperationCompleted Is Nothing) Then
                Me.GetLanguagesForTranslateOperationCompleted = AddressOf Me.OnGetLanguagesForTranslateOperationCompleted
            End If
            Me.InvokeAsync("GetLanguagesForTranslate", New Object() {appId}, Me.GetLanguagesForTranslateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLanguagesForTranslateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLanguagesForTranslateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLanguagesForTranslateCompleted(Me, New GetLanguagesForTranslateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' maxTranslations is written only when maxTranslationsSpecified is True. options is a
        ''' TranslateOptions object that may be Nothing and is then sent as nil. The reply is a
        ''' single GetTranslationsResponse object, not an array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/GetTranslations", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTranslations(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal text As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal from As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal [to] As String, ByVal maxTranslations As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal maxTranslationsSpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal options As TranslateOptions) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> GetTranslationsResponse
            Dim results() As Object = Me.Invoke("GetTranslations", New Object() {appId, text, from, [to], maxTranslations, maxTranslationsSpecified, options})
            ' A nil reply element yields Nothing from this cast, so callers should test the result
            ' before reading its members.
            Return CType(results(0),GetTranslationsResponse)
        End Function
        
        Public Overloads Sub GetTranslationsAsync(ByVal appId As String, ByVal text As String, ByVal from As String, ByVal [to] As String, ByVal maxTranslations As Integer, ByVal maxTranslationsSpecified As Boolean, ByVal options As TranslateOptions)
            Me.GetTranslationsAsync(appId, text, from, [to], maxTranslations, maxTranslationsSpecified, options, Nothing)
        End Sub
        
        ''' <summary>
        ''' The TranslateOptions instance is passed by reference into the argument array, so it
        ''' should not be modified while the call is pending.
        ''' </summary>
        Public Overloads Sub GetTranslationsAsync(ByVal appId As String, ByVal text As String, ByVal from As String, ByVal [to] As String, ByVal maxTranslations As Integer, ByVal maxTranslationsSpecified As Boolean, ByVal options As TranslateOptions, ByVal userState As Object)
            If (Me.GetTranslationsOperationCompleted Is Nothing) Then
                Me.GetTranslationsOperationCompleted = AddressOf Me.OnGetTranslationsOperationCompleted
            End If
            Me.InvokeAsync("GetTranslations", New Object() {appId, text, from, [to], maxTranslations, maxTranslationsSpecified, options}, Me.GetTranslationsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTranslationsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTranslationsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTranslationsCompleted(Me, New GetTranslationsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' All six parameters are strings. Any of them may be Nothing, which is sent as a nil
        ''' element, so no argument is checked on the client side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/Translate", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Translate(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal text As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal from As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal [to] As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal contentType As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal category As String) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
            Dim results() As Object = Me.Invoke("Translate", New Object() {appId, text, from, [to], contentType, category})
            ' Returns the first response part as a string. A service fault is thrown from Invoke
            ' before this line is reached.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TranslateAsync(ByVal appId As String, ByVal text As String, ByVal from As String, ByVal [to] As String, ByVal contentType As String, ByVal category As String)
            Me.TranslateAsync(appId, text, from, [to], contentType, category, Nothing)
        End Sub
        
        ''' <summary>
        ''' Matches the six-string order of Translate; swapping from and [to] here would still
        ''' compile, because every parameter is a String.
        ''' </summary>
        Public Overloads Sub TranslateAsync(ByVal appId As String, ByVal text As String, ByVal from As String, ByVal [to] As String, ByVal contentType As String, ByVal category As String, ByVal userState As Object)
            If (Me.TranslateOperationCompleted Is Nothing) Then
                Me.TranslateOperationCompleted = AddressOf Me.OnTranslateOperationCompleted
            End If
            Me.InvokeAsync("Translate", New Object() {appId, text, from, [to], contentType, category}, Me.TranslateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' TranslateCompletedEventArgs receives the raw Results array along with the error, cancel
        ''' flag and user state.
        ''' </summary>
        Private Sub OnTranslateOperationCompleted(ByVal arg As Object)
            If (Not (Me.TranslateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TranslateCompleted(Me, New TranslateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Translation items use the data-contract namespace, whereas plain strings elsewhere use
        ''' the arrays namespace. Changing either namespace changes the XML the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/AddTranslationArray", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AddTranslationArray(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2")> ByVal translations() As Translation, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal from As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal [to] As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal options As TranslateOptions)
            ' Like AddTranslation, this operation has no return part, so the object array from
            ' Invoke is ignored.
            Me.Invoke("AddTranslationArray", New Object() {appId, translations, from, [to], options})
        End Sub
        
        Public Overloads Sub AddTranslationArrayAsync(ByVal appId As String, ByVal translations() As Translation, ByVal from As String, ByVal [to] As String, ByVal options As TranslateOptions)
            Me.AddTranslationArrayAsync(appId, translations, from, [to], options, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion is reported with the plain AsyncCompletedEventArgs type, because there is no
        ''' result to carry.
        ''' </summary>
        Public Overloads Sub AddTranslationArrayAsync(ByVal appId As String, ByVal translations() As Translation, ByVal from As String, ByVal [to] As String, ByVal options As TranslateOptions, ByVal userState As Object)
            If (Me.AddTranslationArrayOperationCompleted Is Nothing) Then
                Me.AddTranslationArrayOperationCompleted = AddressOf Me.OnAddTranslationArrayOperationCompleted
            End If
            Me.InvokeAsync("AddTranslationArray", New Object() {appId, translations, from, [to], options}, Me.AddTranslationArrayOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Uses System.ComponentModel.AsyncCompletedEventArgs directly, like the AddTranslation
        ''' handler.
        ''' </summary>
        Private Sub OnAddTranslationArrayOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddTranslationArrayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddTranslationArrayCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a batch of texts with a single maxTranslations value and flag for the whole batch.
        ''' It returns an array of GetTranslationsResponse objects in the data-contract namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/GetTranslationsArray", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTranslationsArray(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> ByVal texts() As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal from As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal [to] As String, ByVal maxTranslations As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal maxTranslationsSpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal options As TranslateOptions) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2")> GetTranslationsResponse()
            Dim results() As Object = Me.Invoke("GetTranslationsArray", New Object() {appId, texts, from, [to], maxTranslations, maxTranslationsSpecified, options})
            ' The whole array is cast at once. A nil reply yields Nothing rather than an empty
            ' array.
            Return CType(results(0),GetTranslationsResponse())
        End Function
        
        Public Overloads Sub GetTranslationsArrayAsync(ByVal appId As String, ByVal texts() As String, ByVal from As String, ByVal [to] As String, ByVal maxTranslations As Integer, ByVal maxTranslationsSpecified As Boolean, ByVal options As TranslateOptions)
            Me.GetTranslationsArrayAsync(appId, texts, from, [to], maxTranslations, maxTranslationsSpecified, options, Nothing)
        End Sub
        
        ''' <summary>
        ''' Seven request values plus userState. The Specified flag still controls whether
        ''' maxTranslations is written on this asynchronous path.
        ''' </summary>
        Public Overloads Sub GetTranslationsArrayAsync(ByVal appId As String, ByVal texts() As String, ByVal from As String, ByVal [to] As String, ByVal maxTranslations As Integer, ByVal maxTranslationsSpecified As Boolean, ByVal options As TranslateOptions, ByVal userState As Object)
            If (Me.GetTranslationsArrayOperationCompleted Is Nothing) Then
                Me.GetTranslationsArrayOperationCompleted = AddressOf Me.OnGetTranslationsArrayOperationCompleted
            End If
            Me.InvokeAsync("GetTranslationsArray", New Object() {appId, texts, from, [to], maxTranslations, maxTranslationsSpecified, options}, Me.GetTranslationsArrayOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The array result reaches handlers through GetTranslationsArrayCompletedEventArgs only.
        ''' </summary>
        Private Sub OnGetTranslationsArrayOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTranslationsArrayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTranslationsArrayCompleted(Me, New GetTranslationsArrayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five nullable string parameters, one string reply. format and options are passed as
        ''' plain text with no checking here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/Speak", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Speak(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal text As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal language As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal format As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal options As String) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
            Dim results() As Object = Me.Invoke("Speak", New Object() {appId, text, language, format, options})
            ' The string is returned as received, and a nil reply element gives Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SpeakAsync(ByVal appId As String, ByVal text As String, ByVal language As String, ByVal format As String, ByVal options As String)
            Me.SpeakAsync(appId, text, language, format, options, Nothing)
        End Sub
        
        ''' <summary>
        ''' Forwards the five strings in the same order as Speak, plus the caller's userState.
        ''' </summary>
        Public Overloads Sub SpeakAsync(ByVal appId As String, ByVal text As String, ByVal language As String, ByVal format As String, ByVal options As String, ByVal userState As Object)
            If (Me.SpeakOperationCompleted Is Nothing) Then
                Me.SpeakOperationCompleted = AddressOf Me.OnSpeakOperationCompleted
            End If
            Me.InvokeAsync("Speak", New Object() {appId, text, language, format, options}, Me.SpeakOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds SpeakCompletedEventArgs only when a handler is attached.
        ''' </summary>
        Private Sub OnSpeakOperationCompleted(ByVal arg As Object)
            If (Not (Me.SpeakCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SpeakCompleted(Me, New SpeakCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends texts with the arrays namespace and receives TranslateArrayResponse items in the
        ''' data-contract namespace. These are the same two namespaces used by GetTranslationsArray.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://api.microsofttranslator.com/V2/LanguageService/TranslateArray", RequestNamespace:="http://api.microsofttranslator.com/V2", ResponseNamespace:="http://api.microsofttranslator.com/V2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TranslateArray(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal appId As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> ByVal texts() As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal from As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal [to] As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal options As TranslateOptions) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2")> TranslateArrayResponse()
            Dim results() As Object = Me.Invoke("TranslateArray", New Object() {appId, texts, from, [to], options})
            ' Casts the first response part to a TranslateArrayResponse array. Nothing here checks
            ' that it has one entry per input text.
            Return CType(results(0),TranslateArrayResponse())
        End Function
        
        Public Overloads Sub TranslateArrayAsync(ByVal appId As String, ByVal texts() As String, ByVal from As String, ByVal [to] As String, ByVal options As TranslateOptions)
            Me.TranslateArrayAsync(appId, texts, from, [to], options, Nothing)
        End Sub
        
        ''' <summary>
        ''' The last of the asynchronous starters. It follows the same lazy-delegate and InvokeAsync
        ''' pattern as the others.
        ''' </summary>
        Public Overloads Sub TranslateArrayAsync(ByVal appId As String, ByVal texts() As String, ByVal from As String, ByVal [to] As String, ByVal options As TranslateOptions, ByVal userState As Object)
            If (Me.TranslateArrayOperationCompleted Is Nothing) Then
                Me.TranslateArrayOperationCompleted = AddressOf Me.OnTranslateArrayOperationCompleted
            End If
            Me.InvokeAsync("TranslateArray", New Object() {appId, texts, from, [to], options}, Me.TranslateArrayOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completes the pattern for TranslateArray, wrapping Results in
        ''' TranslateArrayCompletedEventArgs.
        ''' </summary>
        Private Sub OnTranslateArrayOperationCompleted(ByVal arg As Object)
            If (Not (Me.TranslateArrayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TranslateArrayCompleted(Me, New TranslateArrayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method only to forward to it. The base class cancels the pending call
        ''' started with this same userState, and that call's Completed event then reports Cancelled
        ''' as True.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Counts an address as local only when its host name is localhost, in any letter case, and
        ''' its port is 1024 or above. Nothing returns False before any parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed string. A
            ' bad settings value or Url assignment therefore fails here, before the base Url is
            ' changed.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' When the string gives no port, Uri supplies the scheme's default port, 80 for http
            ' and 443 for https, so a plain localhost URL returns False. Only the host name is
            ' compared, so a numeric loopback address also returns False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    
End Namespace
