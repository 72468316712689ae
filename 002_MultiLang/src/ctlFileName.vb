''' <summary>
''' A file name box with a browse button: the button opens a save or an open file dialog
''' (SaveFileMode) with DialogTitle and Filter, starting at the current FileName.
''' </summary>
Public Class ctlFileName
    Inherits UserControl

    Private WithEvents txtFileName As New TextBox
    Private WithEvents btnBrowse As New Button

    Public Property DialogTitle As String = ""
    Public Property Filter As String = ""
    Public Property SaveFileMode As Boolean

    Public Sub New()
        btnBrowse.Text = "..."
        btnBrowse.Dock = DockStyle.Right
        btnBrowse.Width = 30
        txtFileName.Dock = DockStyle.Fill
        Controls.Add(txtFileName)
        Controls.Add(btnBrowse)
        Height = txtFileName.PreferredHeight
    End Sub

    Public Property FileName() As String
        Get
            Return txtFileName.Text
        End Get
        Set(ByVal value As String)
            txtFileName.Text = value
        End Set
    End Property

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Using dlg As FileDialog = If(SaveFileMode, CType(New SaveFileDialog, FileDialog), New OpenFileDialog)
            dlg.Title = DialogTitle
            dlg.Filter = Filter
            If FileName <> "" Then
                dlg.InitialDirectory = IO.Path.GetDirectoryName(FileName)
                dlg.FileName = IO.Path.GetFileName(FileName)
            End If
            If dlg.ShowDialog(Me) = DialogResult.OK Then FileName = dlg.FileName
        End Using
    End Sub

End Class
