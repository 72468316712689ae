' Shows a modal grid of languages from which the user picks targets for online translation by
' either the Microsoft or the Google translator. GetOnlineTranslationLanguages stores the
' collection and translator, clears Selected on languages that translator lacks, sorts the list,
' binds the grid and shows the dialog. The grid events and the All, None and Invert buttons then
' keep that rule, grey out unsupported rows and recount the selection, so OK is enabled only while
' at least one language is selected. Captions come from ml_string and are reapplied whenever the
' runtime raises LanguageChanged.
Imports MlRuntime.MlRuntime.MLString
Imports MultiLang.modGlobal

Friend Class frmMicrosoftTranslator

    ''' <summary>
    ''' Number of selected languages found by the last CountLanguagesAndEnableOK run.
    ''' </summary>
    Private mLangCount As Integer
    ''' <summary>
    ''' Stays False until the grid is bound, so CellValueChanged events raised while the grid is
    ''' being set up are ignored.
    ''' </summary>
    Private mInitialised As Boolean = False
    Private mLanguageList As MyCultureInfoCollection
    ''' <summary>
    ''' Decides which support flag TranslatorSupport reads; GetOnlineTranslationLanguages sets it
    ''' before any check is made.
    ''' </summary>
    Private mOnlineTranslator As enumOnlineTranslator = enumOnlineTranslator.otGoogle

    ''' <summary>
    ''' Returns the support flag for the current translator; any other enum value falls out of the
    ''' Select and yields False, the default result of a Boolean function.
    ''' </summary>
    Private Function TranslatorSupport(ByVal mci As MyCultureInfo) As Boolean

        Select Case mOnlineTranslator
            Case enumOnlineTranslator.otMicrosoft
                Return mci.MicrosoftTranslatorSupport
            Case enumOnlineTranslator.otGoogle
                Return mci.GoogleTranslatorSupport
        End Select

    End Function

    Public Function GetOnlineTranslationLanguages(ByVal Languages As MyCultureInfoCollection, ByVal ot As enumOnlineTranslator) As System.Windows.Forms.DialogResult

        mOnlineTranslator = ot
        mLanguageList = Languages
        ' Any value other than otMicrosoft takes the Google branch for the column binding and
        ' titles.
        If mOnlineTranslator = enumOnlineTranslator.otMicrosoft Then
            colSupported.DataPropertyName = "MicrosoftTranslatorSupport"
            Me.Text = "Microsoft Translator"
            lblStatus.Text = modGlobal.OnlineTranslationStatusText(MTStatus)
        Else
            colSupported.DataPropertyName = "GoogleTranslatorSupport"
            Me.Text = "Google Translator"
            lblStatus.Text = modGlobal.OnlineTranslationStatusText(GTStatus)
        End If

        dgvLanguages.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 10.0, Drawing.FontStyle.Regular)
        ' Clearing Selected before binding means an unsupported language never starts ticked and
        ' never counts toward enabling OK.
        For Each mci As MyCultureInfo In mLanguageList
            If Not TranslatorSupport(mci) Then mci.Selected = False
        Next
        mLanguageList.Sort()

        dgvLanguages.AutoGenerateColumns = False
        dgvLanguages.DataSource = mLanguageList
        ' Set only after DataSource is assigned, so the change events raised by binding are
        ' skipped.
        mInitialised = True
        CountLanguagesAndEnableOK()
        Return ShowDialog()

    End Function

    Private Sub dgvLanguages_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLanguages.CellValueChanged
        Try
            If mInitialised Then
                If e.RowIndex >= 0 Then
                    ' A tick placed on an unsupported row is undone here, so the selection stays
                    ' limited to supported languages.
                    Dim mci As MyCultureInfo = TryCast(dgvLanguages.Rows(e.RowIndex).DataBoundItem, MyCultureInfo)
                    If Not mci Is Nothing Then
                        If Not TranslatorSupport(mci) Then
                            mci.Selected = False
                        End If
                    End If
                End If
                ' Recounts after every change, including events whose RowIndex is -1.
                CountLanguagesAndEnableOK()
            End If
        Catch ex As Exception
            ' it's OK
        End Try
    End Sub

    Private Sub dgvLanguages_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvLanguages.RowPrePaint

        Try
            If e.RowIndex >= 0 Then
                Dim mci As MyCultureInfo = TryCast(dgvLanguages.Rows(e.RowIndex).DataBoundItem, MyCultureInfo)
                If Not mci Is Nothing Then
                    If TranslatorSupport(mci) Then
                        ' White marks a row the user may select; Gainsboro marks one whose tick
                        ' will always be cleared.
                        dgvLanguages.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                    Else
                        dgvLanguages.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Gainsboro
                    End If
                End If
            End If
        Catch ex As Exception
            ' not a problem
        End Try

    End Sub

    Private Sub btLangAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLangAll.Click
        SelectDeselectAllLanguages(True)
    End Sub

    Private Sub btLangNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLangNone.Click
        SelectDeselectAllLanguages(False)
    End Sub

    ''' <summary>
    ''' Flips only supported rows: with supported A selected, supported B unselected and unsupported
    ''' C unselected, A becomes unselected, B selected and C is left unselected.
    ''' </summary>
    Private Sub btLangInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLangInvert.Click
        Try

            For Each mci As MyCultureInfo In mLanguageList
                If TranslatorSupport(mci) Then
                    mci.Selected = Not mci.Selected
                End If
            Next
            ' The flags were changed in the bound objects rather than through the cells, so the
            ' grid is redrawn to show them.
            dgvLanguages.Refresh()

            CountLanguagesAndEnableOK()

        Catch ex As Exception

            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")

        End Try
    End Sub

    Private Sub SelectDeselectAllLanguages(ByVal Value As Boolean)

        Try
            For Each mci As MyCultureInfo In mLanguageList
                If TranslatorSupport(mci) Then
                    mci.Selected = Value
                End If
            Next
            dgvLanguages.Refresh()
            CountLanguagesAndEnableOK()
        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Counts over the whole bound list, not the visible grid rows.
    ''' </summary>
    Private Sub CountLanguagesAndEnableOK()
        mLangCount = 0
        For Each mci As MyCultureInfo In mLanguageList
            If mci.Selected Then
                mLangCount = mLangCount + 1
            End If
        Next
        btOK.Enabled = mLangCount > 0
    End Sub

    Protected Overridable Sub ml_UpdateControls()
        ' A later LanguageChanged replaces the translator name set by
        ' GetOnlineTranslationLanguages with this generic caption.
        Me.Text = ml_string(1259, "Online Translation")
        Me.btCancel.Text = ml_string(43, "Cancel")
        Me.btHelp.Text = ml_string(44, "Help")
        Me.btLangAll.Text = ml_string(123, "All")
        Me.btLangInvert.Text = ml_string(125, "Invert")
        Me.btLangNone.Text = ml_string(124, "None")
        Me.btOK.Text = ml_string(40, "OK")
        Me.colSupported.HeaderText = ml_string(1260, "Supported")
        Me.colVisibleName.HeaderText = ml_string(396, "Language")
        Me.lblTitle.Text = ml_string(1259, "Online Translation")
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ml_UpdateControls()
        ' Removed again in the Disposed handler, so the runtime event stops calling into this form
        ' once it is disposed.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    Private Sub frmMicrosoftTranslator_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
