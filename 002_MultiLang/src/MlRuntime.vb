Imports System.Globalization
Imports System.IO
Imports System.Resources

' The add-in's own UI-language runtime. The files reach it as MlRuntime.MlRuntime (a top-level
' namespace: VB Imports are not relative to the root namespace) and as MLString.ml_string.
'
' The add-in's texts are written in English in the code; ml_string(ID, Text) returns Text unless
' a translation for ID is loaded. The translations are plain .resx files beside the add-in
' assembly, one per UI language: UiLanguages\MultiLang.<culture name>.resx, each entry named by
' the string ID (for example "502") with the translated text as its value.

Namespace Global.MlRuntime

    Public Class MlRuntime

        ''' <summary>
        ''' Raised after the UI language has changed; every open form re-applies its texts.
        ''' </summary>
        Public Shared Event LanguageChanged()

        ''' <summary>
        ''' The language the code's texts are written in; it needs no file.
        ''' </summary>
        Public Shared ReadOnly OriginalCulture As CultureInfo = CultureInfo.GetCultureInfo("en")

        Private Const FilePrefix As String = "MultiLang."

        Private Shared mLanguageDirectory As String
        Private Shared mCulture As CultureInfo = OriginalCulture
        Private Shared mTexts As New Dictionary(Of Integer, String)

        ''' <summary>
        ''' Folder of the translation files; UiLanguages beside the add-in assembly unless set.
        ''' </summary>
        Public Shared Property LanguageDirectory() As String
            Get
                If mLanguageDirectory Is Nothing Then
                    mLanguageDirectory = Path.Combine(Path.GetDirectoryName(GetType(MlRuntime).Assembly.Location), "UiLanguages")
                End If
                Return mLanguageDirectory
            End Get
            Set(ByVal value As String)
                mLanguageDirectory = value
            End Set
        End Property

        Public Shared ReadOnly Property CurrentCulture() As CultureInfo
            Get
                Return mCulture
            End Get
        End Property

        Private Shared Function FileFor(ByVal CultureName As String) As String
            Return Path.Combine(LanguageDirectory, FilePrefix & CultureName & ".resx")
        End Function

        ''' <summary>
        ''' The original language followed by every language that has a translation file.
        ''' </summary>
        Public Shared Function AvailableCultures() As List(Of CultureInfo)
            Dim Cultures As New List(Of CultureInfo)
            Cultures.Add(OriginalCulture)
            If Directory.Exists(LanguageDirectory) Then
                For Each FileName As String In Directory.GetFiles(LanguageDirectory, FilePrefix & "*.resx")
                    Dim Name As String = Path.GetFileNameWithoutExtension(FileName).Substring(FilePrefix.Length)
                    Try
                        Dim ci As CultureInfo = CultureInfo.GetCultureInfo(Name)
                        If Not Cultures.Contains(ci) Then Cultures.Add(ci)
                    Catch ex As CultureNotFoundException
                        ' A file whose name is no culture is not a translation file.
                    End Try
                Next
            End If
            Return Cultures
        End Function

        ''' <summary>
        ''' Makes Culture the UI language and raises LanguageChanged. The texts come from the file
        ''' of the culture itself or else of its neutral parent (de-AT falls back to de); with
        ''' neither, the original texts are shown.
        ''' </summary>
        Public Shared Sub SetLanguage(ByVal Culture As CultureInfo)
            Dim Texts As New Dictionary(Of Integer, String)
            Dim ci As CultureInfo = Culture
            Do While ci IsNot Nothing AndAlso ci.Name.Length > 0
                If File.Exists(FileFor(ci.Name)) Then
                    Using Reader As New ResXResourceReader(FileFor(ci.Name))
                        For Each Entry As DictionaryEntry In Reader
                            Dim ID As Integer
                            If Integer.TryParse(CStr(Entry.Key), ID) AndAlso TypeOf Entry.Value Is String Then
                                Texts(ID) = CStr(Entry.Value)
                            End If
                        Next
                    End Using
                    Exit Do
                End If
                ci = ci.Parent
            Loop
            mTexts = Texts
            mCulture = Culture
            RaiseEvent LanguageChanged()
        End Sub

        Friend Shared Function GetText(ByVal StringID As Integer, ByVal Text As String) As String
            Dim Translated As String = Nothing
            If mTexts.TryGetValue(StringID, Translated) Then Return Translated
            Return Text
        End Function

    End Class

End Namespace

Friend Module MLString
    ''' <summary>
    ''' The text with this ID in the add-in's UI language, else the given (original) text.
    ''' </summary>
    Public Function ml_string(ByVal StringID As Integer, ByVal Text As String) As String
        Return Global.MlRuntime.MlRuntime.GetText(StringID, Text)
    End Function
End Module
