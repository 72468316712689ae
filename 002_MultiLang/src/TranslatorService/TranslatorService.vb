Option Strict Off
Option Explicit On


Namespace TranslatorService
    
    ''' <summary>
    ''' WCF contract of the translation web service (the operations the add-in calls). The
    ''' namespace and the action strings are the wire contract and must match the service exactly;
    ''' the messages are SOAP 1.1 document/literal, as BasicHttpBinding sends them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://api.microsofttranslator.com/V2", ConfigurationName:="TranslatorService.LanguageService")>  _
    Public Interface LanguageService
        
        ''' <summary>
        ''' The result arrives as an array of string elements in the serialization arrays
        ''' namespace.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://api.microsofttranslator.com/V2/LanguageService/GetLanguagesForTranslate", ReplyAction:="http://api.microsofttranslator.com/V2/LanguageService/GetLanguagesForTranslateResponse")>  _
        Function GetLanguagesForTranslate(ByVal appId As String) As String()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://api.microsofttranslator.com/V2/LanguageService/Translate", ReplyAction:="http://api.microsofttranslator.com/V2/LanguageService/TranslateResponse")>  _
        Function Translate(ByVal appId As String, ByVal text As String, ByVal from As String, ByVal [to] As String, ByVal contentType As String, ByVal category As String) As String
    End Interface
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Interface LanguageServiceChannel
        Inherits TranslatorService.LanguageService, System.ServiceModel.IClientChannel
    End Interface
    
    ''' <summary>
    ''' Client of the translation web service. The channel opens on the first call; InnerChannel
    ''' gives it to an OperationContextScope, so a caller can add HTTP headers such as the
    ''' Authorization bearer token to the calls made inside that scope.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Partial Public Class LanguageServiceClient
        Inherits System.ServiceModel.ClientBase(Of TranslatorService.LanguageService)
        Implements TranslatorService.LanguageService
        
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function GetLanguagesForTranslate(ByVal appId As String) As String() Implements TranslatorService.LanguageService.GetLanguagesForTranslate
            Return MyBase.Channel.GetLanguagesForTranslate(appId)
        End Function
        
        Public Function Translate(ByVal appId As String, ByVal text As String, ByVal from As String, ByVal [to] As String, ByVal contentType As String, ByVal category As String) As String Implements TranslatorService.LanguageService.Translate
            Return MyBase.Channel.Translate(appId, text, from, [to], contentType, category)
        End Function
    End Class
End Namespace
