''' <summary>
''' Builds a word index from every general text of every language in the global database, showing a
''' percent progress bar, then closes itself. The work runs once from the first Activated or Shown
''' event, on the form's own thread. The three flags link the loop to FormClosing: a close request
''' before the work ends only sets mCanceled, which the loop checks after each row and each
''' language, and mFinishing must be set before Close so the form can really close.
''' </summary>
Friend Class frmMakeWordIndex

  ''' <summary>
  ''' Guards against running the index build twice, because the handler below is wired to both
  ''' Activated and Shown.
  ''' </summary>
  Private mActivated As Boolean = False
  Private mCanceled As Boolean = False
  Private mFinishing As Boolean = False

  Private Sub frmMakeWordIndex_Activated(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles Me.Activated, Me.Shown
    Dim cultureInfo As System.Globalization.CultureInfo
    Dim languageID As Integer
    Dim neutralLanguageID As Integer
    Dim ietfLanguageTag As String
    Dim languageText As String
    Dim textID As Integer
    Dim count As Integer
    Dim total As Integer
    Dim percent_prev As Integer

    Try

      If Not mActivated Then
        mActivated = True
        Me.Cursor = Cursors.WaitCursor
        If gdb IsNot Nothing Then
          gdb.GeneralTexts_Fill()
          count = 0
          percent_prev = 0
          total = gdb.GeneralTexts.Count
          pbWordIndex.Minimum = 0
          pbWordIndex.Value = 0
          pbWordIndex.Maximum = 100
          For Each row_language As IGdbLanguagesRow In gdb.Languages
            languageID = row_language.LanguageID
            neutralLanguageID = row_language.NeutralID
            ietfLanguageTag = row_language.IetfLanguageTag
            Try
              ' An unknown or invalid tag makes the constructor throw, so these texts are indexed
              ' with InvariantCulture instead of being skipped.
              cultureInfo = New System.Globalization.CultureInfo(ietfLanguageTag)
            Catch ex As Exception
              cultureInfo = System.Globalization.CultureInfo.InvariantCulture
            End Try
            ' count and total span all languages, so the bar climbs once from 0 to 100 over the
            ' whole job.
            For Each row_text As IGdbGeneralTextsRow In gdb.GeneralTexts.Select( _
                                                         "LanguageID = " & CStr(languageID))
              languageText = row_text.LanguageText
              textID = row_text.TextID
              ' Words are indexed under the neutral language ID, not the row's own language ID.
              gdb.AddWordIndex(languageText, neutralLanguageID, cultureInfo, textID)
              count += 1
              ' VB "/" divides as Double, and percent_prev is rounded up to a whole percent. With
              ' total = 400, row 1 (0.25) shows 1 %, and row 5 (1.25) shows 2 %. total is not zero
              ' here because this runs only inside a row loop.
              If 100 * count / total > percent_prev Then
                percent_prev = CInt(Math.Ceiling(100 * count / total))
                pbWordIndex.Text = String.Format("{0} %", percent_prev)
                pbWordIndex.Value = percent_prev
                pbWordIndex.Refresh()
              End If
              If mCanceled Then
                Exit For
              End If
            Next
            If mCanceled Then
              Exit For
            End If
          Next
        End If
        ' Must come before Close, or FormClosing would cancel the close and only set mCanceled.
        mFinishing = True
        Me.Close()
      End If

    Catch ex As Exception
      ' Also set on error so the form can still be closed afterwards.
      mFinishing = True
      Me.Cursor = Cursors.Default
      With New frmError
        .ShowError(ex, "Unhandled error")
      End With
    End Try
  End Sub

  Private Sub frmMakeWordIndex_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' A close request during the work is refused and becomes a cancel request for the loop.
    If Not mFinishing Then
      mCanceled = True
      e.Cancel = True
    End If
  End Sub

  Protected Overridable Sub ml_UpdateControls()
    Me.Text = ml_string(65, "Multi-Language")
    lblTitle.Text = ml_string(871, "Creating Word Index in Global Database")
  End Sub
  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
    ml_UpdateControls()
    AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
  End Sub
  Private Sub frmMakeWordIndex_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    ' Undoes the subscription made in New.
    RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
  End Sub
End Class
