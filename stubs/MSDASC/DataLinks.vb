' Stand-in for MSDASC (OLE DB service components: DataLinks / IDataSourceLocator): PromptNew shows a
' plain WinForms dialog in which a connection string is typed, or its Data Source picked as a file,
' and returns it in an ADODB.Connection (Nothing on cancel).
Imports System.Data.Common
Imports System.Drawing
Imports System.Windows.Forms

Namespace MSDASC

    Public Interface IDataSourceLocator
        ''' <summary>Asks for a new connection; an ADODB.Connection, or Nothing when cancelled.</summary>
        Function PromptNew() As Object
    End Interface

    Public Class DataLinks
        Implements IDataSourceLocator

        Public Function PromptNew() As Object Implements IDataSourceLocator.PromptNew
            Using dlg As New ConnectionStringDialog()
                If dlg.ShowDialog() <> DialogResult.OK Then Return Nothing
                Return New ADODB.Connection With {.ConnectionString = dlg.ConnectionString}
            End Using
        End Function
    End Class

    Friend Class ConnectionStringDialog
        Inherits Form

        Private ReadOnly mText As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical}

        Public Sub New()
            Text = "Data Link"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(420, 170)
            Dim lbl As New Label With {.Text = "Connection string:", .AutoSize = True, .Location = New Point(10, 10)}
            mText.SetBounds(10, 30, 400, 90)
            Dim browse As New Button With {.Text = "Browse...", .Location = New Point(10, 132), .Size = New Size(80, 26)}
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(244, 132), .Size = New Size(80, 26)}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(330, 132), .Size = New Size(80, 26)}
            AddHandler browse.Click, AddressOf BrowseClicked
            Controls.AddRange(New Control() {lbl, mText, browse, ok, cancel})
            AcceptButton = ok
            CancelButton = cancel
        End Sub

        Public ReadOnly Property ConnectionString As String
            Get
                Return mText.Text.Trim()
            End Get
        End Property

        ''' <summary>Puts the chosen database file in as the Data Source, keeping the other keys.</summary>
        Private Sub BrowseClicked(sender As Object, e As EventArgs)
            Using ofd As New OpenFileDialog With {.Filter = "Database files (*.mdb;*.accdb;*.sdf;*.db)|*.mdb;*.accdb;*.sdf;*.db|All files (*.*)|*.*"}
                If ofd.ShowDialog(Me) <> DialogResult.OK Then Return
                Dim b As New DbConnectionStringBuilder()
                Try
                    b.ConnectionString = ConnectionString
                Catch ex As ArgumentException
                    b.Clear()
                End Try
                b("Data Source") = ofd.FileName
                mText.Text = b.ConnectionString
            End Using
        End Sub
    End Class

End Namespace
