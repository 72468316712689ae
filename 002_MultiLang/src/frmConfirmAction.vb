' Modal dialog that asks the user to confirm one filter action on a string at a given module and
' line, and returns the button result. The constructor localizes captions and subscribes to the
' runtime language-change event; disposal removes that subscription.
Option Strict Off
Option Explicit On

Imports EnvDTE
Imports VB = Microsoft.VisualBasic
Imports VBIDE = Microsoft.VisualBasic

Imports MultiLang.TextUtilities
Imports MultiLang.PluginFilter

Friend Class frmConfirmAction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Captions are filled before the handler is attached, so the form starts localized even if no
    ''' language change ever fires.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = modGlobal.AddInSettings.HelpFileName
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Function ConfirmAction(ByVal Action As enumFilterAction, ByVal CurrentString As String, ByVal ModuleName As String, ByVal LineNumber As Integer) As System.Windows.Forms.DialogResult
        DialogResult = System.Windows.Forms.DialogResult.No
        ' An action outside these four cases leaves lblAction with whatever text it already holds.
        Select Case Action
            Case enumFilterAction.faHide
                lblAction.Text = MLString.ml_string(751, "HIDE the string")
            Case enumFilterAction.faShow
                lblAction.Text = MLString.ml_string(771, "SHOW the string")
            Case enumFilterAction.faSelect
                lblAction.Text = MLString.ml_string(772, "SELECT the string")
            Case enumFilterAction.faDeselect
                lblAction.Text = MLString.ml_string(773, "DESELECT the string")
        End Select
        lblString.Text = CurrentString
        lblModule.Text = ModuleName
        lblPosition.Text = CStr(LineNumber)
        Return ShowDialog()
    End Function

    Protected Overridable Sub ml_UpdateControls()
        Me.Text = MLString.ml_string(785, "Confirm Action")
        cmdCancel.Text = MLString.ml_string(43, "Cancel")
        cmdNo.Text = MLString.ml_string(146, "No")
        cmdYes.Text = MLString.ml_string(145, "Yes")
        cmdYesToAll.Text = MLString.ml_string(754, "Yes to all")
        ' Resets the action label to the hide wording; ConfirmAction overwrites it on each call.
        lblAction.Text = MLString.ml_string(751, "HIDE the string")
        lblAtLine.Text = MLString.ml_string(753, "at line number")
        lblInModule.Text = MLString.ml_string(752, "in module")
    End Sub

    Private Sub frmConfirmAction_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Detaches from the shared event, which would otherwise keep a reference to this disposed
        ' form and call into it.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
