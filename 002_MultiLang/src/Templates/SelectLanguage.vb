Imports System.Globalization
Imports System.IO
Imports System.Threading

' Added to the project by the Multi-Language Add-In: lets the user pick the UI language from
' MLString.SupportedCultures, makes it the thread's UI culture and raises LanguageChanged.
Public Class SelectLanguage
  Inherits Form

  Private ReadOnly lbLanguages As New ListBox
  Private ReadOnly btOK As New Button
  Private ReadOnly SettingsFile As String = Path.Combine(Application.LocalUserAppDataPath, "SelectLanguage.txt")

  Public Sub New()
    Text = "Language"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterScreen
    MinimizeBox = False
    MaximizeBox = False
    ClientSize = New Size(240, 200)
    lbLanguages.SetBounds(8, 8, 224, 152)
    lbLanguages.DisplayMember = "NativeName"
    btOK.SetBounds(157, 168, 75, 24)
    btOK.Text = "OK"
    btOK.DialogResult = DialogResult.OK
    AcceptButton = btOK
    Controls.AddRange(New Control() {lbLanguages, btOK})
    For Each Name As String In MLString.SupportedCultures
      lbLanguages.Items.Add(CultureInfo.GetCultureInfo(Name))
    Next
  End Sub

  ''' <summary>Shows the languages with the last choice selected; OK makes the selection the UI language.</summary>
  Public Sub LoadSettingsAndShow()
    Dim Saved As String = Thread.CurrentThread.CurrentUICulture.Name
    If File.Exists(SettingsFile) Then Saved = File.ReadAllText(SettingsFile).Trim()
    For Each ci As CultureInfo In lbLanguages.Items
      If ci.Name = Saved Then lbLanguages.SelectedItem = ci
    Next
    If ShowDialog() = DialogResult.OK AndAlso lbLanguages.SelectedItem IsNot Nothing Then
      Dim Culture As CultureInfo = DirectCast(lbLanguages.SelectedItem, CultureInfo)
      File.WriteAllText(SettingsFile, Culture.Name)
      SetLanguage(Culture)
    End If
  End Sub

  Public Shared Sub SetLanguage(ByVal Culture As CultureInfo)
    Thread.CurrentThread.CurrentUICulture = Culture
    MlRuntime.MlRuntime.OnLanguageChanged()
  End Sub

End Class
