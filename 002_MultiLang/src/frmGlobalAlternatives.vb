''' <summary>
''' The texts of one global string, the preferred translation of each language and its
''' alternatives. The user picks the preferred one per language and removes alternatives; OK writes
''' the changes to the global database.
''' </summary>
Friend Class frmGlobalAlternatives

    ''' <summary>One text of the string, a grid row.</summary>
    Private Class AltText
        Public Property Language As String
        Public Property Text As String
        Public Property Preferred As Boolean
        Public TextID As Integer
        Public LanguageRow As IGdbLanguagesRow
    End Class

    Private mTexts As New System.ComponentModel.BindingList(Of AltText)
    Private mRemoved As New List(Of AltText)

    Public Sub New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Function ShowAlternativeTranslations(ByVal StringID As Integer) As DialogResult
        gdb.GeneralTexts_FillByStringID(StringID)
        For Each gtr As IGdbGeneralTextsRow In gdb.GeneralTexts
            Dim t As New AltText
            t.LanguageRow = gdb.Languages.FindByLanguageID(gtr.LanguageID)
            t.Language = If(t.LanguageRow Is Nothing, CStr(gtr.LanguageID), t.LanguageRow.LanguageName)
            t.Text = gtr.TextWithAccelerator
            t.Preferred = gtr.PreferredTranslation
            t.TextID = gtr.TextID
            mTexts.Add(t)
        Next
        dgvTexts.AutoGenerateColumns = False
        dgvTexts.DataSource = mTexts

        Dim Result As DialogResult = ShowDialog()
        If Result = DialogResult.OK Then
            ' Preferred flags first, then the removals (which also drop the texts' word index).
            gdb.GeneralTexts_FillByStringID(StringID)
            For Each gtr As IGdbGeneralTextsRow In gdb.GeneralTexts
                For Each t As AltText In mTexts
                    If t.TextID = gtr.TextID AndAlso t.Preferred <> gtr.PreferredTranslation Then
                        gtr.PreferredTranslation = t.Preferred
                        gdb.GeneralTexts_Update(gtr)
                    End If
                Next
            Next
            For Each t As AltText In mRemoved
                Dim sid As Integer = StringID
                gdb.SaveString(sid, t.TextID, t.LanguageRow, "")
            Next
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Makes Item the only preferred text of its language.
    ''' </summary>
    Private Sub SetPreferred(ByVal Item As AltText)
        For Each t As AltText In mTexts
            If t.LanguageRow Is Item.LanguageRow Then t.Preferred = t Is Item
        Next
        dgvTexts.Invalidate()
    End Sub

    Private Sub dgvTexts_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvTexts.CellContentClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = colPreferred.Index Then SetPreferred(mTexts(e.RowIndex))
    End Sub

    Private Sub btRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btRemove.Click
        If dgvTexts.CurrentRow Is Nothing Then Exit Sub
        Dim Item As AltText = mTexts(dgvTexts.CurrentRow.Index)
        mTexts.Remove(Item)
        mRemoved.Add(Item)
        ' The language keeps a preferred text as long as it has one.
        If Item.Preferred Then
            For Each t As AltText In mTexts
                If t.LanguageRow Is Item.LanguageRow Then
                    SetPreferred(t)
                    Exit For
                End If
            Next
        End If
    End Sub

    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(2303, "Alternative Translations")
        colLanguage.HeaderText = ml_string(396, "Language")
        colText.HeaderText = ml_string(984, "Text")
        colPreferred.HeaderText = ml_string(2304, "Preferred")
        btRemove.Text = ml_string(2305, "Remove")
        btOK.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub

    Private Sub frmGlobalAlternatives_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
