''' <summary>
''' About box: version of the add-in and, when licensed, the licence owner.
''' </summary>
Friend Class frmAbout
    Inherits System.Windows.Forms.Form

    Private lblTitle As New Label
    Private lblVersion As New Label
    Private lblLicense As New Label
    Private WithEvents btOK As New Button

    ''' <summary>
    ''' The layout is built in code; the OK button is both accept and cancel button, so Enter and
    ''' Esc close the form with OK.
    ''' </summary>
    Public Sub New()
        lblTitle.SetBounds(12, 12, 336, 32)
        lblTitle.Font = New Font(Font.FontFamily, 16)
        lblVersion.SetBounds(12, 52, 336, 20)
        lblLicense.SetBounds(12, 76, 336, 20)
        btOK.SetBounds(238, 108, 110, 28)
        btOK.DialogResult = DialogResult.OK
        Controls.AddRange(New Control() {lblTitle, lblVersion, lblLicense, btOK})
        AcceptButton = btOK
        CancelButton = btOK
        ClientSize = New Size(360, 146)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ml_UpdateControls()
        ' Texts follow runtime language changes; the static event is unsubscribed in
        ' frmAbout_Disposed so it does not hold the form after disposal.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Sub ShowAboutBox()
        ShowDialog()
    End Sub

    ''' <summary>
    ''' The licence line shows the owner only when IsLicensed is true; otherwise it shows the
    ''' unlicensed text.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(2301, "About")
        lblTitle.Text = ml_string(65, "Multi-Language")
        lblVersion.Text = ml_string(96, "Version") & " " & VersionString
        If IsLicensed Then
            lblLicense.Text = ml_string(297, "Licensed to ") & mLicensedOwner
        Else
            lblLicense.Text = ml_string(2302, "Unlicensed version")
        End If
        btOK.Text = ml_string(40, "OK")
    End Sub

    Private Sub frmAbout_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
