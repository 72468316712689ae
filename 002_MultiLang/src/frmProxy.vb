Public Class frmProxy
    Public Function MicrosoftTranslatorError(ByVal ex As System.Exception) As System.Windows.Forms.DialogResult

        ' show the exception and the current settings
        lblException.Text = ex.GetType.ToString
        lblDescription.Text = ex.Message
        cbUseMicrosoftTranslator.Checked = AddInSettings.UseMicrosoftTranslator
        cbUseProxyAddress.Checked = AddInSettings.UseProxyAddress
        txtProxyAddress.Text = AddInSettings.ProxyAddress

        ' show dialog 
        MicrosoftTranslatorError = ShowDialog()

        ' If OK or RETRY, then update and save settings
        If MicrosoftTranslatorError = System.Windows.Forms.DialogResult.Retry Or _
        MicrosoftTranslatorError = System.Windows.Forms.DialogResult.OK Then
            ' Settings are written back only on Retry or OK. Ignore or closing the dialog leaves
            ' them unchanged. The address is saved as typed, even when the proxy box is unchecked.
            AddInSettings.UseMicrosoftTranslator = cbUseMicrosoftTranslator.Checked
            AddInSettings.UseProxyAddress = cbUseProxyAddress.Checked
            AddInSettings.ProxyAddress = txtProxyAddress.Text
            AddInSettings.SaveToRegistry()
        End If

        ' The caller decides from this result whether to retry.
        Return MicrosoftTranslatorError

    End Function

    Protected Overridable Sub ml_UpdateControls()

        ' form 
        Me.Text = MLString.ml_string(1300, "Proxy address")

        ' buttons 
        btIgnore.Text = MLString.ml_string(346, "Ignore")
        btRetry.Text = MLString.ml_string(344, "Retry")

        ' checkboxes 
        cbUseMicrosoftTranslator.Text = MLString.ml_string(1284, "Use Microsoft Translator")
        cbUseProxyAddress.Text = MLString.ml_string(1285, "Use proxy address")

        ' labels 
        lblExplanation.Text = MLString.ml_string(1302, "You may need to specify a proxy address and port number")
        lblProxyAddress.Text = MLString.ml_string(1287, "Proxy Address (including port)")
        lblProxyExample.Text = MLString.ml_string(1286, "Example: http://192.168.100.232:8080")
        lblTitle.Text = MLString.ml_string(1301, "Error accessing the Microsoft Translator")


    End Sub

    'Events 
    ' changes the language of the controls when the language is changed
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ml_UpdateControls()

        ' The form subscribes to LanguageChanged so its texts follow the interface language. The
        ' handler is removed in frmProxy_Disposed so the event does not keep calling into a
        ' disposed form.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    Private Sub frmProxy_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub
End Class
