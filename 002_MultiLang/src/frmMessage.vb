Imports System.Windows.Forms

Friend Class frmMessage

    ''' <summary>
    ''' These members are positions in the ilIcons image list, so their order must follow the order
    ''' of the images stored there; Information and Question use the second info and question
    ''' images.
    ''' </summary>
    Private Enum enumIcons
        iconError
        iconQuestion
        iconWarning
        iconInfo
        iconStop
        iconQuestion2
        iconExclamation
        iconInfo2
    End Enum

    Public Function ShowMessage(ByVal Text As String,
            Optional ByVal Buttons As MessageBoxButtons = MessageBoxButtons.OK,
            Optional ByVal Icon As MessageBoxIcon = MessageBoxIcon.None,
            Optional ByVal DefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult

        Me.lbMessage.Text = Text
        ' Each layout sets the DialogResult of every visible button, so clicking one closes the
        ' dialog and ShowDialog returns that value; AcceptButton answers Enter and CancelButton
        ' answers Esc, and with OK alone Esc also returns OK.
        Select Case Buttons
            Case MessageBoxButtons.OK
                Me.Button1.Visible = True
                Me.Button1.Text = ml_string(40, "OK") 'OK
                Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Button2.Visible = False
                Me.Button3.Visible = False
                Me.AcceptButton = Me.Button1
                Me.CancelButton = Me.Button1
            Case MessageBoxButtons.OKCancel
                Me.Button1.Visible = True
                Me.Button1.Text = ml_string(40, "OK")
                Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Button2.Visible = True
                Me.Button2.Text = ml_string(43, "Cancel") 'Cancel
                Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Button3.Visible = False
                Me.AcceptButton = Me.Button1
                Me.CancelButton = Me.Button2
            Case MessageBoxButtons.RetryCancel
                Me.Button1.Visible = True
                Me.Button1.Text = ml_string(344, "Retry") 'Retry
                Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Retry
                Me.Button2.Visible = True
                Me.Button2.Text = ml_string(43, "Cancel")
                Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Button3.Visible = False
                Me.AcceptButton = Me.Button1
                Me.CancelButton = Me.Button2
            Case MessageBoxButtons.YesNo
                Me.Button1.Visible = True
                Me.Button1.Text = ml_string(145, "Yes") 'Yes
                Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Yes
                Me.Button2.Visible = True
                Me.Button2.Text = ml_string(146, "No") 'No
                Me.Button2.DialogResult = System.Windows.Forms.DialogResult.No
                Me.Button3.Visible = False
                Me.AcceptButton = Me.Button1
                Me.CancelButton = Me.Button2
            Case MessageBoxButtons.YesNoCancel
                Me.Button1.Visible = True
                Me.Button1.Text = ml_string(145, "Yes")
                Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Yes
                Me.Button2.Visible = True
                Me.Button2.Text = ml_string(146, "No")
                Me.Button2.DialogResult = System.Windows.Forms.DialogResult.No
                Me.Button3.Visible = True
                Me.Button3.Text = ml_string(43, "Cancel")
                Me.Button3.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.AcceptButton = Me.Button1
                Me.CancelButton = Me.Button3
            ' Esc maps to Abort, the first button, because this layout has no Cancel button.
            Case MessageBoxButtons.AbortRetryIgnore
                Me.Button1.Visible = True
                Me.Button1.Text = ml_string(345, "Abort")
                Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Abort
                Me.Button2.Visible = True
                Me.Button2.Text = ml_string(344, "Retry")
                Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Retry
                Me.Button3.Visible = True
                Me.Button3.Text = ml_string(346, "Ignore")
                Me.Button3.DialogResult = System.Windows.Forms.DialogResult.Ignore
                Me.AcceptButton = Me.Button2
                Me.CancelButton = Me.Button1
        End Select

        ' Any icon without a matching case, None included, leaves the picture box empty.
        Select Case Icon
            Case MessageBoxIcon.Error
                Me.pbIcon.Image = Me.ilIcons.Images.Item(enumIcons.iconError)
            Case MessageBoxIcon.Exclamation
                Me.pbIcon.Image = Me.ilIcons.Images.Item(enumIcons.iconExclamation)
            Case MessageBoxIcon.Information
                Me.pbIcon.Image = Me.ilIcons.Images.Item(enumIcons.iconInfo2)
            Case MessageBoxIcon.Question
                Me.pbIcon.Image = Me.ilIcons.Images.Item(enumIcons.iconQuestion2)
            Case MessageBoxIcon.Stop
                Me.pbIcon.Image = Me.ilIcons.Images.Item(enumIcons.iconStop)
            Case MessageBoxIcon.Warning
                Me.pbIcon.Image = Me.ilIcons.Images.Item(enumIcons.iconWarning)
            Case MessageBoxIcon.None
                Me.pbIcon.Image = Nothing
            Case Else
                Me.pbIcon.Image = Nothing
        End Select

        ' This runs after the button layout, so it replaces the AcceptButton chosen there whenever
        ' one of these three values is passed. For example, YesNo with Button2 makes Enter return
        ' No.
        Select Case DefaultButton
            Case MessageBoxDefaultButton.Button1
                Me.AcceptButton = Me.Button1
            Case MessageBoxDefaultButton.Button2
                Me.AcceptButton = Me.Button2
            Case MessageBoxDefaultButton.Button3
                Me.AcceptButton = Me.Button3
        End Select

        ' Blocks until the dialog closes and returns its DialogResult; the form is not disposed
        ' here, so the caller owns disposal.
        Return Me.ShowDialog()
    End Function


    ''' <summary>
    ''' Sets the title through ml_string. It is called once from New and again through
    ''' LanguageChanged, and it is Overridable so derived forms can refresh their own text too.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(136, "Multi-Language Add-In") 'General add-in name
    End Sub

    ''' <summary>
    ''' Detaches from the runtime's LanguageChanged event, so the event no longer holds this form
    ''' and cannot call ml_UpdateControls on a disposed form.
    ''' </summary>
    Private Sub frmMessage_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' Sets the localized title before subscribing, then points the help provider at the add-in's
    ''' help file; frmMessage_Disposed undoes the subscription.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ml_UpdateControls()

        'help file name (compiled html file)
        Me.HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
