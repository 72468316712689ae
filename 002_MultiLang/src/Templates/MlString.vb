Imports System.Resources
Imports System.Threading

' Added to the project by the Multi-Language Add-In. ml_string returns the text of a string ID in
' the current UI language from the project's resource file MultiLang (entries named _<ID>), else
' the text given. The add-in rewrites the SupportedCultures and RootNamespace lines.
' MlRuntime.LanguageChanged tells the forms (ml_UpdateControls) that the UI language has changed.
Public Module MLString

  Public SupportedCultures As String() = {}
  Public RootNamespace As String = ""

  Private mResources As ResourceManager

  Public Function ml_string(ByVal StringID As Integer, ByVal Text As String) As String
    If mResources Is Nothing Then
      mResources = New ResourceManager(If(RootNamespace.Length > 0, RootNamespace & ".", "") & "MultiLang", GetType(MLString).Assembly)
    End If
    Try
      Dim Translated As String = mResources.GetString("_" & StringID, Thread.CurrentThread.CurrentUICulture)
      If Translated IsNot Nothing Then Return Translated
    Catch ex As MissingManifestResourceException
      ' No MultiLang resources in the project (yet): the text given is used.
    End Try
    Return Text
  End Function

End Module

Namespace MlRuntime
  Public Class MlRuntime
    ''' <summary>Raised after the UI language has changed; forms then call their ml_UpdateControls.</summary>
    Public Shared Event LanguageChanged()

    Public Shared Sub OnLanguageChanged()
      RaiseEvent LanguageChanged()
    End Sub
  End Class
End Namespace
