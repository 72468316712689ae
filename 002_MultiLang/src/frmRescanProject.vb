' Modal dialog that asks whether to rescan the current project, switch to another project or do
' nothing, and hands that choice back to the caller. ShowRescanDialog fills in the project
' details, resets the stored response, shows the form modally and returns whatever a button
' handler stored before closing. The checkbox saves the show-dialog setting on every change.
' Control texts are set at construction and again on each LanguageChanged event until the form is
' disposed.
Imports MlRuntime

Friend Class frmRescanProject

    Public Enum enumRescanResponse
        rrNo = 0
        rrRescan
        rrSelectProject
    End Enum

    ''' <summary>
    ''' Reset to rrNo on each show, so closing the form without a button (for example with the
    ''' title-bar close box) returns rrNo.
    ''' </summary>
    Private Response As enumRescanResponse

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ml_UpdateControls()

        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' The shared event keeps a reference to this form, so the Disposed handler must remove it.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Function ShowRescanDialog(ByVal ProjectName As String, ByVal ProjectCount As Integer) As enumRescanResponse
        lblProjectName.Text = ProjectName
        ' Switching projects needs another project to pick. With a count of 0 or 1 the button is
        ' disabled.
        btChangeProject.Enabled = (ProjectCount > 1)
        Response = enumRescanResponse.rrNo

        ' Setting Checked can raise CheckedChanged, which writes back the same value and saves it.
        cbDontShowInFuture.Checked = Not AddInSettings.ShowRescanDialog

        Me.ShowDialog()
        Return Response
    End Function

    Private Sub cbDontShowInFuture_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDontShowInFuture.CheckedChanged
        Try
            ' The setting is the inverse of the box. Checking it turns the dialog off.
            AddInSettings.ShowRescanDialog = Not cbDontShowInFuture.Checked
            AddInSettings.SaveToRegistry()
        Catch ex As Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btRescan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRescan.Click
        Response = enumRescanResponse.rrRescan
        Me.Close()
    End Sub

    Private Sub btChangeProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChangeProject.Click
        Response = enumRescanResponse.rrSelectProject
        Me.Close()
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Response = enumRescanResponse.rrNo
        Me.Close()
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Each text is looked up by a numeric id together with a default string, and it runs again
    ''' whenever the language changes.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(34, "Multi-Language Support")

        btChangeProject.Text = ml_string(166, "Change Project")
        btClose.Text = ml_string(63, "Close")
        btHelp.Text = ml_string(44, "Help")
        btRescan.Text = ml_string(165, "Rescan")
        cbDontShowInFuture.Text = ml_string(159, "Don't show this dialog in future")
        Label1.Text = ml_string(163, "The current project is")
        Label3.Text = ml_string(161, "Select ""Rescan"" to rescan the controls and the source code of the current project for strings.")
        Label4.Text = ml_string(160, "You can rescan the project at any time using the rescan button on the toolbar at the top of the Multi-Language Add-In's window.")
        lblTitle.Text = ml_string(164, "Rescan Project")
    End Sub

    Private Sub frmRescanProject_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' This must use the same delegate target as the AddHandler in the constructor, or the
        ' subscription stays attached.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
