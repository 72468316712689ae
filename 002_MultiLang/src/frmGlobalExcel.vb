' Runs a five-page wizard that copies translation texts between the global translation database
' (modGlobal.gdb) and one worksheet of an Excel file, driving Excel through late-bound COM
' automation. ShowExcelDialog starts Excel under the en-US culture, shows the form modally, and
' then closes the workbook, quits Excel and restores the thread culture. SetStep moves between the
' stacked panels, opens the workbook and fills the worksheet and language lists on demand, and
' OkToGotoNextStep decides whether Next or Finish can be pressed. Export writes row 1 as IETF tag
' headers, with one column per selected language and one row per used string ID. Import reads
' those headers back and treats column 1 as the key text of each row. ExcelWorkbook, NewFile,
' WorksheetsReadFromFile, InitLanguageDone and mLangs carry state from one page to the next.
Option Explicit On

Imports System.Globalization
Imports System.ComponentModel
Imports MultiLang.MlRuntime

Partial Friend Class frmGlobalExcel
    Inherits System.Windows.Forms.Form

    ' So that we don't have to refer to the Excel constants explicitly
    Private Const xlWorkbookNormal As Int32 = -4143
    Private Const xlExcel8 As Int32 = 56

    ''' <summary>
    ''' Export always proposes this sheet name. Import picks it automatically only when the file
    ''' already contains a sheet with exactly this name, and btUseProjectName is enabled only in
    ''' those cases.
    ''' </summary>
    Private Const DefaultSheetName As String = "Global Translations"

    ''' <summary>
    ''' Current wizard page; it is changed only through SetStep, which also updates the panels and
    ''' buttons to match.
    ''' </summary>
    Private CurrentStep As enumSteps

    ''' <summary>
    ''' Value returned by ShowExcelDialog. It starts as Cancel on each call and becomes OK only
    ''' after an import finishes without throwing; an export leaves it unchanged.
    ''' </summary>
    Private mResponse As System.Windows.Forms.DialogResult
    ''' <summary>
    ''' Both pictures are rebuilt from ilForStWorksheet on each ShowExcelDialog call, indexed by
    ''' enumImages.
    ''' </summary>
    Private mChecked As stdole.StdPicture
    Private mUnchecked As stdole.StdPicture

    ''' <summary>
    ''' The numeric order matters: GetNextStep and GetPrevStep walk it, and btBack is enabled only
    ''' above stepFirst. stepDirection and stepFirst share 0, and stepLast and stepProgress share 4.
    ''' </summary>
    Private Enum enumSteps
        stepFirst = 0
        stepDirection = stepFirst
        stepFile = 1
        stepWorksheet = 2
        stepLanguages = 3
        stepProgress = 4
        stepLast = 4
    End Enum

    Private Enum enumImages
        imUnchecked = 0
        imChecked = 1
    End Enum

    Private mOutputPane As EnvDTE.OutputWindowPane
    ''' <summary>
    ''' Late-bound Excel.Application, created by ShowExcelDialog and quit after the modal dialog
    ''' returns.
    ''' </summary>
    Private ExcelApp As Object
    ''' <summary>
    ''' The single workbook this form keeps open. SetStep opens it for an existing file and DoExport
    ''' creates it for a new one. It is closed without saving when another file is chosen or when
    ''' the dialog ends.
    ''' </summary>
    Private ExcelWorkbook As Object
    ''' <summary>
    ''' True when the chosen path did not exist on entering the worksheet page. DoExport uses it to
    ''' choose between Add plus SaveAs and a plain Save, and sets it to False after a successful
    ''' SaveAs.
    ''' </summary>
    Private NewFile As Boolean
    ''' <summary>
    ''' Path whose worksheet names are now in cboWorksheet. The worksheet page rereads the file only
    ''' when txtFilename differs from it, and the direction handlers clear it to force that reread.
    ''' </summary>
    Private WorksheetsReadFromFile As String
    ''' <summary>
    ''' True once mLangs has been built for the current file and sheet. It is reset when the file is
    ''' reread or the worksheet text changes.
    ''' </summary>
    Private InitLanguageDone As Boolean
    ''' <summary>
    ''' Grid rows bound to dgvLanguages. Selected decides which languages are imported or exported,
    ''' and ExcelColumn gives the import column in the used range.
    ''' </summary>
    Private mLangs As List(Of clsImportLangListItem)

    ''' <summary>
    ''' Localizes captions, stacks the pages, and subscribes to the shared LanguageChanged event so
    ''' captions follow a runtime language switch; the Disposed handler removes that subscription.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ml_UpdateControls()
        AdjustFormSize()

        '//----- use .CHM file -----
        HelpProvider1.HelpNamespace = modGlobal.AddInSettings.HelpFileName
        '//-------------------------

        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    ''' <summary>
    ''' Stacks Panel2 to Panel5 exactly over Panel1, so BringToFront alone decides which page shows.
    ''' Panel1.Left serves as both the left and top margin, and the client area ends that same
    ''' margin past btFinish. With Panel1.Left 8 and btFinish at Left 400, Width 75, Top 300, Height
    ''' 23, the client size becomes 483 by 331.
    ''' </summary>
    Private Sub AdjustFormSize()

        Dim lc As Int32 = Panel1.Left
        Panel2.SetBounds(lc, lc, Panel1.Width, Panel1.Height)
        Panel3.SetBounds(lc, lc, Panel1.Width, Panel1.Height)
        Panel4.SetBounds(lc, lc, Panel1.Width, Panel1.Height)
        Panel5.SetBounds(lc, lc, Panel1.Width, Panel1.Height)
        SetClientSizeCore(btFinish.Left + btFinish.Width + lc, btFinish.Top + btFinish.Height + lc)

    End Sub

    ''' <summary>
    ''' Entry point for the wizard. It returns mResponse, and through LanguageAdded it reports
    ''' whether the database gained languages, which an import does when it adds cultures that were
    ''' not yet in the project.
    ''' </summary>
    Public Function ShowExcelDialog(ByVal IsLicensed As Boolean, _
                                    ByVal OutputPane As EnvDTE.OutputWindowPane, _
                                    ByRef LanguageAdded As Boolean) As System.Windows.Forms.DialogResult

        ' The response and the wizard state are reset on each call, so a reused form starts again
        ' at the first page and rereads its file.
        mResponse = System.Windows.Forms.DialogResult.Cancel
        mOutputPane = OutputPane

        'Set images for the listview control
        mChecked = modGlobal.OLECvt.ToOLEPic(ilForStWorksheet.Images(CInt(enumImages.imChecked)))
        mUnchecked = modGlobal.OLECvt.ToOLEPic(ilForStWorksheet.Images(CInt(enumImages.imUnchecked)))

        'Get number of languages
        Dim oldLanguageCount As Int32 = modGlobal.gdb.Languages.Count

        ' With WorksheetsReadFromFile empty, the first visit to the worksheet page always reads
        ' the file.
        NewFile = True
        WorksheetsReadFromFile = ""
        InitLanguageDone = False

        'Force US culture to avoid problems with Excel
        Dim CurrentCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim USCulture As CultureInfo = CultureInfo.CreateSpecificCulture("en-Us")
        Try
            Threading.Thread.CurrentThread.CurrentCulture = USCulture

            'Start Excel
            Try
                ' A failed CreateObject is caught and leaves ExcelApp as Nothing, which routes to
                ' the message below instead of showing the wizard.
                ExcelApp = CreateObject("Excel.Application")
            Catch
                ExcelApp = Nothing
            End Try
            If ExcelApp Is Nothing Then
                clsMessage.ShowMessage(MLString.ml_string(324, "Unable to start Excel.") & vbCrLf & _
                                       MLString.ml_string(325, "Excel must be installed to perform Excel Import or Export."), _
                                       System.Windows.Forms.MessageBoxButtons.OK, _
                                       System.Windows.Forms.MessageBoxIcon.Exclamation, _
                                       System.Windows.Forms.MessageBoxDefaultButton.Button1)
            Else
                'Set default filename
                Dim userpath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
                ' The default file goes in a MultiLang folder under the common documents folder.
                ' CreateDirectory makes that folder when it is missing, so SaveAs has a valid path
                ' for a new file.
                Dim FileDir As String = userpath & "\MultiLang"
                System.IO.Directory.CreateDirectory(FileDir)
                txtFilename.Text = FileDir & "\GlobalTranslations.xls"

                'Start at the first step
                SetStep(enumSteps.stepDirection)

                ' Blocks until Cancel or Finish calls Close; all import and export work happens
                ' inside this modal loop, before the cleanup below.
                ShowDialog()

                If Not ExcelWorkbook Is Nothing Then
                    ' Passing False closes without saving, because an export has already saved its
                    ' own changes.
                    ExcelWorkbook.Close(False)
                    ExcelWorkbook = Nothing
                End If

                'Shutdown Excel
                ExcelApp.Quit()
                ExcelApp = Nothing

                '
                ' This seems to be necessary in order to release the underlying COM objects
                ' hanging around in the garbage collector
                '
                Try
                    System.GC.Collect()
                    System.GC.WaitForPendingFinalizers()
                    System.GC.Collect()
                    System.GC.WaitForPendingFinalizers()
                Catch ex As Exception
                End Try
            End If

        Finally
            ' Runs in Finally so the caller's culture comes back even when starting or driving
            ' Excel throws.
            Threading.Thread.CurrentThread.CurrentCulture = CurrentCulture
        End Try

        'Work out if we added a language here
        LanguageAdded = (modGlobal.gdb.Languages.Count > oldLanguageCount)
        Return mResponse

    End Function

    ''' <summary>
    ''' Closes the form without changing mResponse, so the caller gets Cancel unless an import has
    ''' already completed.
    ''' </summary>
    Private Sub btCancel_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btCancel.Click

        Try
            Close()
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Handles btFinish; like Cancel it only closes, and the result comes from mResponse.
    ''' </summary>
    Private Sub btOK_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles btFinish.Click

        Try
            Close()
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Moves forward only when the current page is valid; SetStep then checks the new page again.
    ''' </summary>
    Private Sub btNext_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btNext.Click

        Try
            If OkToGotoNextStep() Then
                SetStep(GetNextStep())
            End If
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Going back needs no check; on the first page GetPrevStep returns that same page.
    ''' </summary>
    Private Sub btBack_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btBack.Click

        Try
            SetStep(GetPrevStep)
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btHelp.Click

        Try
            System.Windows.Forms.Help.ShowHelp(Me, modGlobal.AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' The last page maps to itself, and any value outside the enum falls back to the first page.
    ''' </summary>
    Private Function GetNextStep() As enumSteps

        Select Case CurrentStep
            Case enumSteps.stepDirection
                Return enumSteps.stepFile
            Case enumSteps.stepFile
                Return enumSteps.stepWorksheet
            Case enumSteps.stepWorksheet
                Return enumSteps.stepLanguages
            Case enumSteps.stepLanguages
                Return enumSteps.stepProgress
            Case enumSteps.stepProgress
                Return enumSteps.stepProgress
            Case Else
                Return enumSteps.stepDirection
        End Select

    End Function

    Private Function GetPrevStep() As enumSteps

        Select Case CurrentStep
            Case enumSteps.stepDirection
                Return enumSteps.stepDirection
            Case enumSteps.stepFile
                Return enumSteps.stepDirection
            Case enumSteps.stepWorksheet
                Return enumSteps.stepFile
            Case enumSteps.stepLanguages
                Return enumSteps.stepWorksheet
            Case enumSteps.stepProgress
                Return enumSteps.stepLanguages
            Case Else
                Return enumSteps.stepDirection
        End Select

    End Function

    ''' <summary>
    ''' Tells whether the current page holds enough to continue. On the progress page bOK stays
    ''' False, so SetStep leaves Finish disabled until btStart runs.
    ''' </summary>
    Private Function OkToGotoNextStep() As Boolean

        Dim bOK As Boolean = False

        Select Case CurrentStep
            Case enumSteps.stepDirection
                If optExport.Checked Or optImport.Checked Then
                    bOK = True
                End If
            ' Import needs an existing file; export accepts any non-empty name, because a missing
            ' file is created later.
            Case enumSteps.stepFile
                If txtFilename.Text <> "" Then
                    If optImport.Checked Then
                        If System.IO.File.Exists(txtFilename.Text) Then
                            bOK = True
                        End If
                    Else
                        bOK = True
                    End If
                End If
            Case enumSteps.stepWorksheet
                If cboWorksheet.Text <> "" Then
                    bOK = True
                End If
            ' Needs at least one selected language; a list that has not been built yet counts as
            ' not ready.
            Case enumSteps.stepLanguages
                If Not (mLangs Is Nothing) Then
                    For Each lang As clsImportLangListItem In mLangs
                        If lang.Selected Then
                            bOK = True
                            Exit For
                        End If
                    Next
                End If
            Case enumSteps.stepProgress
                '
                ' Should never get this
                '

        End Select

        Return bOK

    End Function

    ''' <summary>
    ''' Shows the page for NewStep, does that page's one-time work, and then sets Back, Next and
    ''' Finish.
    ''' </summary>
    Private Sub SetStep(ByVal NewStep As enumSteps)

        CurrentStep = NewStep

        Select Case CurrentStep
            Case enumSteps.stepDirection
                Me.Panel1.BringToFront()
            Case enumSteps.stepFile
                Me.Panel2.BringToFront()
            Case enumSteps.stepWorksheet
                Me.Panel3.BringToFront()
            Case enumSteps.stepLanguages
                Me.Panel4.BringToFront()
            Case enumSteps.stepProgress
                Me.Panel5.BringToFront()
        End Select

        btBack.Enabled = CurrentStep > enumSteps.stepFirst

        Select Case CurrentStep
            Case enumSteps.stepDirection

            Case enumSteps.stepFile

            Case enumSteps.stepWorksheet
                ' Going Back and Next again with the same path keeps the open workbook, the sheet
                ' choice and the language selections.
                If WorksheetsReadFromFile <> txtFilename.Text Then
                    If System.IO.File.Exists(txtFilename.Text) Then
                        ' Existence is checked at this moment and drives both the import check
                        ' below and the save path used by DoExport.
                        Me.NewFile = False
                    Else
                        Me.NewFile = True
                    End If

                    'Close any open workbook
                    If Not Me.ExcelWorkbook Is Nothing Then
                        Me.ExcelWorkbook.Close(False)
                        Me.ExcelWorkbook = Nothing
                    End If

                    Me.InitLanguageDone = False

                    'Set dropdown/editable control
                    If optImport.Checked Then
                        ' Import may choose only sheets that exist in the file, while export may
                        ' type a new sheet name.
                        Me.cboWorksheet.DropDownStyle = ComboBoxStyle.DropDownList
                    Else
                        Me.cboWorksheet.DropDownStyle = ComboBoxStyle.DropDown
                    End If

                    ' Set only when the file contains a sheet named DefaultSheetName; for a new
                    ' file it stays False.
                    Dim NeedDefaultWorksheet As Boolean
                    With Me.cboWorksheet.Items
                        'Clear items from list
                        .Clear()

                        'Build list
                        If Not Me.NewFile Then
                            ' The workbook stays open after listing its sheets, because
                            ' InitLanguageListForImport and both operations read it later.
                            Me.ExcelWorkbook = Me.ExcelApp.Workbooks.Open(Me.txtFilename.Text)
                            NeedDefaultWorksheet = False
                            For Each ws In Me.ExcelWorkbook.Worksheets
                                .Add(ws.Name)
                                If ws.Name = DefaultSheetName Then
                                    NeedDefaultWorksheet = True
                                End If
                            Next
                        End If
                    End With

                    'Make sure we have valid data in Me.cboWorksheet
                    If optImport.Checked Then
                        ' With no file there are no sheet names, so the DropDownList text stays
                        ' empty and Next remains disabled on this page.
                        If Me.NewFile Then
                            clsMessage.ShowMessage(MLString.ml_string(326, "File does not exist."), _
                                                   System.Windows.Forms.MessageBoxButtons.OK, _
                                                   System.Windows.Forms.MessageBoxIcon.Exclamation, _
                                                   System.Windows.Forms.MessageBoxDefaultButton.Button1)
                        Else
                            Me.btUseProjectName.Enabled = NeedDefaultWorksheet
                            ' When the default sheet is missing, the user must pick another sheet
                            ' from the list after the message.
                            If NeedDefaultWorksheet Then
                                Me.cboWorksheet.Text = DefaultSheetName
                            Else
                                clsMessage.ShowMessage(MLString.ml_string(327, "The file does not contain a worksheet with the") & vbCrLf & _
                                                       MLString.ml_string(328, "same name as the project."), _
                                                       System.Windows.Forms.MessageBoxButtons.OK, _
                                                       System.Windows.Forms.MessageBoxIcon.Exclamation, _
                                                       System.Windows.Forms.MessageBoxDefaultButton.Button1)
                            End If
                        End If
                    Else
                        ' Export always starts from the default sheet name, which is created or
                        ' cleared when the export runs.
                        Me.cboWorksheet.Text = DefaultSheetName
                        Me.btUseProjectName.Enabled = True
                    End If

                    ' Recorded only after the list has been built, so a path whose read threw is
                    ' read again on the next visit.
                    WorksheetsReadFromFile = txtFilename.Text
                End If

            Case enumSteps.stepLanguages
                ' The list is built once per file and sheet, so selections survive Back and Next
                ' until one of them changes.
                If Not Me.InitLanguageDone Then
                    If optImport.Checked Then
                        Me.InitLanguageListForImport()
                    Else
                        Me.InitLanguageListForExport()
                    End If
                    Me.InitLanguageDone = True
                End If

            Case enumSteps.stepProgress

        End Select

        ' On the progress page Next is disabled, and Finish is False here because OkToGotoNextStep
        ' never passes that page.
        If CurrentStep <> enumSteps.stepProgress Then
            btNext.Enabled = OkToGotoNextStep()
            btFinish.Enabled = False
        Else
            btNext.Enabled = False
            btFinish.Enabled = OkToGotoNextStep()
        End If

    End Sub

    ''' <summary>
    ''' Sets export captions and clears WorksheetsReadFromFile, so the worksheet page rebuilds its
    ''' list with the editable combo style.
    ''' </summary>
    Private Sub optExport_CheckedChanged(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles optExport.CheckedChanged

        Try
            If optExport.Checked Then
                btNext.Enabled = OkToGotoNextStep()
                lblTitle2.Text = MLString.ml_string(329, "Excel Export")
                lblTitle3.Text = MLString.ml_string(329, "Excel Export")
                lblTitle4.Text = MLString.ml_string(329, "Excel Export")
                lblTitle5.Text = MLString.ml_string(329, "Excel Export")
                WorksheetsReadFromFile = ""
                btStart.Text = MLString.ml_string(330, "Start Export")
            End If
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors optExport_CheckedChanged with import captions; clearing WorksheetsReadFromFile makes
    ''' the worksheet page switch to the fixed list of existing sheets.
    ''' </summary>
    Private Sub optImport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optImport.CheckedChanged

        Try
            If optImport.Checked Then
                btNext.Enabled = OkToGotoNextStep()
                lblTitle2.Text = MLString.ml_string(331, "Excel Import")
                lblTitle3.Text = MLString.ml_string(331, "Excel Import")
                lblTitle4.Text = MLString.ml_string(331, "Excel Import")
                lblTitle5.Text = MLString.ml_string(331, "Excel Import")
                WorksheetsReadFromFile = ""
                btStart.Text = MLString.ml_string(332, "Start Import")
            End If
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Import asks the dialog to require an existing file. A cancelled dialog leaves txtFilename
    ''' unchanged.
    ''' </summary>
    Private Sub btBrowse_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btBrowse.Click

        Try
            With dlgExcelFile
                .FileName = txtFilename.Text
                If optImport.Checked Then
                    .CheckFileExists = True
                Else
                    .CheckFileExists = False
                End If
                Dim retVal As System.Windows.Forms.DialogResult = .ShowDialog
                If retVal = System.Windows.Forms.DialogResult.OK Then
                    txtFilename.Text = .FileName
                    btNext.Enabled = OkToGotoNextStep()
                End If
            End With
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Lists every language in the database, unselected, with ExcelColumn set to -1 because export
    ''' assigns columns in list order. A tag that CultureInfo rejects yields a Nothing culture
    ''' instead of an exception. The In project column is hidden because every entry comes from the
    ''' project.
    ''' </summary>
    Private Sub InitLanguageListForExport()

        mLangs = New List(Of clsImportLangListItem)

        For Each lang As IGdbLanguagesRow In modGlobal.gdb.Languages
            Dim CI As CultureInfo
            Try
                CI = New CultureInfo(lang.IetfLanguageTag)
            Catch ex As Exception
                CI = Nothing
            End Try
            mLangs.Add(New clsImportLangListItem(CI, False, -1))
        Next

        Me.colInProject.Visible = False
        Me.dgvLanguages.AutoGenerateColumns = False
        Me.dgvLanguages.DataSource = mLangs

    End Sub

    ''' <summary>
    ''' Builds the selectable languages from the header row of the chosen sheet, marking which of
    ''' them already exist in the database.
    ''' </summary>
    Private Sub InitLanguageListForImport()

        mLangs = New List(Of clsImportLangListItem)

        ' Row 1 of the chosen worksheet is scanned. ExcelColumn keeps the column index, and
        ' DoImport reads the same sheet.
        For Each sh In New Object() {Me.ExcelWorkbook.Worksheets.Item(Me.cboWorksheet.Text)}
            ' Range.Cells indexes relative to the range, so ixColumn counts from the first used
            ' column. If the used range starts at column B, ixColumn 1 means column B, and
            ' DoImport reads through UsedRange the same way.
            Dim UsedRange As Object = sh.UsedRange
            With UsedRange
                Dim NumCols As Int32 = .Columns.Count
                For ixColumn As Integer = 1 To NumCols
                    Dim Cell As Object = UsedRange.Cells(1, ixColumn)
                    ' Text is the cell's displayed text, so the header must show the tag exactly
                    ' as stored in the database.
                    Dim IetfTag As String = Cell.Text
                    Dim Lang As IGdbLanguagesRow = modGlobal.gdb.Languages.FindByIetfTag(IetfTag)
                    Dim CI As CultureInfo = Nothing
                    ' In the project exactly when FindByIetfTag returns a row for this header.
                    Dim InProject As Boolean = (Not Lang Is Nothing)
                    Try
                        CI = New CultureInfo(IetfTag)
                    Catch ex As Exception
                        CI = Nothing
                    End Try
                    ' A header CultureInfo accepts becomes an entry; a header it rejects but the
                    ' database knows becomes an entry built from the stored language name; any
                    ' other header is skipped, and its column is never imported.
                    If Not CI Is Nothing Then
                        'This column represents a valid culture
                        mLangs.Add(New clsImportLangListItem(CI, InProject, ixColumn))

                    ElseIf InProject Then
                        'This column represents a language in project but NOT IETF tag
                        mLangs.Add(New clsImportLangListItem(Lang.LanguageName, IetfTag, True, ixColumn))
                        '
                        ' So where do we go from here ?
                        '
                    Else
                        'Not a valid culture
                    End If

                Next
            End With
        Next

        Me.colInProject.Visible = True
        Me.dgvLanguages.AutoGenerateColumns = False
        Me.dgvLanguages.DataSource = mLangs

    End Sub

    ''' <summary>
    ''' Only an import sets mResponse to OK. If either operation throws, the error form is shown,
    ''' although the Finally blocks in DoImport and DoExport have already re-enabled the buttons.
    ''' </summary>
    Private Sub btStart_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btStart.Click

        Try
            If optImport.Checked Then
                DoImport()
                mResponse = System.Windows.Forms.DialogResult.OK
            Else
                DoExport()
            End If
            btFinish.Enabled = True
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Maps each used column to a database language, then for each data row finds or creates the
    ''' string ID from the column-1 text and adds or updates the text of every selected language.
    ''' Buttons stay disabled during the run and are restored in Finally even on failure, with Next
    ''' kept off.
    ''' </summary>
    Private Sub DoImport()

        Dim ColumnsToLanguages As New Dictionary(Of Int32, IGdbLanguagesRow)

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        btCancel.Enabled = False
        btHelp.Enabled = False
        btNext.Enabled = False
        btBack.Enabled = False
        btFinish.Enabled = False
        btStart.Enabled = False

        Try

            ' FindByStringID below needs GeneralIds loaded, and each new ID triggers a reload so
            ' its row can be found.
            gdb.GeneralIds_Fill()

            Dim sh As Object = ExcelWorkbook.Worksheets.Item(cboWorksheet.Text)
            Dim UsedRange As Object = sh.UsedRange
            Dim NumRows As Int32 = UsedRange.Rows.Count
            Dim NumCols As Int32 = UsedRange.Columns.Count
            Dim NewStringID As Int32
            Dim CellText As String
            Dim sName As String

            ' With nothing selected, no rows are touched, but the progress text still reports
            ' completion.
            Dim LanguagesToImport As Int32 = 0
            For Each mLang As clsImportLangListItem In mLangs
                If mLang.Selected Then
                    LanguagesToImport += 1
                End If
            Next

            If LanguagesToImport > 0 Then

                For Each mLang As clsImportLangListItem In mLangs
                    ' Column 1 is always mapped, since its text is the key of each row.
                    If mLang.Selected OrElse mLang.ExcelColumn = 1 Then
                        Dim ColumnID As Int32 = mLang.ExcelColumn
                        ' A language missing from the project is first added from its culture, so
                        ' FindByIetfTag can return its row. A column that was only known by name
                        ' is marked InProject and skips this step.
                        If Not mLang.InProject Then
                            Dim NewCI As CultureInfo = New CultureInfo(mLang.IetfTag)
                            modGlobal.gdb.AddCultureInfoToGlobalDb(NewCI)
                        End If
                        Dim Lang As IGdbLanguagesRow = modGlobal.gdb.Languages.FindByIetfTag(mLang.IetfTag)
                        ' Dictionary.Add rejects a repeated key; each column appears once in
                        ' mLangs because the header scan visits it once.
                        ColumnsToLanguages.Add(ColumnID, Lang)
                    End If
                Next

                With Me.spProgress
                    .Text = MLString.ml_string(333, "Importing")
                    .Value = 0
                    ' Row 1 holds headers, so data rows are 2 to NumRows. For example, 11 used
                    ' rows give a maximum of 10, matched by one increment per row.
                    .Maximum = NumRows - 1
                    .Minimum = 0
                End With

                ' A row with empty key text is skipped but still advances the progress bar.
                For r As Integer = 2 To NumRows
                    Dim mayNeedFullLoad As Integer = 0
                    Dim KeyLanguageID As Int32 = -1
                    Dim Cell1 As Object = UsedRange.Cells(r, 1)
                    sName = Cell1.Text
                    ' The key text of a row is always read from column 1, in that column's
                    ' language. The Dictionary indexer throws KeyNotFoundException unless the
                    ' language in column 1 has a valid header.
                    Dim LangForGeneralText As IGdbLanguagesRow = ColumnsToLanguages(1)
                    If sName.Length > 0 Then
                        '
                        ' Get stringID of this general text
                        '
                        KeyLanguageID = LangForGeneralText.LanguageID
                        ' Looks for the key text in the key language. When found, the first
                        ' match's StringID is reused; otherwise a new ID is created.
                        gdb.GeneralTexts_FillByLanguageIDAndText(KeyLanguageID, sName)
                        If gdb.GeneralTexts.Count > 0 Then
                            NewStringID = gdb.GeneralTexts(0).StringID
                            mayNeedFullLoad = 1 'True
                        Else
                            NewStringID = gdb.NewStringId(KeyLanguageID)
                            gdb.GeneralIds_Fill()
                        End If
                        Dim generalIdRow As IGdbGeneralIdsRow = gdb.GeneralIds.FindByStringID(NewStringID)

                        For Each mLang As clsImportLangListItem In mLangs
                            If mLang.Selected Then
                                Dim ColumnID As Int32 = mLang.ExcelColumn
                                Dim Cell As Object = UsedRange.Cells(r, ColumnID)
                                CellText = Cell.Text
                                Dim genericTextRow As IGdbGeneralTextsRow
                                Dim Lang As IGdbLanguagesRow = ColumnsToLanguages(ColumnID)
                                If CellText.Length > 0 Then
                                    ' Chr(38) is the ampersand. Only its first occurrence is
                                    ' removed and its index kept: "&File" gives AccPos 0 and
                                    ' "File", and "Save &As" gives 5 and "Save As". The lookup
                                    ' below uses the stripped text.
                                    Dim AccPos As Integer = CellText.IndexOf(Chr(38))
                                    If AccPos >= 0 Then
                                        CellText = Replace(CellText, "&", "", 1, 1)   ' Remove underlining character
                                    End If
                                    ' If this exact text is already stored for this string and
                                    ' language, only the accelerator position is updated.
                                    ' Otherwise a new text row is added, marked as the preferred translation only
                                    ' when the string had no text at all in this language.
                                    gdb.GeneralTexts_FillByStringIDAndLanguageIDAndText(NewStringID, Lang.LanguageID, CellText)
                                    If gdb.GeneralTexts.Count = 0 Then
                                        gdb.GeneralTexts_FillByStringIDAndLanguageID(NewStringID, Lang.LanguageID)
                                        Dim PreferredTranslation As Boolean
                                        If gdb.GeneralTexts.Count = 0 Then
                                            PreferredTranslation = True
                                        Else
                                            PreferredTranslation = False
                                        End If
                                        genericTextRow = gdb.GeneralTexts.AddGeneralTextsRow(generalIdRow, Lang, CellText, AccPos, PreferredTranslation)
                                        ' A text with no ampersand has AccPos -1, which is stored
                                        ' as null instead of a position.
                                        If AccPos < 0 Then
                                            genericTextRow.SetAcceleratorPositionNull()
                                        End If

                                        gdb.GeneralTexts_Update(genericTextRow)

                                        Dim ID As Int32
                                        ' The new row's ID is taken as the highest TextID after
                                        ' the update, and that ID links the word index entries to
                                        ' the text.
                                        ID = gdb.GeneralTexts_GetMaxTextID()
                                        gdb.AddWordIndex(CellText, Lang.LanguageID, mLang.CultureInfo, ID)
                                    Else
                                        genericTextRow = gdb.GeneralTexts.Item(0)
                                        If AccPos < 0 Then
                                            genericTextRow.SetAcceleratorPositionNull()
                                        Else
                                            genericTextRow.AcceleratorPosition = AccPos
                                        End If
                                        gdb.GeneralTexts_Update(genericTextRow)
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' Runs once per data row, whether or not the row had key text, so the bar
                    ' reaches its maximum.
                    spProgress.Value += 1
                Next
            End If

            spProgress.Text = MLString.ml_string(337, "Import complete")

        Finally
            btCancel.Enabled = True
            btHelp.Enabled = True
            btNext.Enabled = False
            btBack.Enabled = True
            btFinish.Enabled = True
            btStart.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Writes the selected languages into the chosen sheet, one column each in mLangs order with
    ''' the IETF tag in row 1, placing each preferred text on the row of its string ID. Then it
    ''' saves the file. Buttons are disabled during the run and restored in Finally.
    ''' </summary>
    Private Sub DoExport()

        Dim h As New System.Collections.Hashtable

        Dim NumLanguagesToExport As Int32 = 0
        Dim LastColumn As Int32
        Dim IetfTag As String
        Dim xlSheet As Object
        Dim rowIndex As Int32
        Dim lnNumRows As Integer
        Dim strStringToAdd As String
        Dim LanguageID As Int32
        Dim Language As String
        Dim LanguageRow As IGdbLanguagesRow
        Dim ExportSuccess As Boolean = False

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        btCancel.Enabled = False
        btHelp.Enabled = False
        btNext.Enabled = False
        btBack.Enabled = False
        btFinish.Enabled = False
        btStart.Enabled = False

        Try
            modGlobal.Log("frmExport.DoExport")

            For Each lang As clsImportLangListItem In mLangs
                If lang.Selected Then
                    NumLanguagesToExport += 1
                End If
            Next

            If NumLanguagesToExport > 0 Then

                modGlobal.Log(NumLanguagesToExport & " Languages")

                'Get workbook
                If Me.NewFile Then
                    modGlobal.Log("Create new Excel worksheet")
                    If Not Me.ExcelWorkbook Is Nothing Then
                        Me.ExcelWorkbook.Close(False)
                    End If
                    ' A new file gets a fresh workbook, and its active sheet is renamed to the
                    ' chosen name.
                    Me.ExcelWorkbook = Me.ExcelApp.Workbooks.Add(-4167)
                    xlSheet = Me.ExcelWorkbook.ActiveSheet
                    xlSheet.Name = Me.cboWorksheet.Text
                Else
                    ' In an existing file the named sheet is reused after all its cells are
                    ' cleared. When Item throws because no such sheet exists, a new sheet is added
                    ' under that name.
                    Try
                        modGlobal.Log("Try to open existing worksheet: " & Me.cboWorksheet.Text)
                        xlSheet = Me.ExcelWorkbook.Worksheets.Item(Me.cboWorksheet.Text)
                        xlSheet.Cells.Clear()
                    Catch
                        modGlobal.Log("Add new worksheet: " & Me.cboWorksheet.Text)
                        xlSheet = Me.ExcelWorkbook.Worksheets.Add
                        xlSheet.Name = Me.cboWorksheet.Text
                    End Try
                End If
                'Set alignment to left
                xlSheet.Cells.HorizontalAlignment = -4131   'xlLeft

                modGlobal.Log("Write string IDs to first column")
                h.Clear()
                'Map each used string ID to its row
                rowIndex = 2
                ' Rows are assigned from 2 in the order GetUsedStringIDs yields them; row 1 is
                ' left for the headers.
                For Each stringid As Int32 In gdb.GetUsedStringIDs
                    h.Add(stringid, rowIndex)
                    rowIndex += 1
                Next

                modGlobal.Log("Initialise the progress bar")
                ' rowIndex ends at 2 plus the number of used string IDs, so this is that count.
                ' With 5 IDs, rowIndex ends at 7 and lnNumRows is 5.
                lnNumRows = rowIndex - 2

                With Me.spProgress
                    .Text = MLString.ml_string(338, "Exporting")
                    .Value = 0
                    ' One step per row per language; 5 rows and 3 languages give 15.
                    .Maximum = lnNumRows * NumLanguagesToExport
                    .Minimum = 0
                End With

                ' The first selected language lands in column 1, which an import later reads as
                ' the key text of each row.
                LastColumn = 1

                For Each lang As clsImportLangListItem In mLangs
                    If lang.Selected Then
                        Language = lang.Language
                        IetfTag = lang.IetfTag

                        LanguageRow = gdb.Languages.FindByIetfTag(IetfTag)
                        LanguageID = LanguageRow.LanguageID

                        spProgress.Text = Language
                        modGlobal.Log("Start global export: " & Language)

                        'Write heading 
                        xlSheet.Cells(1, LastColumn) = IetfTag

                        'get all texts for the given language
                        gdb.GeneralTexts_FillByLanguageIDPreferredOnlyOrdered(LanguageID)

                        'add them to the row of the corresponding StringID
                        For Each gentxt As IGdbGeneralTextsRow In gdb.GeneralTexts
                            Dim stringID As Int32 = gentxt.StringID
                            strStringToAdd = gentxt.LanguageText
                            modGlobal.Log("StringID: " & stringID & " - " & strStringToAdd)

                            ' A text starting with an apostrophe, an equals sign or a digit gets a
                            ' leading apostrophe, so Excel stores it as literal text and not as a
                            ' formula or number. For example "=SUM" is written as "'=SUM".
                            If strStringToAdd.Length > 0 Then
                                Dim firstChar As Char = strStringToAdd.Chars(0)
                                If firstChar = "'"c OrElse firstChar = "="c OrElse Char.IsDigit(firstChar) Then
                                    strStringToAdd = "'" & strStringToAdd
                                    modGlobal.Log("Leading inverted comma added for Excel")
                                End If
                            End If

                            ' Looks up the row assigned above for this string ID.
                            rowIndex = CInt(h.Item(stringID))
                            xlSheet.Cells(rowIndex, LastColumn) = strStringToAdd

                            spProgress.Value += 1
                        Next

                        'Now autofit the column width for nicer view in EXCEL
                        xlSheet.Columns(LastColumn).AutoFit()

                        ' Snaps progress to the end of this language's share. After the second
                        ' language with 5 rows it is set to 10, even when that language had fewer
                        ' texts.
                        spProgress.Value = LastColumn * lnNumRows

                        LastColumn += 1
                    End If
                Next

            End If

            xlSheet = Nothing

            ' A new file is saved under txtFilename, with the file format chosen by Excel's major
            ' version.
            If NewFile Then
                Dim excelVersion As String = ExcelApp.Version
                ' Keeps the part before the first dot or comma: "16.0" gives "16", which is 12 or
                ' more and selects xlExcel8; "11.0" gives 11 and selects xlWorkbookNormal.
                Dim ix As Int32 = excelVersion.IndexOfAny(".,".ToCharArray)
                If ix > 0 Then
                    excelVersion = excelVersion.Substring(0, ix)
                End If
                Dim ExcelMajorVersion As Int32 = CInt(excelVersion)
                Try
                    If ExcelMajorVersion < 12 Then
                        ExcelWorkbook.SaveAs(Me.txtFilename.Text, modExcelDefinitions.XlFileFormat.xlWorkbookNormal)
                    Else
                        ExcelWorkbook.SaveAs(Me.txtFilename.Text, modExcelDefinitions.XlFileFormat.xlExcel8)
                    End If
                    ExportSuccess = True
                    ' The saved workbook stays open, so a later export writes to it in place.
                    Me.NewFile = False
                Catch ex As System.Runtime.InteropServices.COMException
                    ExportSuccess = False
                End Try
            Else
                ' An existing file is saved in place; as with SaveAs, a COMException counts as
                ' failure.
                Try
                    ExcelWorkbook.Save()
                    ExportSuccess = True
                Catch ex As System.Runtime.InteropServices.COMException
                    ExportSuccess = False
                End Try
            End If
            ' On failure a message names the file; the progress text below is set either way.
            If Not ExportSuccess Then
                clsMessage.ShowMessage(String.Format("buFailed to write Excel file{0}{1}{0}This might mean that it is write protected, or that you cancelled the operation.", vbCrLf, txtFilename.Text), _
                                       System.Windows.Forms.MessageBoxButtons.OK, _
                                       System.Windows.Forms.MessageBoxIcon.None, _
                                       System.Windows.Forms.MessageBoxDefaultButton.Button1)
            End If

            spProgress.Text = "Export complete"

        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
            btCancel.Enabled = True
            btHelp.Enabled = True
            btNext.Enabled = False
            btBack.Enabled = True
            btFinish.Enabled = True
            btStart.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Resets the sheet name; the resulting TextChanged also forces the language list to be
    ''' rebuilt.
    ''' </summary>
    Private Sub btUseProjectName_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles btUseProjectName.Click

        Try
            Me.cboWorksheet.Text = DefaultSheetName
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    Private Sub cboWorksheet_TextChanged(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles cboWorksheet.TextChanged
        ' The import's language list is read from the chosen worksheet, so another sheet needs it
        ' read again.
        Me.InitLanguageDone = False
    End Sub

    ''' <summary>
    ''' A changed path keeps the page's Next state current; the worksheet page notices the new path
    ''' through WorksheetsReadFromFile.
    ''' </summary>
    Private Sub txtFilename_TextChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles txtFilename.TextChanged
        Try
            btNext.Enabled = OkToGotoNextStep()
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Sets every caption from MLString by numeric ID, with the English text as fallback. It runs
    ''' at construction and on each LanguageChanged event, and it writes generic titles and start
    ''' text over those set by optExport and optImport.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = MLString.ml_string(536, "Global Translations - Excel Import/Export")
        btAll.Text = MLString.ml_string(123, "All")
        btBack.Text = MLString.ml_string(107, "<< Back")
        btBrowse.Text = MLString.ml_string(113, "Browse")
        btCancel.Text = MLString.ml_string(43, "Cancel")
        btFinish.Text = MLString.ml_string(112, "Finish")
        btHelp.Text = MLString.ml_string(44, "Help")
        btInvert.Text = MLString.ml_string(125, "Invert")
        btNext.Text = MLString.ml_string(106, "Next >>")
        btNone.Text = MLString.ml_string(124, "None")
        btStart.Text = MLString.ml_string(119, "Start ??port")
        btUseProjectName.Text = MLString.ml_string(537, "Use Default Name")
        colIetfTag.HeaderText = MLString.ml_string(1236, "IETF Tag")
        colInProject.HeaderText = MLString.ml_string(1144, "In project")
        colVisibleName.HeaderText = MLString.ml_string(396, "Language")
        dlgExcelFile.Filter = MLString.ml_string(538, "Excel Files (*.xls)|*.xls|All Files (*.*)|*.*")
        lblSubTitle1.Text = MLString.ml_string(111, "Select Import or Export")
        lblSubTitle2.Text = MLString.ml_string(114, "Enter Filename")
        lblSubTitle3.Text = MLString.ml_string(117, "Select Worksheet")
        lblSubTitle4.Text = MLString.ml_string(115, "Select Languages")
        lblTitle1.Text = MLString.ml_string(110, "Excel Import/Export")
        lblTitle2.Text = MLString.ml_string(110, "Excel Import/Export")
        lblTitle3.Text = MLString.ml_string(110, "Excel Import/Export")
        lblTitle4.Text = MLString.ml_string(110, "Excel Import/Export")
        lblTitle5.Text = MLString.ml_string(110, "Excel Import/Export")
        optExport.Text = MLString.ml_string(108, "Export")
        optImport.Text = MLString.ml_string(109, "Import")
    End Sub

    ''' <summary>
    ''' Editing a grid cell re-evaluates whether the languages page may continue.
    ''' </summary>
    Private Sub dgvLanguages_CellValueChanged(ByVal sender As System.Object, _
                                               ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLanguages.CellValueChanged

        btNext.Enabled = OkToGotoNextStep()

    End Sub

    ''' <summary>
    ''' All, None and Invert change the bound items directly, then repaint the grid so the check
    ''' boxes show the new values.
    ''' </summary>
    Private Sub btAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAll.Click
        Try
            For Each l As clsImportLangListItem In mLangs
                l.Selected = True
            Next
            Me.dgvLanguages.Refresh()
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNone.Click
        Try
            For Each l As clsImportLangListItem In mLangs
                l.Selected = False
            Next
            Me.dgvLanguages.Refresh()
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btInvert.Click
        Try
            For Each l As clsImportLangListItem In mLangs
                l.Selected = Not l.Selected
            Next
            Me.dgvLanguages.Refresh()
        Catch ex As Exception
            Dim errorForm As New frmError
            errorForm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the handler from the shared event, so a disposed form no longer receives language
    ''' changes.
    ''' </summary>
    Private Sub frmGlobalExcel_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
