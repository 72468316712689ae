''' <summary>
''' A modal dialog that lists the logged-on users in a grid, with the license owner and license
''' count shown above it. The constructor translates the captions and subscribes to the shared
''' LanguageChanged event so they are re-translated when the language changes, and disposal removes
''' that subscription. ShowUsers fills the labels and the grid before it opens the dialog.
''' </summary>
Friend Class frmConcurrentUsers

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ml_UpdateControls()

        ' Initialize Context sensitive help provider.
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' Handle Language changes
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    Public Sub ShowUsers()

        lblLicensedUser.Text = ml_string(297, "Licensed to ") & mLicensedOwner
        ' The count picks the singular or plural text, so 1 gives "1 license" and 3 gives "3
        ' licenses"; the translated text carries the leading space.
        lblLicenseCount.Text = CStr(mLicenseCount) & If(mLicenseCount = 1, ml_string(298, " license"), ml_string(881, " licenses"))

        dgvUsers.DataSource = LoggedOnUsers
        ' ShowDialog blocks until the dialog closes, so the data must be set before this call.
        Me.ShowDialog()

    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub frmConcurrentUsers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' This runs once at construction and again on every LanguageChanged event.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Text = ml_string(75, "Concurrent Users")
        btClose.Text = ml_string(63, "Close")
        colHost.HeaderText = ml_string(1162, "Computer Name")
        colIPAddress.HeaderText = ml_string(1163, "IP Address")
        colSince.HeaderText = ml_string(1164, "Running since date")
        colSinceTime.HeaderText = ml_string(1165, "Running since time")
        ' The second set of columns reuses text ids 1162–1165, so both sets show identical
        ' headers.
        DataGridViewTextBoxColumn1.HeaderText = ml_string(1162, "Computer Name")
        DataGridViewTextBoxColumn2.HeaderText = ml_string(1163, "IP Address")
        DataGridViewTextBoxColumn3.HeaderText = ml_string(1164, "Running since date")
        DataGridViewTextBoxColumn4.HeaderText = ml_string(1165, "Running since time")
        lblUsers.Text = ml_string(76, "The Multi-Language Add-In has been detected using the same license key at the following IP addresses.")

    End Sub

    Private Sub frmConcurrentUsers_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The static event would otherwise keep a reference to this disposed form and keep calling
        ' into it.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
