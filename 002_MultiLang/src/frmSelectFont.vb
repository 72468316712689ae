Imports System.Drawing.Text

Friend Class frmSelectFont

    Private mFontName As String
    Private mFontSize As Integer
    Private mSampleText As String

#Region "Constructor, Routines to handle Localization and Accessibility"

    Public Sub New()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''Must Call for it is provided by the Win Designer
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        InitializeComponent()

        'set the strings
        ml_UpdateControls()

        'Set the HelpNamespace (it is also specified in Properties of the Form)
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName


        'hook upt the language changed event
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    ''' <summary>
    ''' Unhooking stops LanguageChanged from updating a disposed form.
    ''' </summary>
    Private Sub frmSelectFont_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        'unhook the language changed event
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
#End Region

    ''' <summary>
    ''' Shows the dialog modally. FontName and FontSize go in as the starting choice and come back
    ''' through ByRef whatever the returned result, so callers must check that result before using
    ''' them.
    ''' </summary>
    Public Function SelectFont(ByVal Language As String, ByRef FontName As String, ByRef FontSize As Integer, ByVal SampleText As String, ByVal SubTitle As String) As DialogResult

        Dim collect As New InstalledFontCollection

        'make copies to save the original values
        mFontName = FontName
        mFontSize = FontSize
        mSampleText = SampleText

        'set the sample text provide a default
        If String.IsNullOrEmpty(mSampleText) Then mSampleText = "Multi-Language"

        lblTitle.Text = MLString.ml_string(348, "Select Font for ") & Language
        lblSubtitle.Text = SubTitle

        Dim index As Integer
        With lbFontSize
            With .Items
                .Clear()
                .Add("6")
                .Add("8")
                .Add("9")
                .Add("10")
                .Add("11")
                .Add("12")
                .Add("14")
                .Add("18")

                'make sure the font size is one of the standard ones above
                index = .IndexOf(CStr(mFontSize))
                ' A size not in the list is appended and selected. For example, 16 becomes item 8
                ' after the eight standard sizes. Selecting fires SelectedIndexChanged, which sets
                ' mFontSize from the list.
                If index = -1 Then index = .Add(CStr(mFontSize))
            End With

            'set the selected Index
            .SelectedIndex = index
        End With

        dgvFonts.AutoGenerateColumns = False
        ' Binding raises RowsAdded (under Mono not at all: Shown hands it all rows), which reads
        ' mFontSize, mSampleText and mFontName, so all three must be set before these lines.
        AddHandler Shown, Sub() dgvFonts_RowsAdded(dgvFonts, New DataGridViewRowsAddedEventArgs(0, dgvFonts.RowCount))
        dgvFonts.DataSource = collect.Families

        SelectFont = ShowDialog()

        'set the return values
        If Not dgvFonts.CurrentRow Is Nothing Then
            ' The highlighted row overrides the caller's font name. With no current row the
            ' original name is returned unchanged.
            Dim f As System.Drawing.FontFamily
            f = dgvFonts.CurrentRow.DataBoundItem
            mFontName = f.Name
        End If
        FontName = mFontName
        FontSize = mFontSize
    End Function

#Region "Control Event Procedures"

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click

        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))

        Catch ex As Exception

            With New frmError
                .ShowError(ex, "Unhandled error")
            End With

        End Try

    End Sub

    Private Sub lbFontSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbFontSize.SelectedIndexChanged
        Try
            ' The items are strings, so this relies on implicit conversion to Integer.
            mFontSize = lbFontSize.SelectedItem

            'update the examples
            For Each row As DataGridViewRow In dgvFonts.Rows
                Dim f As System.Drawing.FontFamily
                f = row.DataBoundItem
                ' The Font constructor uses Regular style and throws for a family without it, so
                ' such rows get no preview font.
                If f.IsStyleAvailable(FontStyle.Regular) Then
                    With row.Cells(colExample.Index)
                        .Style.Font = New Font(f, mFontSize)
                        ' Mono draws no text in a cell lower than its font.
                        row.Height = Math.Max(dgvFonts.RowTemplate.Height, .Style.Font.Height + 6)
                    End With
                End If
            Next

        Catch ex As Exception
            With New frmError
                .ShowError(ex, "Unhandled error")
            End With
        End Try
    End Sub
#End Region

    Protected Overridable Sub ml_UpdateControls()
        Me.Text = MLString.ml_string(195, "Select Font")
        btCancel.Text = MLString.ml_string(43, "Cancel")
        btHelp.Text = MLString.ml_string(44, "Help")
        btOK.Text = MLString.ml_string(40, "OK")
        'Font
        colExample.HeaderText = MLString.ml_string(1158, "Example")
        colFont.HeaderText = MLString.ml_string(1157, "Font")
        'Font Size
        lblFontSize.Text = MLString.ml_string(391, "Font Size")
        ' This drops the language name that SelectFont appends to the title.
        lblTitle.Text = MLString.ml_string(195, "Select Font")
    End Sub

    Private Sub dgvFonts_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFonts.CellDoubleClick

        Try
            'make sure the row index is good
            If Not (e.RowIndex = -1 OrElse dgvFonts.CurrentRow Is Nothing) Then
                'if a font was selected, then accept and close the form
                Me.DialogResult = DialogResult.OK
                ' Setting DialogResult ends ShowDialog in SelectFont, which then reads CurrentRow.
                Me.Hide()
            End If

        Catch ex As Exception

            With New frmError
                .ShowError(ex, "Unhandled error")
            End With

        End Try

    End Sub

    ''' <summary>
    ''' Fills the preview for each new row and makes current the row whose name matches mFontName,
    ''' ignoring case.
    ''' </summary>
    Private Sub dgvFonts_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvFonts.RowsAdded
        Try
            For i As Integer = e.RowIndex To e.RowIndex + e.RowCount - 1
                Dim row As DataGridViewRow = dgvFonts.Rows(i)
                Dim f As System.Drawing.FontFamily
                f = row.DataBoundItem
                If f.IsStyleAvailable(FontStyle.Regular) Then
                    With row.Cells(colExample.Index)
                        .Style.Font = New Font(f, mFontSize)
                        row.Height = Math.Max(dgvFonts.RowTemplate.Height, .Style.Font.Height + 6)
                        .Value = mSampleText
                    End With
                End If

                'set the current cell
                If mFontName.Equals(f.Name, StringComparison.CurrentCultureIgnoreCase) Then dgvFonts.CurrentCell = row.Cells(0)
            Next

        Catch ex As Exception

            With New frmError
                .ShowError(ex, "Unhandled error")
            End With

        End Try
    End Sub
End Class
