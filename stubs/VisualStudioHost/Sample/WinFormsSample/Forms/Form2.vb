Public Class Form2

    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Label1.Text = String.Format("Opened at {0:t}", Date.Now)
    End Sub

End Class
