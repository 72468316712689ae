' Reads and writes the single-worksheet "Simple" spreadsheet layout through late-bound Excel
' objects. In this layout row 1 holds language headings, row 2 holds IETF tags or numeric locale
' IDs, and from row 3 on column A holds string IDs, with one text column per language and a final
' comment column. CheckWorksheetFormat decides whether a sheet has this layout,
' GetLanguagesFromWorksheet turns its header rows into importable language items, and
' ImportFromWorksheet stores the texts of the selected items' columns into the project's
' translation store. ExportToWorksheet opens or creates the workbook and sheet, lets
' ExportToOpenWorkbook write the cells, then saves and closes the file. Progress goes out through
' the three events: ProgressInit with a step total, then ProgressValue once per row and column
' handled.
Imports System.Globalization
Imports System.IO

Friend Class clsSimpleExcel

    Implements ifSpreadsheet

    Public Event ProgressText(ByVal Text As String) Implements ifSpreadsheet.ProgressText 'for updating progress bar text
    Public Event ProgressInit(ByVal InitOffset As Integer, ByVal InitMax As Integer) Implements ifSpreadsheet.ProgressInit 'to initialise the progress bar - this might actually be increased during process as more translations are read/written from database
    Public Event ProgressValue(ByVal Value As Integer) Implements ifSpreadsheet.ProgressValue 'update progress bar

    ''' <summary>
    ''' Classifies a header row by its first cell that yields a culture: a number makes it a
    ''' locale-ID line and a culture name makes it an IETF tag line. The type then decides how the
    ''' row's remaining cells are parsed.
    ''' </summary>
    Private Enum enumLineType
        ltUnknown = 0
        ltLocaleId = 1
        ltIetfTag = 2
    End Enum

    ''' <summary>
    ''' Chooses what ExportToOpenWorkbook writes into row 2 of each language column: the IETF tag
    ''' when True, or the language's ProjLanguageId number when False. Both import methods accept
    ''' either form and read a numeric row as locale IDs.
    ''' </summary>
    Friend Property ExportIetfTag As Boolean = True

    ''' <summary>
    ''' False for this format. Together with MultipleProject it reports that only one worksheet,
    ''' holding one project, is read or written.
    ''' </summary>
    Public ReadOnly Property MultipleWorksheet As Boolean Implements ifSpreadsheet.MultipleWorksheet
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property MultipleProject As Boolean Implements ifSpreadsheet.MultipleProject
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements ifSpreadsheet.Name
        Get
            Return MLString.ml_string(1540, "Simple")
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when column A holds a numeric block that runs unbroken down to the last
    ''' used row, and some row above it holds a language line that is not a project line. For
    ''' example, if column A reads blank, blank, 5, 6, 7, the data starts at row 3. Rows 1 and 2 are
    ''' then searched from column 2 on for a cell that parses as an integer or that GetCultureInfo
    ''' accepts.
    ''' </summary>
    Public Function CheckWorksheetFormat(ByVal Sheet As Object) As Boolean Implements ifSpreadsheet.CheckWorksheetFormat
        Dim bIsSimpleFormat As Boolean
        Dim lastCol As Integer
        Dim lastRow As Integer
        Dim i As Integer
        Dim j As Integer
        Dim nData As Object
        Dim bDataIsNum As Boolean
        Dim lineType As enumLineType
        Dim sData As String
        Dim cult As Globalization.CultureInfo
        Dim nLcid As Integer
        Dim bDataOK As Boolean
        Dim nDataStartRow As Integer
        Dim bSimpleLanguageLine As Boolean
        Dim e As Exception

        ' This flag only gates the header scan. It is cleared when a non-numeric cell follows the
        ' numeric block or when no numeric cell exists, while the returned value is bDataOK, which
        ' starts False.
        bIsSimpleFormat = True

        lastCol = modExcelDefinitions.LastColumn(Sheet)
        lastRow = modExcelDefinitions.LastRow(Sheet)

        'find data start row - first row that only contains numeric data
        nDataStartRow = 0
        ' The first numeric cell in column A marks the data start, and every later row must be
        ' numeric too. Any text row below the ID block therefore makes the sheet unrecognised.
        For i = 1 To lastRow     ' Get data up to the last row.
            nData = Sheet.Cells(i, 1).Value
            bDataIsNum = IsNumeric(nData)
            If nDataStartRow = 0 Then
                If bDataIsNum Then
                    nDataStartRow = i
                End If
            Else
                If Not bDataIsNum Then
                    'not in numeric part of data
                    'check for end of imported simple data 
                    bIsSimpleFormat = False
                    Exit For
                End If
            End If
        Next i

        If bIsSimpleFormat AndAlso nDataStartRow = 0 Then
            bIsSimpleFormat = False
        End If

        If bIsSimpleFormat Then
            ' Only rows above the ID block are header candidates; with data starting at row 3
            ' these are rows 1 and 2.
            For i = 1 To nDataStartRow - 1
                lineType = enumLineType.ltUnknown
                bSimpleLanguageLine = True
                For j = 2 To lastCol
                    sData = Sheet.Cells(i, j).Text

                    ' A cell reading Project, compared without regard to case or surrounding
                    ' spaces, marks a project line. The whole row is then excluded, even if an
                    ' earlier cell in it had already classified it.
                    If String.Compare(sData.Trim(), "Project", True) = 0 Then 'match for project code output
                        'ignore line
                        bSimpleLanguageLine = False
                        Exit For
                    End If

                    If sData.Trim().Length > 0 Then
                        Select Case lineType
                            Case enumLineType.ltUnknown
                                ' The first non-blank cell decides the row type. Any integer
                                ' counts as a locale ID here, valid or not; other text counts when
                                ' GetCultureInfo returns a culture for it. A thrown exception
                                ' means no culture, and the next cell is tried.
                                If Integer.TryParse(sData, nLcid) Then
                                    lineType = enumLineType.ltLocaleId
                                Else
                                    Try
                                        cult = CultureInfo.GetCultureInfo(sData)
                                    Catch e
                                        cult = Nothing
                                    End Try
                                    If Not cult Is Nothing Then
                                        lineType = enumLineType.ltIetfTag
                                    End If
                                End If
                            ' Once a row's type is known, its remaining cells only pass through
                            ' the Project check above.
                            Case enumLineType.ltLocaleId
                            Case enumLineType.ltIetfTag
                        End Select
                    End If
                Next j

                ' The first qualifying header row is enough to accept the sheet, so later header
                ' rows are not examined.
                If bSimpleLanguageLine AndAlso lineType <> enumLineType.ltUnknown Then
                    bDataOK = True
                    Exit For
                End If
            Next i
        End If

        Return bDataOK

    End Function

    ''' <summary>
    ''' Builds one import item per header cell that parses as a culture, recording the culture,
    ''' whether the project already has it, and the cell's column so the import can read that column
    ''' later. Header rows are scanned from the top until column A turns numeric, and each row's
    ''' first parseable cell fixes whether its other cells are read as locale IDs or as tags.
    ''' Returns Nothing when no header row yields a culture, so callers must check the result.
    ''' </summary>
    Public Function GetLanguagesFromWorksheet(ByVal MLProject As clsProject, ByVal Sheet As Object) As List(Of clsImportLangListItem) Implements ifSpreadsheet.GetLanguagesFromWorksheet
        Dim LanguageList As List(Of clsImportLangListItem)
        Dim lastCol As Integer
        Dim lastRow As Integer
        Dim i As Integer
        Dim j As Integer
        Dim nData As Object
        Dim bDataIsNum As Boolean
        Dim lineType As enumLineType
        Dim sData As String
        Dim exEcx1, exEcx2, exEcx3, exEcx4 As Exception
        Dim bInProj As Boolean
        Dim langItem As clsImportLangListItem

        ' Stays Nothing unless some row's first parseable cell gives a culture; that is how
        ' callers tell that the sheet carries no language line.
        LanguageList = Nothing

        lastCol = modExcelDefinitions.LastColumn(Sheet)
        lastRow = modExcelDefinitions.LastRow(Sheet)

        For i = 1 To lastRow     ' Get data up to the last row.
            nData = Sheet.Cells(i, 1).Value
            bDataIsNum = IsNumeric(nData)
            lineType = enumLineType.ltUnknown
            ' A numeric cell in column A means the string-ID rows have begun, so no header rows
            ' follow.
            If bDataIsNum Then
                Exit For
            End If

            For j = 2 To lastCol
                ' Declared with initialisers inside the cell loop, so each cell starts with no
                ' culture. A cell that fails to parse adds nothing, and the other cells keep their
                ' own column numbers.
                Dim nLanguageId As Integer = 0
                Dim culture As CultureInfo = Nothing
                sData = Sheet.Cells(i, j).Text
                If sData.Trim().Length > 0 Then
                    Select Case lineType
                        ' Each newly classified row starts a fresh list, so a later row that also
                        ' yields cultures replaces the items collected from an earlier locale-ID
                        ' row.
                        Case enumLineType.ltUnknown
                            ' An integer that is not a valid locale ID makes the constructor
                            ' throw. The row then stays unclassified, and the next cell gets
                            ' another chance to classify it.
                            If Integer.TryParse(sData, nLanguageId) Then 'LCID 
                                Try
                                    culture = New System.Globalization.CultureInfo(nLanguageId)
                                    LanguageList = New List(Of clsImportLangListItem) 'This is to indicate that we will actually get some languages from this worksheet
                                    lineType = enumLineType.ltLocaleId
                                Catch exEcx1
                                End Try
                            Else
                                Try 'IETF tag
                                    culture = System.Globalization.CultureInfo.GetCultureInfo(sData)
                                    LanguageList = New List(Of clsImportLangListItem) 'This is to indicate that we will actually get some languages from this worksheet
                                    lineType = enumLineType.ltIetfTag
                                Catch exEcx2
                                    'no language info at start of simple file header list - ignore line
                                End Try
                            End If
                        ' In a locale-ID row, non-integer text and numbers that are not valid
                        ' locale IDs are skipped silently.
                        Case enumLineType.ltLocaleId
                            If Integer.TryParse(sData, nLanguageId) Then 'LCID 
                                Try
                                    culture = New System.Globalization.CultureInfo(nLanguageId)
                                Catch exEcx3
                                End Try
                            End If
                        ' In a tag row every non-blank cell goes to GetCultureInfo, and cells it
                        ' rejects are skipped. The comment column written by the export has an
                        ' empty row 2, so it never becomes a language.
                        Case enumLineType.ltIetfTag
                            Try
                                culture = System.Globalization.CultureInfo.GetCultureInfo(sData)
                            Catch exEcx4
                            End Try
                    End Select

                    If Not culture Is Nothing Then
                        ' InProject later decides whether ImportFromWorksheet looks the language
                        ' up or adds it to the project.
                        bInProj = MLProject.Languages.ExistsByIetfTag(culture.Name)
                        langItem = New clsImportLangListItem(culture, bInProj, j)
                        ' The original language is listed but unselected, so its texts are only
                        ' imported if the user ticks it.
                        If MLProject.IsOriginalLanguage(culture) Then
                            langItem.Selected = False 'do not select original language by default
                        End If
                        LanguageList.Add(langItem)
                    End If
                End If
            Next j

            ' A tag row ends the scan, while after a locale-ID row the scan goes on. For example,
            ' a row holding de-DE in column 2 and fr-FR in column 3 yields two items with
            ' ExcelColumn 2 and 3, and the loop stops at that row.
            If lineType = enumLineType.ltIetfTag Then
                Exit For
            End If
        Next i

        Return LanguageList
    End Function

    ''' <summary>
    ''' Writes the texts of each selected language column into the project, reading every row from
    ''' row 3 on. An empty cell drops the stored text; a non-empty one is stored with the Excel
    ''' import status, and an ID missing from the store is created first. Languages not yet in the
    ''' project are added and flagged through LangAdded. Changed IDs are collected in
    ''' OrigIDsForProject under the project name, and components using a changed ID are marked
    ''' dirty. LanguageList must come from GetLanguagesFromWorksheet for this sheet, because its
    ''' column numbers are used as they are.
    ''' </summary>
    Public Sub ImportFromWorksheet(ByVal MLProject As clsProject, _
                                   ByVal Sheet As Object, _
                                   ByVal UpdateStatusOfAllTexts As Boolean, _
                                   ByVal UseEscapeSequences As Boolean, _
                                   ByVal LanguageList As List(Of clsImportLangListItem), _
                                   ByRef LangAdded As Boolean, _
                                   ByRef OrigIDsForProject As Wintellect.PowerCollections.OrderedMultiDictionary(Of String, Integer)) Implements ifSpreadsheet.ImportFromWorksheet

        Dim IetfTag As String
        Dim row As Integer
        Dim j As Integer
        Dim lastCol As Integer
        Dim lastRow As Integer
        Dim nStringId As Integer
        Dim langitem As clsImportLangListItem
        Dim sStringText As String
        Dim nItemCount As Integer
        Dim nItemNumber As Integer
        Dim Status As ITranslationStore.AddTranslationStatus
        Dim UsedRange As Object

        Try
            ' Bulk mode is on for the whole import and is switched off in the Finally block, so it
            ' is also reset when the import stops early or throws.
            MLProject.TranslationStore.BulkUpdate = True

            ' The option is saved to the registry before any text is read, so it persists even if
            ' the import then fails.
            modGlobal.AddInSettings.ImportSetStatusOfAllTexts = UpdateStatusOfAllTexts
            modGlobal.AddInSettings.SaveToRegistry()

            ' Get the scope of data (rows and columns) of the spreadsheet.
            UsedRange = Sheet.UsedRange
            ' Counts come from UsedRange, and cells are read through UsedRange.Cells, so positions
            ' are relative to the used range. They match sheet positions when the used range
            ' begins at A1.
            lastRow = UsedRange.Rows.Count
            lastCol = UsedRange.Columns.Count

            ' Only selected items count. The total sizes the progress bar, and a list with nothing
            ' selected skips the import.
            nItemCount = 0
            For Each langitem In LanguageList
                If langitem.Selected Then
                    nItemCount += 1
                End If
            Next

            modGlobal.Log("Importing from strings worksheet")
            modGlobal.Log("{0} languages to import", nItemCount)
            modGlobal.Log("Excel range contains {0} lines and {1} columns", lastRow, lastCol)

            'if we got languages
            If nItemCount > 0 Then
                nItemNumber = 0

                RaiseEvent ProgressText(MLString.ml_string(333, "Importing"))
                ' One step per data row per selected language, since rows 1 and 2 are headers. Two
                ' languages and a used range of 12 rows give 2 × 10 = 20 steps, matching the
                ' ProgressValue calls below.
                RaiseEvent ProgressInit(0, nItemCount * (lastRow - 2))

                'first all needed forms and controls
                Dim FormsAndControlsList As New Wintellect.PowerCollections.OrderedMultiDictionary(Of Integer, clsFormOrControl)(False)
                Dim nodeList As List(Of clsLanguageGridRow) = modNewGridsUtil.GetEnabledNodesForProjectAllGrids(MLProject)
                For Each node In nodeList
                    If node.StringId <> -1 Then
                        Dim oFormOrControl As clsFormOrControl = MLProject.FormsAndControls.FindByInternalName(node.ComponentName)
                        If oFormOrControl IsNot Nothing Then
                            FormsAndControlsList.Add(node.StringId, oFormOrControl)
                        End If
                    End If
                Next

                For Each langitem In LanguageList
                    If langitem.Selected Then
                        Dim oMLLanguage As MyCultureInfo = Nothing

                        ' A language missing from the project is created from its tag and added to
                        ' the project database before its texts are stored.
                        If langitem.InProject Then
                            oMLLanguage = MLProject.Languages.GetByIetfTag(langitem.IetfTag)
                        Else
                            Dim cult As New System.Globalization.CultureInfo(langitem.IetfTag)
                            oMLLanguage = New MyCultureInfo(cult)
                            MLProject.Languages.AddToPdb(oMLLanguage, MLProject.TranslationStore)
                            ' LangAdded is only ever set to True here, so the caller must
                            ' initialise it to False.
                            LangAdded = True
                        End If

                        Dim bIsOriginal As Boolean = MLProject.IsOriginalLanguage(langitem.IetfTag)

                        j = langitem.ExcelColumn

                        ' Row 1 of the column holds the heading, which only serves as progress
                        ' text.
                        IetfTag = UsedRange.Cells(1, j).Value

                        modGlobal.LogHorizontalLine()
                        modGlobal.Log("Importing texts from column {0}, Language {1}", j, oMLLanguage.IetfTag)
                        modGlobal.LogHorizontalLine()

                        RaiseEvent ProgressText(IetfTag)
                        ' Rows 1 and 2 hold heading and language code, so IDs start at row 3,
                        ' where the export writes the first ID.
                        For row = 3 To lastRow      ' Import strings from all rows.
                            Dim bDoImport As Boolean

                            nStringId = UsedRange.Cells(row, 1).Value
                            sStringText = UsedRange.Cells(row, j).Text
                            modGlobal.Log("StringID {0}: {1}", nStringId, sStringText)

                            ' An empty cell removes this language's text. The ID is collected only
                            ' when DropText returns True and the column is the original language.
                            If sStringText.Length = 0 Then
                                bDoImport = MLProject.DropText(nStringId, oMLLanguage)
                                If bDoImport AndAlso bIsOriginal Then
                                    OrigIDsForProject.Add(MLProject.ProjectName, nStringId)
                                End If

                            Else

                                Dim StringID As IStringID = MLProject.TranslationStore.GetStringID(nStringId)
                                ' A new ID gets created here. The columns of project languages
                                ' that the user left unselected are stored for it as well, and the
                                ' ID is collected in OrigIDsForProject whatever this column's
                                ' language is.
                                If StringID Is Nothing Then
                                    'if string id is not in project, add it !
                                    modGlobal.Log("Adding new StringID {0} to project database", nStringId)
                                    MLProject.TranslationStore.NewStringID(nStringId)
                                    For Each langitem2 As clsImportLangListItem In LanguageList
                                        If Not langitem2.Selected AndAlso langitem2.InProject Then
                                            Dim oMLLanguage2 As MyCultureInfo = MLProject.Languages.GetByIetfTag(langitem2.IetfTag)
                                            Dim j2 As Integer = langitem2.ExcelColumn
                                            Dim sStringText2 As String

                                            sStringText2 = UsedRange.Cells(row, j2).Text

                                            MLProject.StoreText(nStringId, oMLLanguage2, sStringText2, ITranslation.enumTranslationStatus.tsExcelImport)
                                        End If
                                    Next langitem2
                                    OrigIDsForProject.Add(MLProject.ProjectName, nStringId)
                                End If

                                ' UnEscape is the counterpart of the Escape call in
                                ' ExportToOpenWorkbook with the same mode, so escaped exports are
                                ' restored before storing.
                                If UseEscapeSequences Then
                                    sStringText = modEscape.UnEscape(sStringText, enumProgrammingLanguage.clExcelExport, False)
                                End If

                                Status = MLProject.StoreText(nStringId, oMLLanguage, sStringText, ITranslation.enumTranslationStatus.tsExcelImport)

                                ' On cancellation the import stops at this row. Texts stored
                                ' before it stay, and the Finally block still ends bulk mode.
                                If Status = ITranslationStore.AddTranslationStatus.Cancelled Then 'unlicensed version
                                    RaiseEvent ProgressText(String.Format(MLString.ml_string(800, "Limited to {0} strings in the unlicensed version"), 100))
                                    modGlobal.Log("Aborting excel import. Limit reached in unlicensed version")
                                    Exit Sub
                                End If

                                'text has changed
                                If Status <> ITranslationStore.AddTranslationStatus.IdenticalText Then
                                    'text is NOT equal to translation
                                    For Each FormOrControl As clsFormOrControl In FormsAndControlsList(nStringId)
                                        ' Each component using this ID is marked dirty for the
                                        ' imported language, because the stored text for that
                                        ' language changed.
                                        FormOrControl.SetDirtyLanguage(langitem.IetfTag)
                                    Next FormOrControl

                                    If bIsOriginal Then
                                        OrigIDsForProject.Add(MLProject.ProjectName, nStringId)
                                    End If
                                End If
                            End If

                            ' Counted for every row, whether the text was dropped, stored or
                            ' unchanged, so a full run reaches the progress total set above.
                            nItemNumber += 1
                            RaiseEvent ProgressValue(nItemNumber)
                        Next row
                    End If
                Next langitem
            End If

            ' Raised even when nothing was selected for import.
            RaiseEvent ProgressText(MLString.ml_string(337, "Import complete"))

        Finally
            MLProject.TranslationStore.BulkUpdate = False
        End Try

    End Sub

    ''' <summary>
    ''' Writes the selected languages into a named worksheet of DestinationFile and saves it. An
    ''' existing file is opened, and its sheet of that name is cleared or created. If that file
    ''' passes the structured-format check, the user is told and False is returned. A missing file
    ''' is created from a one-sheet template. The Finally block closes any opened workbook without
    ''' saving again and turns Excel events back on.
    ''' </summary>
    Public Function ExportToWorksheet(ByVal MLProject As clsProject, _
                                      ByVal ExcelApp As Object, _
                                      ByVal DestinationFile As String, _
                                      ByVal WorksheetName As String, _
                                      ByVal UseResourceFallback As Boolean, _
                                      ByVal OnlySelectedStatus As Boolean, _
                                      ByVal UseBackgroundColour As Boolean, _
                                      ByVal UseEscapeSequences As Boolean) As Boolean Implements ifSpreadsheet.ExportToWorksheet

        Dim Worksheet As Object = Nothing
        Dim Workbook As Object = Nothing
        Dim bNewWorkbook As Boolean
        Dim Success As Boolean = False

        Try

            modGlobal.Log("Excel simple format export started")

            ' With no language selected there is nothing to write, so no file is opened or
            ' created.
            If Not MLProject.Languages.AnySelected Then
                Return True
            End If

            ' Excel limits sheet names to 31 characters and forbids these characters, so the name
            ' is cut and each forbidden character becomes a space; Strings: UI/Main becomes
            ' Strings  UI Main.
            WorksheetName = Left(WorksheetName, 31)
            For Each InvalidChar As Char In ":\/?*[]"
                WorksheetName = WorksheetName.Replace(InvalidChar, " ")
            Next

            If File.Exists(DestinationFile) Then
                bNewWorkbook = False
                Workbook = ExcelApp.Workbooks.Open(DestinationFile)
                Dim StructuredExcel As New clsStructuredExcel
                ' This layout is not written into a workbook that already holds the 3-worksheet
                ' structured format, and the Finally block closes that workbook unchanged.
                If StructuredExcel.CheckWorkbookFormat(Workbook, Nothing) Then
                    clsMessage.ShowMessage(MLString.ml_string(2186, "This excel file already contains translations in the 3-Worksheet structured format.") & vbCrLf & _
                                           MLString.ml_string(2187, "Either choose a different filename or delete the existing file first."), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    Return False
                End If

                'worksheet might exist
                Try
                    modGlobal.Log("Try to open existing worksheet {0}", WorksheetName)
                    ' Item throws when no sheet has this name, which sends control to the Catch
                    ' that adds one. An existing sheet has all its cells cleared first, so no old
                    ' rows or columns survive.
                    Worksheet = Workbook.Worksheets.Item(WorksheetName)
                    Worksheet.Cells.Clear()
                Catch
                    'worksheet does not exist - create
                    modGlobal.Log("Add new worksheet {0}", WorksheetName)
                    Worksheet = Workbook.Worksheets.Add
                    Worksheet.Name = WorksheetName
                End Try
            Else
                modGlobal.Log("Create new workbook {0}", DestinationFile)
                modGlobal.Log("Worksheet name {0}", WorksheetName)
                bNewWorkbook = True
                ' The single-worksheet template gives one sheet, which is renamed to the requested
                ' name.
                Workbook = ExcelApp.Workbooks.Add(modExcelDefinitions.XlWBATemplate.xlWBATWorksheet)
                Worksheet = Workbook.ActiveSheet
                Worksheet.Name = WorksheetName
            End If

            ExportToOpenWorkbook(MLProject, Worksheet, UseResourceFallback, OnlySelectedStatus, UseBackgroundColour, UseEscapeSequences)

            ' The sheet reference is released before saving. EnableEvents stays False until the
            ' Finally block sets it back.
            Worksheet = Nothing
            ExcelApp.EnableEvents = False
            If bNewWorkbook Then
                Try
                    ' Stops Excel checking compatibility on save; an Excel without this property
                    ' throws, and that is ignored.
                    Workbook.CheckCompatibility = False
                Catch e As Exception
                End Try

                'set file format according to version of Excel
                Dim sVersion As String = ExcelApp.Version
                ' The version is cut at the first dot or comma, so 16.0 becomes 16 and 11.0
                ' becomes 11; the remaining text is then converted implicitly to an integer.
                Dim i As Integer = sVersion.IndexOfAny(".,".ToCharArray())
                If i > 0 Then
                    sVersion = sVersion.Substring(0, i)
                End If

                Dim xlVersion As Integer = sVersion
                modGlobal.Log("Writing new Excel file {0}", DestinationFile)
                Try
                    ' Versions below 12 save with xlWorkbookNormal and later ones with xlExcel8,
                    ' so version 16 writes xlExcel8.
                    If xlVersion < 12 Then
                        Workbook.SaveAs(DestinationFile, modExcelDefinitions.XlFileFormat.xlWorkbookNormal)
                    Else
                        Workbook.SaveAs(DestinationFile, modExcelDefinitions.XlFileFormat.xlExcel8)
                    End If
                    Success = True
                Catch ex As System.Runtime.InteropServices.COMException
                    Success = False
                End Try
            Else
                modGlobal.Log("Saving to existing Excel file")
                Try
                    Workbook.Save()
                    Success = True
                Catch ex As System.Runtime.InteropServices.COMException
                    Success = False
                End Try
            End If

            If Not Success Then
                clsMessage.ShowMessage(String.Format(MLString.ml_string(2188, "Failed to write Excel file{0}{1}{0}This might mean that it is write protected, or that you cancelled the operation."), vbCrLf, DestinationFile), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            End If

        Finally
            Worksheet = Nothing
            If Not Workbook Is Nothing Then
                ' Closing with False discards unsaved changes; when the save above succeeded, the
                ' file is already written.
                Workbook.Close(False)
                Workbook = Nothing
            End If
            ExcelApp.EnableEvents = True

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Fills ExlSheet with the simple layout. Column A from row 3 lists the string IDs, and each
    ''' selected language gets a column with its heading in row 1, its tag or number in row 2 and
    ''' its texts below. A final Comment column holds each ID's comment. Texts come from the
    ''' language's own translations and, when UseResourceFallback is set, from the neutral parent
    ''' culture and then the original language. Only cells and formatting are written; the sheet is
    ''' not saved.
    ''' </summary>
    Public Sub ExportToOpenWorkbook(ByVal MLProject As clsProject, _
                                    ByVal ExlSheet As Object, _
                                    ByVal UseResourceFallback As Boolean, _
                                    ByVal OnlySelectedStatus As Boolean, _
                                    ByVal UseBackgroundColour As Boolean, _
                                    ByVal UseEscapeSequences As Boolean) Implements ifSpreadsheet.ExportToOpenWorkbook

        Dim Culture As CultureInfo
        Dim row As Integer
        Dim col As Integer
        Dim cellrange As Object = Nothing

        Dim nLanguageId As Integer
        Dim sIetfTag As String
        Dim sHeading As String

        Dim iData As Dictionary(Of Integer, ITranslation) = Nothing
        Dim iDataNeutralFallback As Dictionary(Of Integer, ITranslation) = Nothing
        Dim iDataOriginalFallback As Dictionary(Of Integer, ITranslation) = Nothing

        Dim sText As String
        Dim nStringLine As Integer
        ' Maps each exported ID to its sheet row. Later loops look rows up by ID, so the
        ' Hashtable's key order does not affect where texts land.
        Dim StringLineByID As New Hashtable
        Dim bTranslationExists As Boolean
        Dim nItemCount As Integer
        Dim nItemNumber As Integer

        modGlobal.Log("Excel simple format export started")

        'list of stringIds
        Dim stringIdList As List(Of Integer) = modGlobal.ListOfUsedIDs(MLProject)

        'count languages
        nItemCount = 0
        For Each Language As MyCultureInfo In MLProject.Languages
            If Language.Selected Then
                nItemCount += 1 'count every language only once
            End If
        Next
        If nItemCount > 0 Then
            modGlobal.Log(CStr(nItemCount) & " Languages")

            Dim FilteredStringIdList As List(Of Integer)
            If OnlySelectedStatus Then
                Dim IetfTagList As New List(Of String)
                For Each MLLanguage As MyCultureInfo In MLProject.Languages
                    If MLLanguage.Selected AndAlso MLLanguage.Filtered Then
                        IetfTagList.Add(MLLanguage.IetfTag)
                    End If
                Next
                ' With OnlySelectedStatus, ListOfUntranslatedIds narrows the IDs using the tags of
                ' languages that are both selected and filtered.
                FilteredStringIdList = modGlobal.ListOfUntranslatedIds(MLProject.TranslationStore, stringIdList, IetfTagList)
            Else
                FilteredStringIdList = stringIdList
            End If

            'left align all cells
            ExlSheet.Cells.HorizontalAlignment = modExcelDefinitions.XlHAlign.xlHAlignLeft

            'write string IDs to first column 
            modGlobal.Log("Write string IDs to first column")
            ' Rows are assigned in list order from row 3; Hashtable.Add throws if the list holds
            ' an ID twice.
            StringLineByID.Clear()
            row = 3
            For Each StringId As Integer In FilteredStringIdList
                StringLineByID.Add(StringId, row)
                ExlSheet.Cells(row, 1) = StringId
                row += 1
            Next
            'row should now be first row to receive text line
            modGlobal.Log("Initialise the progress bar")
            ' After the loop, row is one past the last ID row, so row - 3 is the number of IDs.
            Dim initMax As Integer = row - 3

            nItemNumber = 0
            ' One step per ID for each language, plus one pass for the comment column: 50 IDs and
            ' 3 languages give 50 × 4 = 200 steps.
            RaiseEvent ProgressInit(0, initMax * (nItemCount + 1))
            RaiseEvent ProgressText(MLString.ml_string(338, "Exporting"))

            If UseResourceFallback AndAlso MLProject.OriginalLanguageDefined Then
                modGlobal.Log("Read strings in original language for resource fallback: " & MLProject.OriginalCultureInfo.EnglishName)
                ' The original-language map does not depend on the target language, so it is read
                ' once before the column loop.
                iDataOriginalFallback = MLProject.TranslationStore.TranslationsMapForLang(MLProject.OriginalIetfTag)
            Else
                iDataOriginalFallback = Nothing
            End If

            ' Columns start at 2 and advance only for selected languages, so language columns stay
            ' contiguous and the comment column follows the last one.
            col = 2
            For Each MLLanguage As MyCultureInfo In MLProject.Languages
                If MLLanguage.Selected Then
                    nLanguageId = MLLanguage.ProjLanguageId
                    sHeading = MLLanguage.VisibleName
                    sIetfTag = MLLanguage.IetfTag
                    Culture = MLLanguage.CultureInfo

                    RaiseEvent ProgressText(sHeading)

                    modGlobal.Log("Start export: " & sHeading)

                    'enter table heading and initialise column width
                    ExlSheet.Cells(1, col) = sHeading
                    ' Row 2 is what GetLanguagesFromWorksheet parses back: a tag row ends its
                    ' header scan, while a number row is read as locale IDs.
                    If ExportIetfTag Then
                        ExlSheet.Cells(2, col) = sIetfTag
                    Else
                        ExlSheet.Cells(2, col) = nLanguageId
                    End If
                    With ExlSheet.Columns(col)
                        .ColumnWidth = 25
                    End With
                    cellrange = ExlSheet.Cells(1, col)
                    With cellrange.Interior
                        .Color = OLECvt.ToOleColor(Color.FromArgb(255, 192, 192, 192))
                    End With
                    With cellrange.Font
                        .Size = 18
                    End With

                    'get untranslated strings and write to Excel sheet
                    iData = MLProject.TranslationStore.TranslationsMapForLang(sIetfTag)

                    ' A specific culture whose parent is not the invariant culture, such as de-AT
                    ' with parent de, gets the parent's translations as a second source. Neutral
                    ' cultures get none.
                    If UseResourceFallback AndAlso Not Culture.IsNeutralCulture AndAlso Not Culture.Parent Is CultureInfo.InvariantCulture Then
                        iDataNeutralFallback = MLProject.TranslationStore.TranslationsMapForLang(Culture.Parent.Name)
                    Else
                        iDataNeutralFallback = Nothing
                    End If

                    bTranslationExists = False
                    ' Every ID row is written and counted for this language, even when no text is
                    ' found.
                    For Each nItem As Integer In StringLineByID.Keys
                        sText = ""
                        bTranslationExists = False
                        nStringLine = StringLineByID(nItem)
                        'first try translation for current language
                        If iData.ContainsKey(nItem) Then
                            sText = iData(nItem).Text
                            bTranslationExists = True
                            modGlobal.Log("StringID: " & CStr(nItem) & " - " & sText)
                            If UseBackgroundColour Then
                                cellrange = ExlSheet.Cells(nStringLine, col)
                                With cellrange.Interior
                                    .Color = OLECvt.ToOleColor(modGlobal.GetStatusColourExcel(iData(nItem).Status))
                                End With
                            End If
                        End If
                        'try fallback for neutral Culture, if enabled
                        If Not bTranslationExists AndAlso _
                            UseResourceFallback AndAlso _
                            Not iDataNeutralFallback Is Nothing AndAlso _
                            iDataNeutralFallback.ContainsKey(nItem) Then
                            sText = iDataNeutralFallback(nItem).Text
                            bTranslationExists = True
                            modGlobal.Log("StringID: " & CStr(nItem) & " - (Fallback to neutral) - " & sText)
                        End If
                        'try fallback to original language text
                        If Not bTranslationExists AndAlso _
                            UseResourceFallback AndAlso _
                            Not iDataOriginalFallback Is Nothing AndAlso _
                            iDataOriginalFallback.ContainsKey(nItem) Then
                            ' bTranslationExists is left unset because no later source is tried.
                            sText = iDataOriginalFallback(nItem).Text
                            modGlobal.Log("StringID: " & CStr(nItem) & " - (Fallback to original) - " & sText)
                        End If

                        'write to spreadsheet
                        If sText.Length > 0 Then
                            If UseEscapeSequences Then
                                sText = modEscape.Escape(sText, enumProgrammingLanguage.clExcelExport, False)
                            End If
                            ' Excel reads a leading apostrophe as a text marker, a leading = as a
                            ' formula and a leading digit as a number. Such texts therefore get an
                            ' extra apostrophe, which Excel hides; =Total becomes '=Total. The
                            ' check runs on the escaped text.
                            If sText(0) = "'"c OrElse sText(0) = "="c OrElse Char.IsDigit(sText(0)) Then
                                sText = "'" & sText
                                modGlobal.Log("Leading inverted comma added for Excel")
                            End If
                        End If

                        ExlSheet.Cells(nStringLine, col) = sText

                        nItemNumber += 1
                        RaiseEvent ProgressValue(nItemNumber)
                    Next

                    'add boxes around table for this language
                    cellrange = ExlSheet.Range(ExlSheet.Cells(1, col), ExlSheet.Cells(StringLineByID.Keys.Count + 2, col))
                    With cellrange.Borders(7)  'Left edge
                        .LineStyle = 1
                    End With
                    With cellrange.Borders(10)    'RHS edge
                        .LineStyle = 1
                    End With

                    'text cells not protected
                    cellrange = ExlSheet.Range(ExlSheet.Cells(3, col), ExlSheet.Cells(StringLineByID.Keys.Count + 2, col))
                    With cellrange
                        .Locked = False
                        .WrapText = True
                    End With

                    col += 1
                End If
            Next MLLanguage

            RaiseEvent ProgressText(MLString.ml_string(1113, "Comments"))

            modGlobal.Log("Start export of comments")

            'export comments
            'enter table heading and initialise column width
            ExlSheet.Cells(1, col) = MLString.ml_string(1103, "Comment")
            ' Row 2 of the comment column stays empty, so the header scan of
            ' GetLanguagesFromWorksheet skips it rather than taking it for a language.
            ExlSheet.Cells(2, col) = ""
            With ExlSheet.Columns(col)
                .ColumnWidth = 50
            End With
            cellrange = ExlSheet.Cells(1, col)
            With cellrange.Interior
                .Color = OLECvt.ToOleColor(Color.FromArgb(255, 192, 192, 192))
            End With
            With cellrange.Font
                .Size = 18
            End With

            ' Comments are written per ID row like the texts and advance the same counter,
            ' completing the extra pass counted in ProgressInit.
            For Each nItem As Integer In StringLineByID.Keys
                Dim StringIdObject As IStringID
                StringIdObject = MLProject.TranslationStore.GetStringID(nItem)
                nStringLine = StringLineByID(nItem)

                ExlSheet.Cells(nStringLine, col) = StringIdObject.Comment

                nItemNumber += 1
                RaiseEvent ProgressValue(nItemNumber)
            Next

            'add boxes around table for this language
            cellrange = ExlSheet.Range(ExlSheet.Cells(1, col), ExlSheet.Cells(StringLineByID.Keys.Count + 2, col))
            With cellrange.Borders(7)  'Left edge
                .LineStyle = 1
            End With
            With cellrange.Borders(10)    'RHS edge
                .LineStyle = 1
            End With

            'comment cells not protected 
            cellrange = ExlSheet.Range(ExlSheet.Cells(3, col), ExlSheet.Cells(StringLineByID.Keys.Count + 2, col))
            With cellrange
                .Locked = False
                .WrapText = True
            End With

            'set font style for comment column in italics
            With cellrange
                ' cellrange still holds the comment text cells from row 3 down, so only those
                ' become italic and the heading does not.
                With .Font
                    .Italic = True
                End With
            End With
        End If

        ' Raised even when no language is selected and nothing was written.
        RaiseEvent ProgressText(MLString.ml_string(1541, "Export complete"))

    End Sub

    ''' <summary>
    ''' This layout has no workbook-level form. The workbook check reports False, the workbook
    ''' language query returns Nothing, and the workbook import does nothing.
    ''' </summary>
    Public Function CheckWorkbookFormat(ByVal Book As Object, ByVal Sheet As Object) As Boolean Implements ifSpreadsheet.CheckWorkbookFormat
        Return False
    End Function

    Public Function GetLanguagesFromWorkbook(ByVal MLProject As clsProject, ByVal Book As Object) As List(Of clsImportLangListItem) Implements ifSpreadsheet.GetLanguagesFromWorkbook
        Return Nothing
    End Function

    Public Sub ImportFromWorkbook(ByVal MLProject As clsProject, _
                                  ByVal Book As Object, _
                                  ByVal UpdateStatusOfAllTexts As Boolean, _
                                  ByVal UseEscapeSequences As Boolean, _
                                  ByVal LanguageList As List(Of clsImportLangListItem), _
                                  ByRef LangAdded As Boolean, _
                                  ByRef OrigIDsForProject As Wintellect.PowerCollections.OrderedMultiDictionary(Of String, Integer)) Implements ifSpreadsheet.ImportFromWorkbook
    End Sub

End Class
