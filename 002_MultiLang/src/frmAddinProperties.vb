''' <summary>
''' The add-in settings (AddInSettings) in a property grid. The grid edits the settings object
''' itself: OK saves it to the registry, Cancel reloads it from there.
''' </summary>
Friend Class frmAddinProperties

    Public Sub New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Function ShowSetup() As DialogResult
        pgSettings.SelectedObject = AddInSettings
        Dim Result As DialogResult = ShowDialog()
        If Result = DialogResult.OK Then
            AddInSettings.SaveToRegistry()
        Else
            AddInSettings.LoadFromRegistry()
        End If
        Return Result
    End Function

    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(2300, "Add-In Settings")
        btOK.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
        ' The categories, names and descriptions come from ml_string too.
        pgSettings.Refresh()
    End Sub

    Private Sub frmAddinProperties_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
