' Modal dialog that explains the limits of the shared translation key and lets the user enter
' their own API key, which is saved to AddInSettings.GoogleApiKey only when the dialog closes with
' OK. Label texts are set once in the constructor and again whenever MlRuntime raises
' LanguageChanged. That subscription is removed when the form is disposed.
Imports System.Diagnostics
Imports System.Windows.Forms

Friend Class frmGoogleTranslateApiKey
    Private Response As System.Windows.Forms.DialogResult

    Public Function ShowGoogleApiInfo() As System.Windows.Forms.DialogResult
        Response = System.Windows.Forms.DialogResult.Cancel
        ' ShowDialog blocks until the form closes, so the key is read only after the user has
        ' finished editing.
        Response = ShowDialog()
        ' Cancel or closing the window leaves the stored key untouched.
        If (Response = System.Windows.Forms.DialogResult.OK) Then
            AddInSettings.GoogleApiKey = txtGoogleApiKey.Text
        End If
        Return Response
    End Function

    Private Sub linkGoogleApi_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkGoogleApi.LinkClicked
        linkGoogleApi.LinkVisited = True
        System.Diagnostics.Process.Start("http://code.google.com/apis/language/translate/v2/pricing.html")
    End Sub

    Protected Overridable Sub ml_UpdateControls()
        ' Each call pairs a numeric text id with its English wording.
        btCancel.Text = MLString.ml_string(43, "Cancel")
        btOK.Text = MLString.ml_string(40, "OK")
        lblInfo1.Text = MLString.ml_string(1722, "Google Online Translation is now available as a paid service.")
        lblInfo2.Text = MLString.ml_string(1727, "The Multi-Language Add-In contains its own key for the Google Translator, but this key is restricted with a daily quota. The quota applies to all users.")
        lblInfo3.Text = MLString.ml_string(1728, "The daily quota may be changed or set to zero at any time, without notice.")
        lblInfo4.Text = MLString.ml_string(1723, "To use this service without restrictions, you must obtain your own API key and pay for the service. The price (as of November 2011) is 20 US dollars per million characters. You can obtain more information under:")
        lblInfo5.Text = MLString.ml_string(1725, "To obtain an API key you will have to:")
        lblInfo6.Text = MLString.ml_string(1726, "Enter your API key here:")
        lblMicrosoftTranslator.Text = MLString.ml_string(1729, "Note")
    End Sub

    Public Sub New()
        InitializeComponent()
        ml_UpdateControls()
        ' Subscribing after the first update keeps the labels in step with later language
        ' switches.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf Me.ml_UpdateControls
    End Sub

    Private Sub frmGoogleTranslateApiKey_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Removing the handler stops the event from still calling into this disposed form.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf Me.ml_UpdateControls
    End Sub

End Class
