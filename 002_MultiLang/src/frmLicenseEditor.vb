' Shows a dialog where the user enters a name and license key, checks the key with
' CalcLicenseCount, and reads IsLicensed afterwards. On success, the owner and key go into
' AddInSettings and are saved to the registry. Each failed check lowers the shared mChancesLeft
' counter, and once it reaches zero the entry controls are disabled. Captions come from ml_string
' when the form is built and again whenever LanguageChanged fires, and the form stops listening
' when it is disposed. Other buttons open web pages in the default browser or open the add-in help
' file.
#Region "Imports"
Imports MlRuntime.MlRuntime
#End Region

Friend Class frmLicenseEditor
    Inherits Form

    '**************************************************************
    '**************************************************************
    '* Section:    Friend
    '**************************************************************
    '**************************************************************
#Region "Friend Methods"
    ''' <summary>
    ''' Fills the name box with the current licensed owner before showing the form modally, so the
    ''' call returns only after the dialog closes.
    ''' </summary>
    Public Sub ShowLicenseEditor()
        txtName.Text = mLicensedOwner
        ShowDialog()
    End Sub
#End Region

    '**************************************************************
    '**************************************************************
    '* Section:    Private
    '**************************************************************
    '**************************************************************
#Region "Private Methods"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Captions are set here so the form is localized before it is first shown; later language
        ' switches arrive through LanguageChanged.
        Call ml_UpdateControls()

        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' This subscription must be paired with the RemoveHandler in the Disposed handler, or the
        ' shared event keeps calling into a closed form.
        AddHandler LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Private Sub blLicense_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLicense.Click
        Try
            ' After a successful check this button's caption becomes OK, so a further click only
            ' closes the dialog.
            If IsLicensed Then
                Call Me.Close()
                Exit Sub
            End If
            If txtName.Text.Length = 0 Then
                Call clsMessage.ShowMessage(ml_string(339, "Please enter a name"), _
                                 MessageBoxButtons.OK, _
                                 MessageBoxIcon.Exclamation, _
                                 MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If txtLicense.Text.Length = 0 Then
                Call clsMessage.ShowMessage(ml_string(340, "Please enter a 10 digit license key in the format XXXXX-XXXXX"), _
                                 MessageBoxButtons.OK, _
                                 MessageBoxIcon.Exclamation, _
                                 MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' This is checked before validation, so no key is tried once the counter is used up.
            ' For example, with 1 chance left a wrong key makes it 0, and the next click disables
            ' name, key and license button, leaving only Cancel.
            If mChancesLeft <= 0 Then
                Call clsMessage.ShowMessage(ml_string(341, "Only three chances allowed."), _
                                 MessageBoxButtons.OK, _
                                 MessageBoxIcon.Exclamation, _
                                 MessageBoxDefaultButton.Button1)
                txtLicense.Enabled = False
                txtName.Enabled = False
                btLicense.Enabled = False
                btCancel.Focus()
                Exit Sub
            End If

            ' Nothing is returned here; the outcome is read from IsLicensed, IsCompanyLicense and
            ' mLicenseCount below.
            Call CalcLicenseCount(txtName.Text, txtLicense.Text)

            If IsLicensed Then
                mLicensedOwner = txtName.Text
                AddInSettings.LicenseOwner = mLicensedOwner
                AddInSettings.LicenseKey = txtLicense.Text
                ' Owner and key are both assigned before saving, so they are persisted together.
                AddInSettings.SaveToRegistry()

                If IsCompanyLicense = False Then
                    InitializeAndLogOn(1261)
                End If

                If IsCompanyLicense Then
                    lblCount.Text = String.Format(ml_string(951, "Company License on the basis of {0} developers"), mLicenseCount)
                Else
                    lblCount.Text = CStr(mLicenseCount)
                End If

                btLicense.Text = ml_string(40, "OK")
                btCancel.Enabled = False
                btLicense.Focus()
            Else
                ' Only a key that fails validation costs a chance; empty fields exit earlier
                ' without lowering the counter.
                mChancesLeft = mChancesLeft - 1
                lblCount.Text = ml_string(342, "Invalid key. ") & mChancesLeft & ml_string(343, " chance(s) left!")
            End If

        Catch ex As Exception

            ' Any exception is shown in the error form instead of escaping the click handler.
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")

        End Try
    End Sub

    Private Sub btCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btCancel.Click
        Call Me.Close()
    End Sub

    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btHelp.Click
        Try
            ' The topic is the keyword set for this form on HelpProvider1, whose namespace the
            ' constructor pointed at the same help file.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception

            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")

        End Try
    End Sub

    Protected Overridable Sub ml_UpdateControls()

        Me.Text = ml_string(130, "Multi-Language License")

        btCancel.Text = ml_string(894, "Use Trial Version")
        btCompanyLicenses.Text = ml_string(1299, "Company Licenses")
        btHelp.Text = ml_string(44, "Help")
        btLicense.Text = ml_string(895, "Check License Number")
        btPurchaseOnline.Text = ml_string(1298, "Purchase Online")
        lblCountTitle.Text = ml_string(134, "Number of licenses")
        lblLicense.Text = ml_string(133, "License Number")
        lblName.Text = ml_string(132, "Name")
        lblTitle.Text = ml_string(131, "Please enter your user name and license number")

    End Sub

    Private Sub btPurchaseOnline_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btPurchaseOnline.Click
        ' From https://secure.element5.com/shareit/checkout.html?productid=180691

        Dim processInfo As New Process()
        processInfo.StartInfo.FileName = "https://secure.element5.com/shareit/" & _
                                         "checkout.html?productid=180691"
        ' With UseShellExecute the shell opens the address in the default browser rather than
        ' trying to run it as a program.
        processInfo.StartInfo.UseShellExecute = True

        processInfo.Start()
    End Sub

    Private Sub btCompanyLicenses_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btCompanyLicenses.Click
        Dim processInfo As New Process()
        processInfo.StartInfo.FileName = "http://www.addin-vendor.example/tiki/tiki-index.php?page=CompanyLicenses"
        processInfo.StartInfo.UseShellExecute = True
        processInfo.Start()
    End Sub

    Private Sub frmLicenseEditor_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' This uses the same delegate target as the AddHandler in the constructor, so the handler
        ' is actually removed.
        RemoveHandler LanguageChanged, AddressOf ml_UpdateControls
    End Sub
#End Region

End Class
