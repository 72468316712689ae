Imports System.Globalization
Imports System.Threading

''' <summary>
''' Chooses the add-in's UI language among those MlRuntime has (the original language and every
''' translation file). The choice and the start-up mode (clsAddInSettings.enumStartupMode) are saved
''' in AddInSettings; the language is then set, which raises MlRuntime.LanguageChanged.
''' </summary>
Public Class SelectLanguage
    Inherits System.Windows.Forms.Form

    Private lblLanguage As New Label
    Private lstLanguages As New ListBox
    Private rbDefaultCulture As New RadioButton
    Private rbSavedCulture As New RadioButton
    Private rbShowDialog As New RadioButton
    Private btOK As New Button
    Private btCancel As New Button

    Public Sub New()
        Text = ml_string(73, "Change Language")
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(320, 330)

        lblLanguage.SetBounds(12, 12, 296, 20)
        lblLanguage.Text = ml_string(396, "Language")
        lstLanguages.SetBounds(12, 34, 296, 160)
        lstLanguages.DisplayMember = "NativeName"
        rbDefaultCulture.SetBounds(12, 202, 296, 22)
        rbDefaultCulture.Text = ml_string(2190, "Use the language of the operating system")
        rbSavedCulture.SetBounds(12, 226, 296, 22)
        rbSavedCulture.Text = ml_string(2191, "Use the selected language")
        rbShowDialog.SetBounds(12, 250, 296, 22)
        rbShowDialog.Text = ml_string(2192, "Show this dialog at every start")
        btOK.SetBounds(152, 292, 75, 26)
        btOK.Text = ml_string(40, "OK")
        btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        btCancel.SetBounds(233, 292, 75, 26)
        btCancel.Text = ml_string(43, "Cancel")
        btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        AcceptButton = btOK
        CancelButton = btCancel
        Controls.AddRange(New Control() {lblLanguage, lstLanguages, rbDefaultCulture, rbSavedCulture, rbShowDialog, btOK, btCancel})
    End Sub

    ''' <summary>
    ''' At start (ShowAlways False) the dialog appears only when the saved mode asks for it;
    ''' otherwise the saved or the operating system's language is set at once. From the menu
    ''' (ShowAlways True) it always appears, and Cancel leaves the language as it is.
    ''' </summary>
    Public Sub LoadSettingsAndShow(ByVal ShowAlways As Boolean)
        Dim Mode As clsAddInSettings.enumStartupMode = AddInSettings.UiLanguageMode
        Dim Culture As CultureInfo = AddInSettings.UiCulture

        If ShowAlways OrElse Mode = clsAddInSettings.enumStartupMode.ShowDialog Then
            Dim Cultures As List(Of CultureInfo) = Global.MlRuntime.MlRuntime.AvailableCultures()
            lstLanguages.DataSource = Cultures
            lstLanguages.SelectedItem = BestMatch(Cultures, Global.MlRuntime.MlRuntime.CurrentCulture)
            rbDefaultCulture.Checked = Mode = clsAddInSettings.enumStartupMode.UseDefaultCulture
            rbSavedCulture.Checked = Mode = clsAddInSettings.enumStartupMode.UseSavedCulture
            rbShowDialog.Checked = Mode = clsAddInSettings.enumStartupMode.ShowDialog

            If ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If rbDefaultCulture.Checked Then
                    Mode = clsAddInSettings.enumStartupMode.UseDefaultCulture
                ElseIf rbSavedCulture.Checked Then
                    Mode = clsAddInSettings.enumStartupMode.UseSavedCulture
                Else
                    Mode = clsAddInSettings.enumStartupMode.ShowDialog
                End If
                Culture = CType(lstLanguages.SelectedItem, CultureInfo)
                AddInSettings.UiLanguageMode = Mode
                AddInSettings.UiCulture = Culture
                AddInSettings.SaveToRegistry()
                ' The choice in the list applies now; the mode decides the next starts.
                Global.MlRuntime.MlRuntime.SetLanguage(Culture)
                Exit Sub
            ElseIf ShowAlways Then
                Exit Sub
            End If
        End If

        If Mode = clsAddInSettings.enumStartupMode.UseDefaultCulture Then
            Culture = Thread.CurrentThread.CurrentUICulture
        End If
        Global.MlRuntime.MlRuntime.SetLanguage(Culture)
    End Sub

    ''' <summary>
    ''' The listed culture equal to Wanted, else its neutral parent, else the original language.
    ''' </summary>
    Private Shared Function BestMatch(ByVal Cultures As List(Of CultureInfo), ByVal Wanted As CultureInfo) As CultureInfo
        Dim ci As CultureInfo = Wanted
        Do While ci IsNot Nothing AndAlso ci.Name.Length > 0
            If Cultures.Contains(ci) Then Return ci
            ci = ci.Parent
        Loop
        Return Cultures(0)
    End Function

End Class
