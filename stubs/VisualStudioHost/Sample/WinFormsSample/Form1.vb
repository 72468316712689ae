Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MessageBox.Show("Hello " & TextBox1.Text, "Greeting")
        Dim Other As New Form2()
        Other.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Strings As New Resources.ResourceManager("WinFormsSample.Strings", GetType(Form1).Assembly)
        MessageBox.Show(Strings.GetString("Goodbye"))
        Close()
    End Sub

End Class
