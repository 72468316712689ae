''' <summary>
''' Exports a project's translatable strings into a workbook built from an Excel template, and
''' imports them back. The template must hold three data sheets, found by code name: controls,
''' source code and texts. Export saves the template under the destination name and fills
''' mExportedIDs with the string IDs to write. It then lays out the controls and source sheets
''' itself and passes the texts sheet to clsSimpleExcel. Import passes the texts sheet to
''' clsSimpleExcel first, then scans the other two sheets for rows whose New ID differs from Old ID
''' and reassigns those IDs in the project. Progress events of the held clsSimpleExcel are relayed
''' through this class's own events.
''' </summary>
Friend Class clsStructuredExcel
    Implements ifSpreadsheet

    ''' <summary>
    ''' Holds a clsSimpleExcel only for the length of one delegated call. While it is assigned, its
    ''' progress events reach the relay handlers at the end of the class, and setting it back to
    ''' Nothing detaches them.
    ''' </summary>
    Private WithEvents SimpleExcelImport As ifSpreadsheet

    ' List of string IDs found in the project, and therefore added to the worksheet, with the currently selected languages
    Private mExportedIDs As List(Of Integer)

    Public Event ProgressText(ByVal Text As String) Implements ifSpreadsheet.ProgressText
    Public Event ProgressInit(ByVal Value As Integer, ByVal Max As Integer) Implements ifSpreadsheet.ProgressInit
    Public Event ProgressValue(ByVal Value As Integer) Implements ifSpreadsheet.ProgressValue

    ''' <summary>
    ''' True tells callers that this format spans several worksheets of one workbook.
    ''' </summary>
    Public ReadOnly Property MultipleWorksheet() As Boolean Implements ifSpreadsheet.MultipleWorksheet
        Get
            Return True
        End Get
    End Property


    Public ReadOnly Property MultipleProject() As Boolean Implements ifSpreadsheet.MultipleProject

        Get
            Return False
        End Get

    End Property

    Public ReadOnly Property Name() As String Implements ifSpreadsheet.Name
        Get
            Return ml_string(1543, "3 worksheet structured format")
        End Get
    End Property

    ''' <summary>
    ''' Fixed columns shared by export and import. Language columns start at csNextColumn, where the
    ''' export routines start DestColumn.
    ''' </summary>
    Private Enum enumControlsWorksheetColumns
        ''' <summary>
        ''' Row 1 of each column holds a caption and row 2 holds language IDs, both written by the
        ''' export. Each row from 3 onward is either a component header or one text.
        ''' </summary>
        csType = 1
        csComponent = 2
        csName = 3
        csOldStringID = 4
        ''' <summary>
        ''' Old ID and New ID are written equal on export, and the import acts only on rows where
        ''' the two differ.
        ''' </summary>
        csNewStringID = 5
        ''' <summary>
        ''' This is the first language column. With two selected languages they take columns 6 and
        ''' 7, and the comment column becomes 8.
        ''' </summary>
        csNextColumn = 6
    End Enum

    ''' <summary>
    ''' Uses the same column numbers as enumControlsWorksheetColumns. ExportSource writes its rows
    ''' with the controls enum, so the cells line up with these captions and with the import only
    ''' while both enums keep equal values.
    ''' </summary>
    Private Enum enumSourceWorksheetColumns
        csType = 1
        csComponent = 2
        csName = 3
        csOldStringID = 4
        csNewStringID = 5
        csNextColumn = 6
    End Enum

    ''' <summary>
    ''' Holds one entry per selected language, built while the header row is written: the column its
    ''' texts go to and the tags used to look up a translation. The fallback tag is used only when
    ''' resource fallback is on and the tag is not empty.
    ''' </summary>
    Private Structure typeSelectedLanguage
        Dim ExcelColumn As Integer
        Dim IetfTag As String
        Dim FallbackIetfTag As String
    End Structure

    Public Function CheckWorkbookFormat(ByVal Book As Object, ByVal Sheet As Object) As Boolean Implements ifSpreadsheet.CheckWorkbookFormat
        ' If Sheet Is Nothing, check Book is a valid MultiLang Excel file
        ' If worksheet is specified, check for compatibility with worksheet

        Dim ControlsSheet As Object
        Dim SourceSheet As Object
        Dim TextsSheet As Object
        Dim fOK As Boolean
        fOK = False

        ' OK, check the workbook contains valid controls, source and texts worksheets
        ControlsSheet = GetSheetByCodeName(Book.Worksheets, "VBAControls")
        SourceSheet = GetSheetByCodeName(Book.Worksheets, "VBASource")
        TextsSheet = GetSheetByCodeName(Book.Worksheets, "VBATexts")
        ' All three code-named sheets must be present. If a Sheet is given, it must be one of
        ' those three objects, compared by identity with Is, so any other sheet object fails the
        ' check even if it looks the same.
        If Not (ControlsSheet Is Nothing OrElse SourceSheet Is Nothing OrElse TextsSheet Is Nothing) Then
            If Sheet Is Nothing Then
                fOK = True
            ElseIf ControlsSheet Is Sheet OrElse SourceSheet Is Sheet OrElse TextsSheet Is Sheet Then
                fOK = True
            End If
        End If

        CheckWorkbookFormat = fOK

    End Function

    Public Function GetLanguagesFromWorkbook(ByVal MLProject As clsProject, ByVal Book As Object) As List(Of clsImportLangListItem) Implements ifSpreadsheet.GetLanguagesFromWorkbook

        Dim TextsSheet As Object
        TextsSheet = GetSheetByCodeName(Book.Worksheets, "VBATexts")
        ' Without a texts sheet the function returns Nothing rather than an empty list, so callers
        ' must test for Nothing.
        If TextsSheet Is Nothing Then
            Return Nothing
        End If

        ' The language list is read only from the texts sheet, by a temporary clsSimpleExcel whose
        ' progress events are relayed while it is assigned.
        SimpleExcelImport = New clsSimpleExcel
        GetLanguagesFromWorkbook = SimpleExcelImport.GetLanguagesFromWorksheet(MLProject, TextsSheet)
        SimpleExcelImport = Nothing

    End Function

    Public Sub ImportFromWorkbook(ByVal MLProject As clsProject, ByVal Book As Object, ByVal UpdateStatusOfAllTexts As Boolean, ByVal UseEscapeSequences As Boolean, ByVal LanguageList As List(Of clsImportLangListItem), ByRef LangAdded As Boolean, ByRef OrigIDsForProject As Wintellect.PowerCollections.OrderedMultiDictionary(Of String, Integer)) Implements ifSpreadsheet.ImportFromWorkbook

        Dim ControlsSheet As Object
        Dim SourceSheet As Object
        Dim TextsSheet As Object

        Log("Excel import")

        ' OK, get worksheets
        ControlsSheet = GetSheetByCodeName(Book.Worksheets, "VBAControls")
        SourceSheet = GetSheetByCodeName(Book.Worksheets, "VBASource")
        TextsSheet = GetSheetByCodeName(Book.Worksheets, "VBATexts")

        ' Import text strings
        SimpleExcelImport = New clsSimpleExcel
        ' Texts are imported first, which also fills the ByRef LangAdded and OrigIDsForProject.
        ' Only after that are string IDs remapped from the controls and source sheets.
        SimpleExcelImport.ImportFromWorksheet(MLProject, TextsSheet, UpdateStatusOfAllTexts, UseEscapeSequences, LanguageList, LangAdded, OrigIDsForProject)
        SimpleExcelImport = Nothing

        ' Check for modified string ids in new and original location id for change in property names
        ImportFromControlsWorksheet(MLProject, ControlsSheet)
        ' Controls are scanned before source. Each scan touches only rows whose Old ID and New ID
        ' cells differ.
        ImportFromSourceWorksheet(MLProject, SourceSheet)

        RaiseEvent ProgressText(ml_string(337, "Import complete"))

    End Sub

    Public Function CheckWorksheetFormat(ByVal Sheet As Object) As Boolean Implements ifSpreadsheet.CheckWorksheetFormat
        ' 3 worksheet format allows import of the whole workbook
        Return False
    End Function

    ''' <summary>
    ''' Returns Nothing because this format reads languages only from the texts sheet, through
    ''' GetLanguagesFromWorkbook.
    ''' </summary>
    Public Function GetLanguagesFromWorksheet(ByVal MLProject As clsProject, ByVal Sheet As Object) As List(Of clsImportLangListItem) Implements ifSpreadsheet.GetLanguagesFromWorksheet
        Return Nothing
    End Function

    Public Sub ImportFromWorksheet(ByVal MLProject As clsProject, ByVal Sheet As Object, ByVal UpdateStatusOfAllTexts As Boolean, ByVal UseEscapeSequences As Boolean, ByVal LanguageList As List(Of clsImportLangListItem), ByRef LangAdded As Boolean, ByRef OrigIDsForProject As Wintellect.PowerCollections.OrderedMultiDictionary(Of String, Integer)) Implements ifSpreadsheet.ImportFromWorksheet
        ' 3 worksheet format allows import of the whole workbook
    End Sub

    Public Function ExportToWorksheet(ByVal MLProject As clsProject, ByVal ExcelApp As Object, ByVal DestinationFile As String, ByVal WorksheetName As String, ByVal UseResourceFallback As Boolean, ByVal OnlySelectedStatus As Boolean, ByVal UseBackgroundColour As Boolean, ByVal UseEscapeSequences As Boolean) As Boolean Implements ifSpreadsheet.ExportToWorksheet

        Dim ControlsSheet As Object = Nothing
        Dim SourceSheet As Object = Nothing
        Dim TextsSheet As Object = Nothing
        Dim WelcomeSheet As Object = Nothing
        Dim fSaveWorkbook As Boolean = False
        Dim Book As Object = Nothing
        Dim res As System.Windows.Forms.DialogResult
        Dim UsedIDs As List(Of Integer)

        Try

            res = System.Windows.Forms.DialogResult.OK

            Log("Excel 3 worksheet export started")

            ' Get list of string IDs in project. Only stringd IDs included in this list will be exported to
            ' Excel. This list will be updated later if the status filter is on and only string ids included
            ' in this column will be exported.
            UsedIDs = ListOfUsedIDs(MLProject)

            ' Get template file
            If res = System.Windows.Forms.DialogResult.OK Then
                Dim sExcelTemplate As String
                sExcelTemplate = AddInSettings.ExcelTemplate
                ' An empty template setting ends the export after the message. Book stays Nothing,
                ' so the Finally block neither saves nor closes anything.
                If sExcelTemplate.Length = 0 Then
                    clsMessage.ShowMessage(ml_string(518, "No template file for Excel export.") & vbCrLf & ml_string(519, "You can configure the location of the template via the Add-In settings dialog."), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                Else
                    Log("Create Excel worksheet from template")

                    ' Create workbook based on XL template.
                    Book = ExcelApp.Workbooks.Open(sExcelTemplate)

                    Try
                        ' Setting CheckCompatibility to False switches off Excel's compatibility
                        ' check when saving. If setting it fails, the error is swallowed and the
                        ' export continues.
                        Book.CheckCompatibility = False

                    Catch ex As Exception
                    End Try

                    ' Excel 2007 warns about incompatibility when saving as 97-2003 format
                    ' Excel 2012 RC1 on Windows simply doesn't save compatible
                    ' Solution is, for Excel >= 12, manually save as 97-2003 .xls file
                    Dim sXLVersion As String
                    Dim iXLVersion As Integer, iPos As Integer
                    sXLVersion = ExcelApp.Version
                    ' The major version is the text before the first dot or comma, so "16.0" gives
                    ' 16 and "11,0" gives 11. A version string with no separator is converted
                    ' whole.
                    iPos = sXLVersion.IndexOfAny(".,".ToCharArray)
                    If iPos > 0 Then
                        sXLVersion = sXLVersion.Substring(0, iPos)
                    End If
                    iXLVersion = CInt(sXLVersion)
                    ' Ignore any events during the export
                    ExcelApp.EnableEvents = False
                    Try

                        ' Both branches write a 97-2003 style .xls file: xlWorkbookNormal on
                        ' versions below 12, and xlExcel8 from version 12 on.
                        If iXLVersion < 12 Then
                            Book.SaveAs(DestinationFile, XlFileFormat.xlWorkbookNormal)
                        Else
                            Book.SaveAs(DestinationFile, XlFileFormat.xlExcel8)
                        End If

                        ' fSaveWorkbook also tells the Finally block to save again once the sheets
                        ' are filled. A COMException from SaveAs leaves it False, so nothing
                        ' further is written.
                        fSaveWorkbook = True

                    Catch ex As System.Runtime.InteropServices.COMException
                        fSaveWorkbook = False
                    End Try

                    If Not fSaveWorkbook Then
                        clsMessage.ShowMessage(String.Format(ml_string(2188, "Failed to write Excel file{0}{1}{0}This might mean that it is write protected, or that you cancelled the operation."), vbCrLf, DestinationFile), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    Else
                        ' Find out the string ids which should be exported to Excel.
                        ' First find the language ids which are indicated in the status grid for selected languages.
                        If OnlySelectedStatus Then
                            Dim SelectedLanguages As List(Of String)

                            SelectedLanguages = New List(Of String)

                            For Each rowCurrent In MLProject.Languages
                                If rowCurrent.Selected AndAlso rowCurrent.Filtered Then
                                    SelectedLanguages.Add(rowCurrent.IetfTag)
                                End If
                            Next

                            ' Get list of string ids which are not translated into at least one of the selected languages
                            mExportedIDs = ListOfUntranslatedIds(MLProject.TranslationStore, UsedIDs, SelectedLanguages)
                        Else
                            ' Only export string ids which are used in the application
                            mExportedIDs = UsedIDs
                        End If

                        ' Get worksheets
                        ControlsSheet = GetSheetByCodeName(Book.Worksheets, "VBAControls")
                        SourceSheet = GetSheetByCodeName(Book.Worksheets, "VBASource")
                        TextsSheet = GetSheetByCodeName(Book.Worksheets, "VBATexts")
                        WelcomeSheet = GetSheetByCodeName(Book.Worksheets, "WelcomePage")
                        ' Each missing code-named sheet stops the export with its own message. The
                        ' template copy has already been saved under DestinationFile and is saved
                        ' again in Finally, without the data rows.
                        If ControlsSheet Is Nothing Then
                            clsMessage.ShowMessage(ml_string(520, "Controls worksheet (CodeName=""VBAControls"") not found in Excel template"), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                        ElseIf SourceSheet Is Nothing Then
                            clsMessage.ShowMessage(ml_string(521, "Source code worksheet (CodeName=""VBASource"") not found in Excel template"), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                        ElseIf TextsSheet Is Nothing Then
                            clsMessage.ShowMessage(ml_string(522, "Texts worksheet (CodeName=""VBATexts"") not found in Excel template"), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                        Else
                            ' Now make the export
                            ExportControls(MLProject, ControlsSheet, UseResourceFallback)
                            ExportSource(MLProject, SourceSheet, UseResourceFallback)

                            Dim MySimpleExcel As New clsSimpleExcel

                            MySimpleExcel.ExportIetfTag = False

                            ' Export strings
                            SimpleExcelImport = MySimpleExcel
                            ' The worksheet must be unprotected during export.
                            TextsSheet.Unprotect()
                            ' Cells.Clear removes values and formatting alike, unlike
                            ' ClearContents on the other two sheets. The texts sheet therefore
                            ' starts with none of the template's formatting.
                            TextsSheet.Cells.Clear()

                            ' Hard coding Locked/Unlocked in Excel to avoid doing it in VBA
                            TextsSheet.Cells.Locked = True
                            SimpleExcelImport.ExportToOpenWorkbook(MLProject, TextsSheet, UseResourceFallback, OnlySelectedStatus, UseBackgroundColour, UseEscapeSequences)
                            TextsSheet.Protect()
                            ' Setting the field to Nothing stops its progress events from being
                            ' relayed.
                            SimpleExcelImport = Nothing
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception lands here and is shown in the error dialog, including COM errors from
            ' Excel calls outside the SaveAs guard. The Finally block still runs afterwards.
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error performing Excel Export")

        Finally
            ' The data sheets are hidden only when the template has a welcome sheet and all three
            ' data sheets. Very hidden sheets cannot be unhidden from the Excel sheet tab menu,
            ' only through code, so the saved file opens on the welcome page.
            If Not (WelcomeSheet Is Nothing OrElse ControlsSheet Is Nothing OrElse SourceSheet Is Nothing OrElse TextsSheet Is Nothing) Then
                WelcomeSheet.Visible = XlSheetVisibility.xlSheetVisible
                ControlsSheet.Visible = XlSheetVisibility.xlSheetVeryHidden
                SourceSheet.Visible = XlSheetVisibility.xlSheetVeryHidden
                TextsSheet.Visible = XlSheetVisibility.xlSheetVeryHidden
            End If
            ' Sheet references are released before the workbook is saved and closed.
            ControlsSheet = Nothing
            SourceSheet = Nothing
            TextsSheet = Nothing
            WelcomeSheet = Nothing
            ' Saves the filled sheets and their visibility into DestinationFile, because SaveAs
            ' has already pointed the workbook at that path.
            If fSaveWorkbook Then
                Log("Saving Excel file")
                Book.Save()
            End If
            If Not Book Is Nothing Then
                ' Close(False) discards unsaved changes without prompting. When SaveAs failed,
                ' nothing written during this run is kept.
                Book.Close(False)
            End If
            Book = Nothing
            ' Events are turned back on here even if the export failed before they were switched
            ' off.
            ExcelApp.EnableEvents = True
        End Try

        ' The caller always receives True. Failures are reported only through message boxes or the
        ' error dialog.
        Return True

    End Function

    Public Sub ExportToOpenWorkbook(ByVal MLProject As clsProject, ByVal ExlSheet As Object, ByVal UseResourceFallback As Boolean, ByVal OnlySelectedStatus As Boolean, ByVal UseBackgroundColour As Boolean, ByVal UseEscapeSequences As Boolean) Implements ifSpreadsheet.ExportToOpenWorkbook

        ' This format builds its own workbook from a template through ExportToWorksheet, so
        ' exporting into an already open sheet throws.
        Throw New Exception("Internal error. ExportToOpenWorkbook not supported by clsStructuredExcel.")

    End Sub


    Private Sub ImportFromControlsWorksheet(ByVal MLProject As clsProject, ByVal ControlsSheet As Object)

        Dim [Alias] As String
        Dim ComponentName As String
        Dim CtrlTypeName As String
        Dim CurrentNode As clsLanguageGridRow
        Dim NewStringId As Integer
        Dim NodeProperty As clsLanguageGridRow
        Dim NodeToUpdate As List(Of clsLanguageGridRow)
        Dim OldStringId As Integer
        Dim RowIndex As Integer
        Dim ScriptLineNumber As Integer
        Dim fIsScript As Boolean

        Log("Looking for modified string IDs in the Controls worksheet")

        RaiseEvent ProgressText(ml_string(529, "Looking for changed StringIDs in controls worksheet"))

        ' Rows 1 and 2 hold the captions and language IDs written by ExportControls, so data
        ' starts at row 3.
        RowIndex = 3

        ' Each row is processed first, and the loop ends after the first row whose Type cell is
        ' empty. A gap in the sheet therefore ends the scan.
        Do
            CtrlTypeName = ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csType).Text
            ' The type comparison ignores case. Text and HtmlText rows carry string IDs; Component
            ' header rows match neither and are passed over.
            If String.Compare(CtrlTypeName, "Text", True) = 0 Or String.Compare(CtrlTypeName, "HtmlText", True) = 0 Then
                ' New stringid
                OldStringId = ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csOldStringID).Value
                NewStringId = ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csNewStringID).Value

                If OldStringId <> NewStringId Then

                    ' New stringid string id. Try to find this component/property in the grid, and update the id
                    ' so that the new string id is used
                    ComponentName = ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csComponent).Text
                    [Alias] = ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csName).Text

                    Log("Modified ID found at line {0}, Component {1}, Name {2}", RowIndex, ComponentName, [Alias])
                    ' ExportControls writes names like "Script:12" for ASP.NET scripts.
                    ' Substring(7) drops the "Script:" prefix and parses 12 as the script's outer
                    ' line. A suffix that is not a number leaves the row without an update.
                    If [Alias].StartsWith("Script:") Then
                        ' Special case, for scripts the new code must identify which part of the script to use
                        fIsScript = Integer.TryParse([Alias].Substring(7), ScriptLineNumber)
                        If fIsScript Then
                            UpdateStringIdForScript(MLProject, OldStringId, NewStringId, ComponentName, ScriptLineNumber)
                        End If

                    Else
                        ' Find component
                        CurrentNode = FindComponentNodeInControlsTree(MLProject, ComponentName)
                        If Not CurrentNode Is Nothing Then

                            ' Get list of nodes that need updating
                            NodeProperty = FindNodeWithFullName(CurrentNode.Nodes, [Alias])
                            If Not NodeProperty Is Nothing Then

                                Log("Property located in controls grid at index {0}", NodeProperty.VirtualIndex)

                                ' If the property already carries the new ID, nothing changes.
                                ' Importing the same file twice therefore leaves such rows as they
                                ' are.
                                If NodeProperty.StringId <> NewStringId Then
                                    ' The update routine takes a list of rows, so the single
                                    ' matched row is wrapped in a one-element list.
                                    NodeToUpdate = New List(Of clsLanguageGridRow)
                                    NodeToUpdate.Add(NodeProperty)
                                    ' Do the update
                                    controlToolWindow.UpdateStringIdsInPropertiesForNodes(NodeToUpdate, NewStringId)
                                Else
                                    Log("New ID already used. Excel file probably imported twice.")
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            RowIndex = RowIndex + 1

        Loop While CtrlTypeName.Length <> 0

    End Sub

    Private Sub ImportFromSourceWorksheet(ByVal MLProject As clsProject, ByVal SourceSheet As Object)

        Dim RowIndex As Integer
        Dim FoundCell As Object
        Dim ColumnIndex As Integer
        Dim CtrlTypeName As String
        Dim NewStringId As Integer
        Dim OldStringId As Integer
        Dim ComponentName As String
        Dim ElementName As String
        Dim fIsLineNumber As Boolean
        Dim LineNumber As Integer
        Dim ElementNumber As Integer
        Dim MethodElement As String

        Log("Looking for modified string IDs in the Source Code worksheet")

        RaiseEvent ProgressText(ml_string(530, "Looking for changed StringIDs in source code worksheet"))

        ' Find the column of the original language
        FoundCell = SourceSheet.Rows(2).Find(MLProject.OriginalLanguageID, , XlFindLookIn.xlValues, XlLookAt.xlWhole)
        If FoundCell Is Nothing Then
            ColumnIndex = -1
        Else
            ColumnIndex = FoundCell.Column
        End If

        ' Data rows start at 3, after the caption and language ID rows. The loop ends after the
        ' first row with an empty Type cell.
        RowIndex = 3

        Do
            CtrlTypeName = SourceSheet.Cells(RowIndex, enumSourceWorksheetColumns.csType).Text
            ' New stringid
            If String.Compare(CtrlTypeName, "Text", True) = 0 Then
                OldStringId = SourceSheet.Cells(RowIndex, enumSourceWorksheetColumns.csOldStringID).Value
                NewStringId = SourceSheet.Cells(RowIndex, enumSourceWorksheetColumns.csNewStringID).Value
                If OldStringId <> NewStringId Then
                    ' Ok, now we have a control type, a control name, an old stringid, a new stringid, 
                    ' and an original text in the column of the original language
                    ElementName = Nothing
                    ' New stringid string id. Try to find this component/property in the grid, and update the id
                    ' so that the new string id is used
                    ComponentName = SourceSheet.Cells(RowIndex, enumSourceWorksheetColumns.csComponent).Text
                    MethodElement = SourceSheet.Cells(RowIndex, enumSourceWorksheetColumns.csName).Text
                    ' The Line column decides how the string is located. A plain number such as
                    ' "42" is taken as a source line number.
                    fIsLineNumber = Integer.TryParse(MethodElement, LineNumber)
                    If fIsLineNumber Then
                        UpdateStringIdForSource(MLProject, OldStringId, NewStringId, ComponentName, LineNumber)
                    Else
                        Dim newreg As System.Text.RegularExpressions.Regex
                        Dim m As System.Text.RegularExpressions.Match
                        Dim m2 As System.Text.RegularExpressions.Match
                        Dim regex2 As System.Text.RegularExpressions.Regex
                        ' Otherwise, "name+number" picks a numbered element of a named item:
                        ' "Caption+2" gives ElementName "Caption" and ElementNumber 2. The pattern
                        ' is not anchored, so only the last run of non-space characters before the
                        ' plus sign is kept, and "Sub Load+1" gives "Load".
                        newreg = New System.Text.RegularExpressions.Regex("([^ ]*)\+([0-9]+)")
                        m = newreg.Match(MethodElement)
                        If m.Success Then
                            ElementName = m.Groups(1).Value
                            ElementNumber = CInt(m.Groups(2).Value)
                            UpdateStringIdForSourceElement(MLProject, OldStringId, NewStringId, ComponentName, ElementName, ElementNumber)
                        Else
                            ' Failing that, text containing a space followed by digits is read as
                            ' a line number. "Sub Main 42" gives 42, because the greedy .* leaves
                            ' only the last space-and-digits run for the group.
                            regex2 = New System.Text.RegularExpressions.Regex(".* ([0-9]+)")
                            m2 = regex2.Match(MethodElement)
                            If m2.Success Then
                                LineNumber = CInt(m2.Groups(1).Value)
                                UpdateStringIdForSource(MLProject, OldStringId, NewStringId, ComponentName, LineNumber)
                            Else
                                ' Any other text is trimmed and treated as an element name with
                                ' number 0.
                                ElementName = MethodElement.Trim()
                                ElementNumber = 0
                                UpdateStringIdForSourceElement(MLProject, OldStringId, NewStringId, ComponentName, ElementName, ElementNumber)
                            End If
                        End If
                    End If
                End If
            End If
            RowIndex = RowIndex + 1
        Loop While CtrlTypeName.Length <> 0

    End Sub


    Private Sub ExportControls(ByVal MLProject As clsProject, ByVal ControlsSheet As Object, ByVal UseResourceFallback As Boolean)

        Dim CommentColumn As Integer
        Dim DestColumn As Integer
        Dim FoundComponents As List(Of clsLanguageGridRow)
        Dim langSel As clsStructuredExcel.typeSelectedLanguage
        Dim lstSelect As List(Of typeSelectedLanguage)
        Dim sText As String
        Dim RowIndex As Integer
        Dim LastPropertyIndex As Integer
        Dim CurrentComponentIndex As Integer
        Dim MyCell As Object

        MyCell = Nothing

        Log("Exporting to strings worksheet")

        ' The sheet is activated and unprotected before any writes, because a protected sheet
        ' rejects changes to locked cells.
        ControlsSheet.Activate()
        ControlsSheet.Unprotect()
        ' Clear existing content
        ControlsSheet.Cells.ClearContents()

        With ControlsSheet.Cells.Interior
            .ColorIndex = XlColorIndex.xlColorIndexNone
        End With
        With ControlsSheet.Cells.Font
            .Size = 10
        End With
        With ControlsSheet.Cells.Borders
            .LineStyle = XLConstants.xlNone
        End With
        ' Every cell starts locked. Language and comment cells are unlocked row by row below, so
        ' after Protect only those can be edited.
        ControlsSheet.Cells.Locked = True

        ' This renames the tab only. Lookups go by code name, which stays "VBAControls".
        ControlsSheet.Name = "Controls"
        ControlsSheet.Cells.HorizontalAlignment = XlHAlign.xlHAlignLeft

        ' Row 1 gets the captions, and row 2 holds each language's project ID under its caption.
        ' Data rows begin at 3, which is where ImportFromControlsWorksheet starts reading.
        ControlsSheet.Cells(1, enumControlsWorksheetColumns.csType) = "Type"
        ControlsSheet.Cells(1, enumControlsWorksheetColumns.csComponent) = "Component"
        ControlsSheet.Cells(1, enumControlsWorksheetColumns.csName) = "Name"
        ControlsSheet.Cells(1, enumControlsWorksheetColumns.csOldStringID) = "Old ID"
        ControlsSheet.Cells(1, enumControlsWorksheetColumns.csNewStringID) = "New ID"

        ControlsSheet.Columns(enumControlsWorksheetColumns.csType).ColumnWidth = 25
        ControlsSheet.Columns(enumControlsWorksheetColumns.csComponent).ColumnWidth = 25
        ControlsSheet.Columns(enumControlsWorksheetColumns.csName).ColumnWidth = 25
        ControlsSheet.Columns(enumControlsWorksheetColumns.csOldStringID).ColumnWidth = 10
        ControlsSheet.Columns(enumControlsWorksheetColumns.csNewStringID).ColumnWidth = 10

        ' Exports selected languages. Those selected upper left in the language grid.
        lstSelect = New List(Of typeSelectedLanguage)
        ' Starts at this column.
        DestColumn = enumControlsWorksheetColumns.csNextColumn

        ' Then add the languages
        For Each Language In MLProject.Languages
            If Language.Selected Then
                Dim lngId As Integer

                lngId = Language.ProjLanguageId
                Dim sLanguageCaption As String = Language.VisibleName

                Log("Language {0} ID {1} Excel Column {2}", sLanguageCaption, lngId, DestColumn)

                ControlsSheet.Cells(1, DestColumn) = sLanguageCaption
                ControlsSheet.Cells(2, DestColumn) = lngId

                ControlsSheet.Columns(DestColumn).ColumnWidth = 25

                langSel = New typeSelectedLanguage
                langSel.ExcelColumn = DestColumn
                langSel.IetfTag = Language.IetfTag
                langSel.FallbackIetfTag = Language.FallbackIetfTagInProject(MLProject)
                lstSelect.Add(langSel)

                MyCell = ControlsSheet.Cells(1, DestColumn)

                With MyCell.Interior
                    .Color = OLECvt.ToOleColor(System.Drawing.Color.FromArgb(255, 192, 192, 192))
                End With
                With MyCell.Font
                    .Size = 18
                End With
                MyCell = ControlsSheet.Range(ControlsSheet.Cells(1, DestColumn), _
                        ControlsSheet.Cells(2, DestColumn))
                MyCell.Borders(7).LineStyle = 1

                DestColumn = DestColumn + 1
            End If
        Next
        ' The comment column follows the last language column. With no language selected, it lands
        ' in column 6.
        ControlsSheet.Cells(1, DestColumn) = ml_string(1103, "Comment")
        ControlsSheet.Cells(2, DestColumn) = ""
        ControlsSheet.Columns(DestColumn).ColumnWidth = 50
        MyCell = ControlsSheet.Cells(1, DestColumn)

        With MyCell.Interior
            .Color = OLECvt.ToOleColor(System.Drawing.Color.FromArgb(255, 192, 192, 192))
        End With
        With MyCell.Font
            .Size = 18
        End With
        MyCell = ControlsSheet.Range(ControlsSheet.Cells(1, DestColumn), _
                    ControlsSheet.Cells(2, DestColumn))
        MyCell.Borders(7).LineStyle = 1
        ' Example: with three languages in columns 6 to 8, CommentColumn is 9 and
        ' LastPropertyIndex becomes 10, so component header rows span columns 1 to 9.
        CommentColumn = DestColumn
        DestColumn = DestColumn + 1

        MyCell.Borders(10).LineStyle = 1

        LastPropertyIndex = DestColumn

        RowIndex = 3

        FoundComponents = New List(Of clsLanguageGridRow)

        ' The components come from the global controls grid tgvControlsGlobal, not from MLProject.
        GetComponentNodes(tgvControlsGlobal.Nodes, FoundComponents)

        Dim CurrentComponent As clsLanguageGridRow, CurrentProperty As clsLanguageGridRow
        Dim ComponentProperties As List(Of clsLanguageGridRow)
        Dim PropertyIndex As Integer
        Dim TransRecord As ITranslation

        CurrentComponentIndex = 0
        ' Progress counts components, including those that end up with no exported rows.
        RaiseEvent ProgressInit(0, FoundComponents.Count)
        RaiseEvent ProgressText(ml_string(523, "Exporting controls worksheet"))

        For Each CurrentComponent In FoundComponents
            ' The component's enabled rows are filtered against mExportedIDs. The loop walks
            ' backwards so that RemoveAt does not shift rows not yet checked.
            ComponentProperties = GetEnabledNodes(CurrentComponent)
            PropertyIndex = ComponentProperties.Count - 1
            Do While PropertyIndex >= 0
                If Not mExportedIDs.Contains(ComponentProperties(PropertyIndex).StringId) Then
                    ' This enabled property is not in the list of strings which should be exported - remove it from the list
                    ComponentProperties.RemoveAt(PropertyIndex)
                End If
                PropertyIndex -= 1
            Loop
            ' If there are no enabled properties, don't export anything
            If ComponentProperties.Count > 0 Then
                Log("Component {0} at line number {1}", CurrentComponent.ComponentName, RowIndex)
                ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csType) = "Component"
                ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csComponent) = CurrentComponent.ComponentName

                ' Get a range object for the current line
                MyCell = ControlsSheet.Range(ControlsSheet.Cells(RowIndex, 1), ControlsSheet.Cells(RowIndex, LastPropertyIndex - 1))
                MyCell.Interior.Color = OLECvt.ToOleColor(System.Drawing.Color.FromArgb(255, 255, 255, 153))
                MyCell.BorderAround(1, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic)

                With MyCell.Font
                    .Size = 18
                End With
                RowIndex += 1
                For Each CurrentProperty In ComponentProperties
                    Log("Property {0} at line number {1}", CurrentProperty.FullName, RowIndex)
                    ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csType) = "Text"
                    ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csComponent) = CurrentProperty.ComponentName
                    ' Control name will be "Script:x" for scripts embedded into the ASP.NET files, and x is the line number
                    If IsAspScript(CurrentProperty.NodeType) Then
                        With CType(CurrentProperty.AssociatedObject, SubStringInfo)
                            ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csName) = String.Format("Script:{0}", .OuterLine)
                        End With
                    Else
                        ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csName) = CurrentProperty.FullName
                    End If
                    ' Old and New ID are written equal. A translator changes only New ID, and the
                    ' import reacts only where the two differ.
                    ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csOldStringID) = CurrentProperty.StringId
                    ControlsSheet.Cells(RowIndex, enumControlsWorksheetColumns.csNewStringID) = CurrentProperty.StringId

                    For Each langSel In lstSelect
                        DestColumn = langSel.ExcelColumn
                        ' The lookup order is: the language's own translation; then its fallback
                        ' language, if UseResourceFallback is set and a fallback tag exists; then
                        ' the original text, if fallback is on. With fallback off and no
                        ' translation, the cell is left empty but is still formatted and unlocked.
                        TransRecord = MLProject.TranslationStore.TranslationForIDAndLang(CurrentProperty.StringId, langSel.IetfTag)
                        If TransRecord Is Nothing AndAlso UseResourceFallback AndAlso langSel.FallbackIetfTag.Length > 0 Then
                            TransRecord = MLProject.TranslationStore.TranslationForIDAndLang(CurrentProperty.StringId, langSel.FallbackIetfTag)
                        End If
                        If TransRecord IsNot Nothing OrElse UseResourceFallback Then
                            If Not TransRecord Is Nothing Then
                                sText = TransRecord.Text
                            Else
                                sText = CurrentProperty.OriginalText
                            End If
                            ' Empty text is written as is. Examples of escaping: "=Sum" becomes
                            ' "'=Sum", "'Hi" becomes "''Hi" and "3 items" becomes "'3 items".
                            ' Excel treats the added apostrophe as a text marker and shows the
                            ' original string.
                            If sText.Length > 0 Then
                                Select Case sText.Chars(0)
                                    Case "="c, "'"c
                                        ' Leading equal sign - escape it else start of a formula
                                        ' Leading inverted comma also is escaped else used in formula as a string!!!
                                        sText = "'" & sText
                                        Log("Leading inverted comma added for Excel")
                                    Case Else
                                        If Char.IsDigit(sText.Chars(0)) Then
                                            ' Leading digits also need to be escaped otherwise force to base 10 by Excel
                                            sText = "'" & sText
                                            Log("Leading inverted comma added for Excel")
                                        End If
                                End Select
                            End If

                            Log("Cell ({0},{1}) = {2}", RowIndex, DestColumn, sText)
                            ControlsSheet.Cells(RowIndex, DestColumn) = sText
                        End If

                        ' Borders, unlocking and wrapping apply to every language cell of the row,
                        ' whether or not text was written into it.
                        MyCell = ControlsSheet.Cells(RowIndex, DestColumn)
                        MyCell.Borders(7).LineStyle = 1
                        MyCell.Locked = False
                        MyCell.WrapText = True
                    Next

                    Dim StringIdObject As IStringID

                    ' The comment column holds the string ID's comment from the translation store.
                    ' It is italic and unlocked, like the translation cells.
                    StringIdObject = MLProject.TranslationStore.GetStringID(CurrentProperty.StringId)
                    ControlsSheet.Cells(RowIndex, CommentColumn) = StringIdObject.Comment

                    MyCell = ControlsSheet.Cells(RowIndex, CommentColumn)

                    With MyCell.Font
                        .Italic = True
                    End With
                    MyCell.Borders(7).LineStyle = 1
                    MyCell.Borders(10).LineStyle = 1
                    MyCell.Locked = False
                    MyCell.WrapText = True

                    RowIndex = RowIndex + 1
                Next
            End If
            CurrentComponentIndex += 1
            RaiseEvent ProgressValue(CurrentComponentIndex)
        Next

        Log("Protecting controls worksheet")
        ControlsSheet.Protect()

        ' Fit the column width to the widest item.
        ' Can fail in some configurations, ignore error.
        Try
            ' The component column is not auto-fitted and keeps its width of 25.
            ControlsSheet.Columns(enumControlsWorksheetColumns.csType).AutoFit()
            ControlsSheet.Columns(enumControlsWorksheetColumns.csName).AutoFit()
            ControlsSheet.Columns(enumControlsWorksheetColumns.csOldStringID).AutoFit()
            ControlsSheet.Columns(enumControlsWorksheetColumns.csNewStringID).AutoFit()

        Catch ex As Exception
        End Try

    End Sub


    Private Sub ExportSource(ByVal MLProject As clsProject, ByVal SourceSheet As Object, ByVal UseResourceFallback As Boolean)

        Dim CommentColumn As Integer
        Dim DestColumn As Integer
        Dim FoundComponents As List(Of clsLanguageGridRow)
        Dim langSel As clsStructuredExcel.typeSelectedLanguage
        Dim lstSelect As List(Of typeSelectedLanguage)
        Dim sText As String
        Dim RowIndex As Integer
        Dim LastPropertyIndex As Integer
        Dim CurrentComponentIndex As Integer
        Dim MyCell As Object

        MyCell = Nothing

        Log("Exporting to strings worksheet")

        ' Prepares the sheet in the same way as ExportControls: activate, unprotect, clear values,
        ' reset formats and lock every cell.
        SourceSheet.Activate()
        SourceSheet.Unprotect()
        ' Clear existing content
        SourceSheet.Cells.ClearContents()

        With SourceSheet.Cells.Interior
            .ColorIndex = XlColorIndex.xlColorIndexNone
        End With
        With SourceSheet.Cells.Font
            .Size = 10
        End With
        With SourceSheet.Cells.Borders
            .LineStyle = XLConstants.xlNone
        End With
        SourceSheet.Cells.Locked = True

        ' This renames the tab only. The sheet is still found by its code name "VBASource".
        SourceSheet.Name = "Source Code"
        SourceSheet.Cells.HorizontalAlignment = XlHAlign.xlHAlignLeft

        SourceSheet.Cells(1, enumSourceWorksheetColumns.csType) = "Type"
        SourceSheet.Cells(1, enumSourceWorksheetColumns.csComponent) = "Component"
        ' The third column is captioned "Line". It receives each row's Name, which
        ' ImportFromSourceWorksheet parses as a line number, as "name+number" or as a plain
        ' element name.
        SourceSheet.Cells(1, enumSourceWorksheetColumns.csName) = "Line"
        SourceSheet.Cells(1, enumSourceWorksheetColumns.csOldStringID) = "Old ID"
        SourceSheet.Cells(1, enumSourceWorksheetColumns.csNewStringID) = "New ID"

        SourceSheet.Columns(enumSourceWorksheetColumns.csType).ColumnWidth = 25
        SourceSheet.Columns(enumSourceWorksheetColumns.csComponent).ColumnWidth = 25
        SourceSheet.Columns(enumSourceWorksheetColumns.csName).ColumnWidth = 25
        SourceSheet.Columns(enumSourceWorksheetColumns.csOldStringID).ColumnWidth = 10
        SourceSheet.Columns(enumSourceWorksheetColumns.csNewStringID).ColumnWidth = 10

        ' Exports selected languages. Those selected upper left in the language grid.
        lstSelect = New List(Of typeSelectedLanguage)
        ' Starts at this column.
        DestColumn = enumSourceWorksheetColumns.csNextColumn

        ' Then add the languages
        For Each Language In MLProject.Languages
            ' Language columns are assigned as in ExportControls, starting at csNextColumn. With
            ' no language selected, the comment column is 6.
            If Language.Selected Then
                Dim lngId As Integer

                lngId = Language.ProjLanguageId
                Dim sLanguageCaption As String = Language.VisibleName

                Log("Language {0} ID {1} Excel Column {2}", sLanguageCaption, lngId, DestColumn)

                SourceSheet.Cells(1, DestColumn) = sLanguageCaption
                SourceSheet.Cells(2, DestColumn) = lngId

                SourceSheet.Columns(DestColumn).ColumnWidth = 25

                langSel = New typeSelectedLanguage
                langSel.ExcelColumn = DestColumn
                langSel.IetfTag = Language.IetfTag
                langSel.FallbackIetfTag = Language.FallbackIetfTagInProject(MLProject)
                lstSelect.Add(langSel)

                MyCell = SourceSheet.Cells(1, DestColumn)

                With MyCell.Interior
                    .Color = OLECvt.ToOleColor(System.Drawing.Color.FromArgb(255, 192, 192, 192))
                End With
                With MyCell.Font
                    .Size = 18
                End With
                MyCell = SourceSheet.Range(SourceSheet.Cells(1, DestColumn), _
                        SourceSheet.Cells(2, DestColumn))
                MyCell.Borders(7).LineStyle = 1

                DestColumn = DestColumn + 1
            End If
        Next
        SourceSheet.Cells(1, DestColumn) = ml_string(1103, "Comment")
        SourceSheet.Cells(2, DestColumn) = ""
        SourceSheet.Columns(DestColumn).ColumnWidth = 50
        MyCell = SourceSheet.Cells(1, DestColumn)

        With MyCell.Interior
            .Color = OLECvt.ToOleColor(System.Drawing.Color.FromArgb(255, 192, 192, 192))
        End With
        With MyCell.Font
            .Size = 18
        End With
        MyCell = SourceSheet.Range(SourceSheet.Cells(1, DestColumn), _
                    SourceSheet.Cells(2, DestColumn))
        MyCell.Borders(7).LineStyle = 1
        CommentColumn = DestColumn
        DestColumn = DestColumn + 1

        MyCell.Borders(10).LineStyle = 1

        ' LastPropertyIndex ends one past the comment column, so component header ranges stop at
        ' the comment column.
        LastPropertyIndex = DestColumn

        RowIndex = 3

        FoundComponents = New List(Of clsLanguageGridRow)

        ' The components come from tgvSourceGlobal, the global source code grid, and are filtered
        ' the same way as the controls.
        GetComponentNodes(tgvSourceGlobal.Nodes, FoundComponents)

        Dim CurrentComponent As clsLanguageGridRow, CurrentProperty As clsLanguageGridRow
        Dim ComponentProperties As List(Of clsLanguageGridRow)
        Dim PropertyIndex As Integer
        Dim TransRecord As ITranslation

        CurrentComponentIndex = 0
        RaiseEvent ProgressInit(0, FoundComponents.Count)
        RaiseEvent ProgressText(ml_string(524, "Exporting source code worksheet"))

        For Each CurrentComponent In FoundComponents
            ComponentProperties = GetEnabledNodes(CurrentComponent)
            PropertyIndex = ComponentProperties.Count - 1
            ' The loop walks backwards over the enabled rows so that RemoveAt does not skip
            ' entries still to be checked against mExportedIDs.
            Do While PropertyIndex >= 0
                If Not mExportedIDs.Contains(ComponentProperties(PropertyIndex).StringId) Then
                    ' This enabled property is not in the list of strings which should be exported - remove it from the list
                    ComponentProperties.RemoveAt(PropertyIndex)
                End If
                PropertyIndex -= 1
            Loop
            ' If there are no enabled properties, don't export anything
            If ComponentProperties.Count > 0 Then
                Log("Component {0} at line number {1}", CurrentComponent.ComponentName, RowIndex)
                ' These rows are written with the controls enum. Its values equal
                ' enumSourceWorksheetColumns, so the cells match the captions above and the
                ' columns the import reads.
                SourceSheet.Cells(RowIndex, enumControlsWorksheetColumns.csType) = "Component"
                SourceSheet.Cells(RowIndex, enumControlsWorksheetColumns.csComponent) = CurrentComponent.ComponentName

                ' Get a range object for the current line
                MyCell = SourceSheet.Range(SourceSheet.Cells(RowIndex, 1), SourceSheet.Cells(RowIndex, LastPropertyIndex - 1))
                MyCell.Interior.Color = OLECvt.ToOleColor(System.Drawing.Color.FromArgb(255, 255, 255, 153))
                MyCell.BorderAround(1, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic)

                With MyCell.Font
                    .Size = 18
                End With
                RowIndex += 1
                For Each CurrentProperty In ComponentProperties
                    Log("Property {0} at line number {1}", CurrentProperty.FullName, RowIndex)
                    SourceSheet.Cells(RowIndex, enumControlsWorksheetColumns.csType) = "Text"
                    SourceSheet.Cells(RowIndex, enumControlsWorksheetColumns.csComponent) = CurrentProperty.ComponentName
                    ' Unlike the controls sheet, this writes Name rather than FullName, and it has
                    ' no special case for scripts.
                    SourceSheet.Cells(RowIndex, enumControlsWorksheetColumns.csName) = CurrentProperty.Name
                    SourceSheet.Cells(RowIndex, enumControlsWorksheetColumns.csOldStringID) = CurrentProperty.StringId
                    SourceSheet.Cells(RowIndex, enumControlsWorksheetColumns.csNewStringID) = CurrentProperty.StringId

                    For Each langSel In lstSelect
                        DestColumn = langSel.ExcelColumn
                        ' The lookup order is the same as in ExportControls: the language's own
                        ' translation, then the fallback language, then the original text when
                        ' fallback is on.
                        TransRecord = MLProject.TranslationStore.TranslationForIDAndLang(CurrentProperty.StringId, langSel.IetfTag)
                        If TransRecord Is Nothing AndAlso UseResourceFallback AndAlso langSel.FallbackIetfTag.Length > 0 Then
                            TransRecord = MLProject.TranslationStore.TranslationForIDAndLang(CurrentProperty.StringId, langSel.FallbackIetfTag)
                        End If
                        If TransRecord IsNot Nothing OrElse UseResourceFallback Then
                            If Not TransRecord Is Nothing Then
                                sText = TransRecord.Text
                            Else
                                sText = CurrentProperty.OriginalText
                            End If
                            ' An apostrophe is prefixed when the text starts with "=", an
                            ' apostrophe or a digit. For example, "42 lines" is written as "'42
                            ' lines".
                            If sText.Length > 0 Then
                                Select Case sText.Chars(0)
                                    Case "="c, "'"c
                                        ' Leading equal sign - escape it else start of a formula
                                        ' Leading inverted comma also is escaped else used in formula as a string!!!
                                        sText = "'" & sText
                                        Log("Leading inverted comma added for Excel")
                                    Case Else
                                        If Char.IsDigit(sText.Chars(0)) Then
                                            ' Leading digits also need to be escaped otherwise force to base 10 by Excel
                                            sText = "'" & sText
                                            Log("Leading inverted comma added for Excel")
                                        End If
                                End Select
                            End If

                            Log("Cell ({0},{1}) = {2}", RowIndex, DestColumn, sText)
                            SourceSheet.Cells(RowIndex, DestColumn) = sText
                        End If

                        ' Every language cell is unlocked and wrapped, even when it was left
                        ' empty.
                        MyCell = SourceSheet.Cells(RowIndex, DestColumn)
                        MyCell.Borders(7).LineStyle = 1
                        MyCell.Locked = False
                        MyCell.WrapText = True
                    Next

                    Dim StringIdObject As IStringID

                    ' The string ID's comment from the translation store goes in the comment
                    ' column, formatted like the controls sheet.
                    StringIdObject = MLProject.TranslationStore.GetStringID(CurrentProperty.StringId)
                    SourceSheet.Cells(RowIndex, CommentColumn) = StringIdObject.Comment

                    MyCell = SourceSheet.Cells(RowIndex, CommentColumn)

                    With MyCell.Font
                        .Italic = True
                    End With
                    MyCell.Borders(7).LineStyle = 1
                    MyCell.Borders(10).LineStyle = 1
                    MyCell.Locked = False
                    MyCell.WrapText = True

                    RowIndex = RowIndex + 1
                Next
            End If
            CurrentComponentIndex += 1
            RaiseEvent ProgressValue(CurrentComponentIndex)
        Next

        Log("Protecting source code worksheet")
        ' Protection is applied once all cells are written, so only the unlocked language and
        ' comment cells stay editable.
        SourceSheet.Protect()

        ' Fit the column width to the widest item.
        ' Can fail in some configurations, ignore error.
        Try
            ' As on the controls sheet, the component column keeps its fixed width.
            SourceSheet.Columns(enumSourceWorksheetColumns.csType).AutoFit()
            SourceSheet.Columns(enumSourceWorksheetColumns.csName).AutoFit()
            SourceSheet.Columns(enumSourceWorksheetColumns.csOldStringID).AutoFit()
            SourceSheet.Columns(enumSourceWorksheetColumns.csNewStringID).AutoFit()

        Catch ex As Exception
        End Try

    End Sub


#Region "Relay import progress events to UI"

    ''' <summary>
    ''' Passes the progress range from the held clsSimpleExcel straight through, so the UI follows
    ''' its import or export without knowing about it.
    ''' </summary>
    Private Sub SimpleExcelImport_ProgressInit(ByVal Value As Integer, ByVal Max As Integer) Handles SimpleExcelImport.ProgressInit
        RaiseEvent ProgressInit(Value, Max)
    End Sub

    ''' <summary>
    ''' Passes the status text from the held clsSimpleExcel through unchanged.
    ''' </summary>
    Private Sub SimpleExcelImport_ProgressText(ByVal Text As String) Handles SimpleExcelImport.ProgressText
        RaiseEvent ProgressText(Text)
    End Sub

    ''' <summary>
    ''' Passes the current progress value from the held clsSimpleExcel through unchanged.
    ''' </summary>
    Private Sub SimpleExcelImport_ProgressValue(ByVal Value As Integer) Handles SimpleExcelImport.ProgressValue
        RaiseEvent ProgressValue(Value)
    End Sub

#End Region

End Class
