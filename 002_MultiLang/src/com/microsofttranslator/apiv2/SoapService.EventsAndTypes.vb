Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization


Namespace com.microsofttranslator.apiv2
    
    ' Companions of SoapService: the Completed delegates and event arguments of its Async calls,
    ' and the data types of the service description. Their names, namespaces and element order
    ' are the wire contract.

    Public Delegate Sub AddTranslationCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    ''' <summary>
    ''' Each delegate below that has its own event argument class receives the call's result through
    ''' that class's typed Result. The AddTranslation delegates use plain AsyncCompletedEventArgs
    ''' because those calls return nothing.
    ''' </summary>
    Public Delegate Sub BreakSentencesCompletedEventHandler(ByVal sender As Object, ByVal e As BreakSentencesCompletedEventArgs)
    Public Delegate Sub DetectCompletedEventHandler(ByVal sender As Object, ByVal e As DetectCompletedEventArgs)
    Public Delegate Sub DetectArrayCompletedEventHandler(ByVal sender As Object, ByVal e As DetectArrayCompletedEventArgs)
    Public Delegate Sub GetAppIdTokenCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppIdTokenCompletedEventArgs)
    Public Delegate Sub GetLanguageNamesCompletedEventHandler(ByVal sender As Object, ByVal e As GetLanguageNamesCompletedEventArgs)
    Public Delegate Sub GetLanguagesForSpeakCompletedEventHandler(ByVal sender As Object, ByVal e As GetLanguagesForSpeakCompletedEventArgs)
    Public Delegate Sub GetLanguagesForTranslateCompletedEventHandler(ByVal sender As Object, ByVal e As GetLanguagesForTranslateCompletedEventArgs)
    Public Delegate Sub GetTranslationsCompletedEventHandler(ByVal sender As Object, ByVal e As GetTranslationsCompletedEventArgs)
    Public Delegate Sub TranslateCompletedEventHandler(ByVal sender As Object, ByVal e As TranslateCompletedEventArgs)
    ''' <summary>
    ''' As with AddTranslation, the handler sees only Error, Cancelled and UserState.
    ''' </summary>
    Public Delegate Sub AddTranslationArrayCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub GetTranslationsArrayCompletedEventHandler(ByVal sender As Object, ByVal e As GetTranslationsArrayCompletedEventArgs)
    ''' <summary>
    ''' Speak delivers its result as a String.
    ''' </summary>
    Public Delegate Sub SpeakCompletedEventHandler(ByVal sender As Object, ByVal e As SpeakCompletedEventArgs)
    Public Delegate Sub TranslateArrayCompletedEventHandler(ByVal sender As Object, ByVal e As TranslateArrayCompletedEventArgs)

    ''' <summary>
    ''' Result throws the call's error, or InvalidOperationException when it was cancelled.
    ''' </summary>
    Partial Public Class BreakSentencesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' The values returned by the call; Result reads element 0, the single return value.
        ''' </summary>
        Private results() As Object
        ''' <summary>
        ''' The exception and cancel flag go to AsyncCompletedEventArgs, which Result checks before
        ''' reading the array. Friend, so only this assembly creates these arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As Integer()
            Get
                ' A failed call throws here, its error wrapped in TargetInvocationException, so
                ' the cast below runs only after success.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict off the conversion is checked at run time: an element of
                ' another type throws InvalidCastException, and Nothing comes back as Nothing.
                Return CType(Me.results(0),Integer())
            End Get
        End Property
    End Class

    Partial Public Class DetectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Same layout as the other argument classes: the single return value sits in element 0.
        ''' </summary>
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                ' Error and Cancelled are checked before the value is handed out.
                Me.RaiseExceptionIfNecessary
                ' The String the Detect call returned.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    Partial Public Class DetectArrayCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Element 0 holds the String array the call returned.
        ''' </summary>
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String()
            Get
                ' A failed or cancelled call throws here instead of returning an array.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class

    Partial Public Class GetAppIdTokenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                ' Reading Result of a failed call throws, so a handler should test Error or
                ' Cancelled first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    Partial Public Class GetLanguageNamesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' The array is returned as it is, not copied.
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class

    Partial Public Class GetLanguagesForSpeakCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Filled by the asynchronous call with its single return value.
        ''' </summary>
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class

    Partial Public Class GetLanguagesForTranslateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String()
            Get
                ' Throws for a failed or cancelled call, as in the other argument classes.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class

    Partial Public Class GetTranslationsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' The response object with From, State and Translations, declared below.
        ''' </summary>
        Public ReadOnly Property Result() As GetTranslationsResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),GetTranslationsResponse)
            End Get
        End Property
    End Class

    Partial Public Class TranslateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The String the Translate call returned.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    Partial Public Class GetTranslationsArrayCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' An array with one GetTranslationsResponse per element.
        ''' </summary>
        Public ReadOnly Property Result() As GetTranslationsResponse()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),GetTranslationsResponse())
            End Get
        End Property
    End Class

    Partial Public Class SpeakCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Speak's result comes back as a String.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    Partial Public Class TranslateArrayCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' An array of TranslateArrayResponse, declared below.
        ''' </summary>
        Public ReadOnly Property Result() As TranslateArrayResponse()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),TranslateArrayResponse())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Data types: members in the service's (alphabetical) element order; strings are nillable.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2")>  _
    Partial Public Class TranslateOptions
        ''' <summary>
        ''' IsNullable makes XmlSerializer write a nil element for a Nothing string instead of
        ''' leaving the element out, so every option element appears in the request.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property Category() As String
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property ContentType() As String
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property ReservedFlags() As String
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property State() As String
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property Uri() As String
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property User() As String
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2")>  _
    Partial Public Class GetTranslationsResponse
        ''' <summary>
        ''' From and State are strings, written as nil elements when they are Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property From() As String
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property State() As String
        ''' <summary>
        ''' The matches are wrapped in one Translations element; a Nothing array is written as nil
        ''' rather than left out.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)> _
        Public Property Translations() As TranslationMatch()
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2")>  _
    Partial Public Class TranslationMatch
        ''' <summary>
        ''' Integer members have no IsNullable and are always serialized, as 0 when unset.
        ''' </summary>
        Public Property Count() As Integer
        ''' <summary>
        ''' The brackets let the Visual Basic keyword Error serve as a name; the element is still
        ''' called Error.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property [Error]() As String
        ''' <summary>
        ''' Always serialized, like Count.
        ''' </summary>
        Public Property MatchDegree() As Integer
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property MatchedOriginalText() As String
        ''' <summary>
        ''' Always serialized, like the other integers of this type.
        ''' </summary>
        Public Property Rating() As Integer
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property TranslatedText() As String
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2")>  _
    Partial Public Class Translation
        ''' <summary>
        ''' Strings of this type are written as nil elements when they are Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property OriginalText() As String
        ''' <summary>
        ''' Rating and Sequence are integers and are always serialized.
        ''' </summary>
        Public Property Rating() As Integer
        Public Property Sequence() As Integer
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property TranslatedText() As String
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2")>  _
    Partial Public Class TranslateArrayResponse
        ''' <summary>
        ''' Bracketed because Error is a keyword; the element name is unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property [Error]() As String
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property From() As String
        ''' <summary>
        ''' The items of this array belong to the namespace named in XmlArrayItem, not to the type's
        ''' own namespace, while the wrapping element stays in the type's namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> _
        Public Property OriginalTextSentenceLengths() As Integer()
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property State() As String
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
        Public Property TranslatedText() As String
        ''' <summary>
        ''' Items use the same item namespace as OriginalTextSentenceLengths.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> _
        Public Property TranslatedTextSentenceLengths() As Integer()
    End Class

End Namespace
