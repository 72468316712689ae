' Shared entry point that logs a header line and the message text, then shows the text in a new
' frmMessage and returns the chosen button's result.
Imports System.Windows.Forms

Friend Class clsMessage

    Public Shared Function ShowMessage(ByVal Text As String,
        Optional ByVal Buttons As MessageBoxButtons = MessageBoxButtons.OK,
        Optional ByVal Icon As MessageBoxIcon = MessageBoxIcon.None,
        Optional ByVal DefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult

        ' Using disposes the form once the dialog closes, which also runs its Disposed handler.
        Using frm As frmMessage = New frmMessage

            Log("Message box")
            Log(Text)

            Return frm.ShowMessage(Text, Buttons, Icon, DefaultButton)
        End Using
    End Function

End Class
