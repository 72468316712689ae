' Gets an OAuth access token using the client-credentials grant and caches it for reuse. The
' request body is built once in the constructor from URL-encoded credentials. The endpoint comes
' from the setting exposed by DatamarketAccessUri. AccessToken returns the cached token and calls
' GetAccessToken only when no token is held or the current one is about to expire. HttpPost sends
' a form-encoded POST and reads the JSON reply into AdmAccessToken through
' DataContractJsonSerializer.
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json
''' <summary>
''' Shape of the JSON token reply. Member names match the JSON keys, and expires_in arrives as text
''' holding seconds.
''' </summary>
<DataContract()> Public Class AdmAccessToken
    <DataMember()> Public Property access_token() As String
    <DataMember()> Public Property token_type() As String
    <DataMember()> Public Property expires_in() As String
    <DataMember()> Public Property scope() As String
End Class

Class AdmAuthentication
    ''' <summary>Token endpoint, from the setting MicrosoftTranslatorTokenUri.</summary>
    Public Shared ReadOnly Property DatamarketAccessUri As String
        Get
            Return My.Settings.MicrosoftTranslatorTokenUri
        End Get
    End Property
    Private mClientId As String
    Private mClientSecret As String
    Private mRequest As String
    Private mAccessToken As AdmAccessToken = Nothing
    ''' <summary>
    ''' The issue time is taken from the local clock when the reply arrives, not from the server.
    ''' </summary>
    Private mTokenIssued As Date = Nothing

    ''' <summary>
    ''' URL-encoding keeps an &amp; or = inside a credential from splitting the form fields.
    ''' </summary>
    Public Sub New(ByVal clientId As String, ByVal clientSecret As String)
        Me.mClientId = clientId
        Me.mClientSecret = clientSecret

        'If clientid or client secret has special characters, encode for sending request
        Me.mRequest = String.Format("grant_type=client_credentials&client_id={0}&client_secret={1}&scope=http://api.microsofttranslator.com", HttpUtility.UrlEncode(clientId),
                             HttpUtility.UrlEncode(clientSecret))

    End Sub

    Function GetAccessToken() As AdmAccessToken
        Return HttpPost(DatamarketAccessUri, Me.mRequest)
    End Function
    ''' <summary>
    ''' Example: with expires_in "600", a token 545 s old gives 545 + 60 = 605 &gt; 600, so a new
    ''' one is requested; at 500 s the sum is 560, so the cached token is reused. If the request
    ''' throws, the old token and issue time are kept.
    ''' </summary>
    Public ReadOnly Property AccessToken() As Object
        Get
            Dim RefreshToken As Boolean = False
            If Me.mAccessToken Is Nothing Then
                'No token yet, need to request one
                RefreshToken = True
            Else
                'Have a token... is it still valid?
                Dim TimeSpan As TimeSpan = Now.Subtract(Me.mTokenIssued)
                ' The 60-second margin renews the token before it can expire while a call is in
                ' flight.
                If TimeSpan.TotalSeconds + 60 > CDbl(Me.mAccessToken.expires_in) Then
                    'Getting close to having the token time out, so request a new one
                    RefreshToken = True
                End If
            End If

            If RefreshToken Then
                Me.mAccessToken = Me.GetAccessToken()
                Me.mTokenIssued = Now
            End If
            Return Me.mAccessToken
        End Get
    End Property
    ''' <summary>
    ''' The parameter shares its name with the shared property and hides it inside this method.
    ''' </summary>
    Private Function HttpPost(ByVal DatamarketAccessUri As String, ByVal requestDetails As String) As AdmAccessToken
        'Prepare OAuth request
        Dim webRequest As WebRequest = WebRequest.Create(DatamarketAccessUri)
        webRequest.ContentType = "application/x-www-form-urlencoded"
        webRequest.Method = "POST"
        ' ASCII is enough because the URL-encoded body holds only ASCII characters. ContentLength
        ' must be set before the request stream is opened.
        Dim bytes As Byte() = Encoding.ASCII.GetBytes(requestDetails)
        webRequest.ContentLength = bytes.Length
        Using outputStream As Stream = webRequest.GetRequestStream()
            outputStream.Write(bytes, 0, bytes.Length)
        End Using
        ' GetResponse throws WebException on an error status, so nothing is returned or cached.
        ' Disposing the response closes its stream after deserializing.
        Using webResponse As WebResponse = webRequest.GetResponse()
            Dim serializer As DataContractJsonSerializer = New DataContractJsonSerializer(GetType(AdmAccessToken))
            'Get deserialized object from JSON
            Dim token As AdmAccessToken = DirectCast(serializer.ReadObject(webResponse.GetResponseStream()), AdmAccessToken)
            Return token
        End Using
    End Function
End Class
