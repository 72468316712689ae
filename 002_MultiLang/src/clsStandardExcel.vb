Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Strings
Imports Wintellect.PowerCollections
Imports System.Globalization

Friend Class clsStandardExcel
    Implements ifSpreadsheet

#Region "Class variables"

    Private DelimCommaSpaceHashPlus() As Char  'Used in Split() function
    Private mImportLangs As List(Of MyCultureInfo)

    Private mStringIdComponentMap As OrderedMultiDictionary(Of Integer, clsFormOrControl)
    Private mUsageMap As SortedDictionary(Of Integer, Integer)

    Private mUntranslatedIds As List(Of Integer)

    Private mOrigIDsForProject As OrderedMultiDictionary(Of String, Integer)

#End Region

    Public Sub New()

        ' Delimiters used to split the Location column on import. They must cover every separator
        ' the export writes there: ", ", "+" and the space before a keyword.
        DelimCommaSpaceHashPlus = ", #\+".ToCharArray

    End Sub

#Region "events"

    Public Event ProgressText(ByVal Message As String) _
                Implements ifSpreadsheet.ProgressText

    Public Event ProgressInit(ByVal Minimum As Integer, ByVal Maximum As Integer) _
                Implements ifSpreadsheet.ProgressInit

    Public Event ProgressValue(ByVal Value As Integer) _
                Implements ifSpreadsheet.ProgressValue

#End Region

#Region "properties and functions"

    Public ReadOnly Property MultipleWorksheet() As Boolean _
                Implements ifSpreadsheet.MultipleWorksheet
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property MultipleProject() As Boolean _
                Implements ifSpreadsheet.MultipleProject
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Name() As String _
                Implements ifSpreadsheet.Name
        Get
            Return ml_string(1542, "With location and multiple occurrences")
        End Get
    End Property

    Public Function CheckWorksheetFormat(ByVal Sheet As Object) As Boolean _
                Implements ifSpreadsheet.CheckWorksheetFormat

        Dim IetfTag As String
        Dim Culture As CultureInfo = Nothing
        Dim ExlCol As Integer
        Dim ExlRow As Integer
        Dim ColumnsFound As Boolean
        Dim ColumnCount As Integer
        Dim ex As Exception

        Dim StrIdText As String
        Dim dummy As Integer
        Dim IdOk As Boolean

        Dim LastColumnCount As Integer
        Dim LastRowCount As Integer

        ColumnsFound = False
        ColumnCount = 0

        LastColumnCount = LastColumn(Sheet)
        LastRowCount = LastRow(Sheet)

        'Language columns start at column 5 (E)
        For ExlCol = enumWorksheetColumns.wcFirstLanguage To LastColumnCount

            IetfTag = Sheet.Cells(1, ExlCol).Text

            If IetfTag.Trim.Length > 0 Then

                Try
                    Culture = System.Globalization.CultureInfo.GetCultureInfo(IetfTag)

                Catch ex
                    Culture = Nothing

                End Try

                If Culture Is Nothing Then
                    ColumnsFound = False
                    Exit For
                Else
                    ColumnsFound = True
                    ColumnCount += 1

                End If

            End If

        Next

        If ColumnsFound Then

            ' Every non-blank ID cell in column 3 must parse as an Integer. Blank ID cells do not
            ' reject the sheet.
            For ExlRow = 2 To LastRowCount

                StrIdText = Sheet.Cells(ExlRow, enumWorksheetColumns.wcStringId).Text

                If StrIdText.Trim.Length > 0 Then

                    IdOk = Integer.TryParse(StrIdText, dummy)
                    If Not IdOk Then

                        'Corrupt file, not in recognised format
                        ColumnsFound = False
                        Exit For

                    End If

                End If

            Next

        End If

        Return ColumnsFound

    End Function

    Public Function GetLanguagesFromWorksheet(ByVal MLProject As clsProject, _
                                              ByVal Sheet As Object) _
                As List(Of clsImportLangListItem) _
                Implements ifSpreadsheet.GetLanguagesFromWorksheet

        Dim ImportLangList As New List(Of clsImportLangListItem)
        Dim IetfTag As String
        Dim ExlCol, LastColumnCount As Integer
        Dim InProject As Boolean
        Dim Culture As CultureInfo
        Dim Language As clsImportLangListItem
        Dim ex As Exception

        LastColumnCount = LastColumn(Sheet)

        'Language columns start at column 5 (E)
        For ExlCol = enumWorksheetColumns.wcFirstLanguage To LastColumnCount

            IetfTag = Sheet.Cells(1, ExlCol).Text

            ' Unlike CheckWorksheetFormat, the header is not trimmed here. A tag that cannot be
            ' turned into a culture is left out of the list without a message.
            If IetfTag.Length > 0 Then

                InProject = MLProject.Languages.ExistsByIetfTag(IetfTag)

                Try
                    Culture = New CultureInfo(IetfTag)
                    Language = New clsImportLangListItem(Culture, InProject, ExlCol)

                    ' Original languages are listed but start deselected, so the user sees them
                    ' without importing over them.
                    If MLProject.IsOriginalLanguage(Culture) Then
                        'Cannot import original language(s)
                        Language.Selected = False
                    End If

                    ImportLangList.Add(Language)

                Catch ex

                End Try

            End If

        Next

        Return ImportLangList

    End Function

    Public Sub ImportFromWorksheet(ByVal MLProject As clsProject, _
                                   ByVal Sheet As Object, _
                                   ByVal UpdateStatusOfAllTexts As Boolean, _
                                   ByVal UseEscapeSequences As Boolean, _
                                   ByVal LanguageList As List(Of clsImportLangListItem), _
                                   ByRef LangAdded As Boolean, _
                                   ByRef OrigIDsForProject As OrderedMultiDictionary(Of String, Integer)) _
                Implements ifSpreadsheet.ImportFromWorksheet

        Dim RowCount As Integer
        Dim ColumnCount As Integer
        Dim ExcelRow As Integer

        Dim ex As Exception
        Dim frmError As frmError
        Dim ProjectLang As MyCultureInfo

        Dim StringDict As SortedList(Of Integer, StringIdInfo)

        Dim Sht As Object
        Dim StringId As Integer
        Dim StringIdInf As StringIdInfo
        Dim ImportLang As MyCultureInfo
        Dim LineInfo As ExcelLineInfo
        Dim ImportCulture As CultureInfo
        Dim ReadStringID As Integer
        Dim LimitReached As Boolean
        Dim StrNewId As String
        Dim StrIdList() As String
        Dim CompName As String
        Dim InnerKey As String
        Dim ASPFileNr As Integer
        Dim PropertyName As String

        Try

            Log("Excel single worksheet import started")

            'NEW VERSION 3.1.6: Handling added for multiple occurrences

            'dictionary of stringids
            StringDict = New SortedList(Of Integer, StringIdInfo)
            LimitReached = False

            ' Kept in a field so ImportLine can add to the caller's dictionary. The ByRef argument
            ' and this field refer to the same object, and the field is cleared in Finally.
            Me.mOrigIDsForProject = OrigIDsForProject

            AddInSettings.ImportSetStatusOfAllTexts = UpdateStatusOfAllTexts
            AddInSettings.SaveToRegistry()

            ' Bulk mode stays on for the whole import and is switched off in Finally, even when
            ' the import fails.
            MLProject.TranslationStore.BulkUpdate = True

            With Sheet

                ' RowCount is used as the last row number. This assumes the used range starts at
                ' row 1 with the header row.
                Sht = .UsedRange
                RowCount = Sht.Rows.Count
                ColumnCount = Sht.Columns.Count

                mImportLangs = New List(Of MyCultureInfo)

                'Get language info
                For Each Language As clsImportLangListItem In LanguageList

                    If Language.Selected Then

                        If Not Language.InProject Then

                            Try
                                ImportCulture = New CultureInfo(Language.IetfTag)
                            Catch ex
                                Log("Failed to create CultureInfo object for {0}", Language.IetfTag)
                                ' A tag that cannot become a culture is skipped. That column is
                                ' then not imported, and the other languages still are.
                                Continue For
                            End Try

                            Log("Adding language {0} to project database", Language.IetfTag)
                            ProjectLang = New MyCultureInfo(ImportCulture)
                            MLProject.Languages.AddToPdb(ProjectLang, MLProject.TranslationStore)

                            LangAdded = True

                        Else

                            ProjectLang = MLProject.Languages.GetByIetfTag(Language.IetfTag)

                        End If

                        ' The column is stored on the project's own language object, and
                        ' ImportLine reads the cell position from it. This overwrites any column
                        ' set by an earlier export.
                        ProjectLang.ExcelColumn = Language.ExcelColumn

                        'Add to list of languages
                        mImportLangs.Add(ProjectLang)

                    End If

                Next

                'First build a dictionary of ID's to lines holding this ID.
                'We support single occurrences, and multiple occurrences,
                'but where more than one line has the same StringId, the
                'user must only import one of each multiple pair/set.

                'Start at row 2, row 1 contains header text
                For ExcelRow = 2 To RowCount
                    ' A blank ID cell gives an empty Value, which CInt turns into 0. All such rows
                    ' therefore group under key 0.
                    StringId = CInt(.Cells(ExcelRow, clsStandardExcel.enumWorksheetColumns.wcStringId).Value)

                    ' StringDict is sorted by ID, so the import below runs in ascending ID order,
                    ' not in row order. Within one ID, Lines keep the row order in which they were
                    ' found.
                    If StringDict.ContainsKey(StringId) Then
                        'The string id is used at more than one location in the program
                        StringIdInf = StringDict.Item(StringId)

                        If Not StringIdInf.Multiple Then
                            ' SetMultiple puts the first row into Lines. Example: ID 17 on rows 2,
                            ' 5 and 9 gives Lines (2,17), (5,17), (9,17), with row 2 first.
                            StringIdInf.SetMultiple()
                        End If

                        'Add the line number to the collection of lines (rows)
                        StringIdInf.Lines.Add(New ExcelLineInfo(ExcelRow, StringId))

                        StringIdInf = Nothing
                    Else
                        'First occurrence
                        StringDict.Add(StringId, New StringIdInfo(ExcelRow, StringId))
                    End If

                Next

                LimitReached = False

                'Create dictionary. Key=stringid, Value=clsFormOrControl
                mStringIdComponentMap = New OrderedMultiDictionary(Of Integer, clsFormOrControl)(False)

                Dim NodesList As List(Of clsLanguageGridRow)
                NodesList = GetEnabledNodesForProjectAllGrids(MLProject)

                For Each node As clsLanguageGridRow In NodesList

                    ' Rows whose StringId is -1 get no component mapping, so ImportLine never
                    ' marks anything dirty for them.
                    If node.StringId <> -1 Then

                        Dim frmcntrl As clsFormOrControl
                        frmcntrl = MLProject.FormsAndControls.FindByInternalName(node.ComponentName)

                        If frmcntrl IsNot Nothing Then
                            mStringIdComponentMap.Add(node.StringId, frmcntrl)
                        End If

                    End If

                Next

                Dim RowNr As Integer = 0      'Dummy dimension for progress value event

                ' Progress counts distinct IDs, not rows. A group of three rows advances the bar
                ' by one.
                RaiseEvent ProgressInit(0, StringDict.Count)

                'Start importing lines in sequential order of StringID's
                For Each StringIdInf In StringDict.Values

                    RaiseEvent ProgressText(String.Format("String ID {0}", StringIdInf.OldId))

                    If Not StringIdInf.Multiple Then

                        ExcelRow = StringIdInf.Row
                        ReadStringID = StringIdInf.OldId

                        ImportLine(MLProject, Sheet, ExcelRow, ReadStringID, UseEscapeSequences, LimitReached)

                        If LimitReached Then Exit For

                    Else

                        ' Only the first line of a group is imported under the ID read from the
                        ' sheet. Every later line must be matched or cloned.
                        Dim UseThisLineId As Boolean = True

                        'Multiple occurrence
                        'First occurrence of string id is used
                        'All subsequent occurrence are mapped to the first occurrence,
                        'not converted to it because if text changed at one component,
                        '(and not updated to any other components based on user choice).

                        'Handling. First iteration takes id. Subsequent iterations use first text
                        'entered as test for identical texts. In addition, the StringId of a call
                        'to find translation for a text is also checked for a successful translation.
                        'Finally, if all texts entered in a previous iteration are
                        'identical, text is compared against each in turn.

                        Dim FirstText As String
                        ' Holds every ID written so far for this group: the original first, then
                        ' any clones. Option A compares later lines against each in turn.
                        Dim ImportedIds As New List(Of Integer)
                        Dim SearchText As String

                        Dim FirstExcelColumn As Integer
                        Dim FirstLanguage As String

                        'Loop through all lines that use the same ID
                        For Each LineInfo In StringIdInf.Lines

                            ExcelRow = LineInfo.Row
                            ReadStringID = LineInfo.OldId

                            If UseThisLineId Then

                                UseThisLineId = False
                                ImportLine(MLProject, Sheet, ExcelRow, ReadStringID, UseEscapeSequences, LimitReached)
                                ImportedIds.Add(ReadStringID)

                                If LimitReached Then Exit For

                            Else

                                Dim NewIdFound As Boolean

                                NewIdFound = False

                                ' Option A. Reuse an ID already written for this group only if
                                ' every selected language matches it exactly. An empty cell
                                ' matches only a missing translation, and a non-empty cell must
                                ' equal the stored text. Example: rows 2 and 5 share ID 17 with
                                ' identical texts, so row 5 keeps NewId 17 and needs no relinking.
                                For Each ImportedId As Integer In ImportedIds
                                    'This code assumes that any component that was
                                    'synchronised before saving still has the same
                                    'text, set to the same ID.
                                    NewIdFound = True

                                    For Each ImportLang In mImportLangs

                                        SearchText = Sheet.Cells(ExcelRow, ImportLang.ExcelColumn).Text

                                        'Some import tools seem to leave off
                                        'the final empty line from the spreadsheet and we
                                        'throw an exception on a Nothing reference.

                                        Dim PreTransl As ITranslation = MLProject.TranslationStore.TranslationForIDAndLang(ImportedId, ImportLang.IetfTag)

                                        If SearchText.Length = 0 Then
                                            If PreTransl IsNot Nothing Then
                                                'A translation exists, so mismatch
                                                NewIdFound = False
                                                Exit For
                                            End If
                                        Else
                                            If PreTransl Is Nothing OrElse SearchText <> PreTransl.Text Then
                                                'Id doesn't point at an identical text, so mismatch
                                                NewIdFound = False
                                                Exit For
                                            End If
                                        End If

                                    Next

                                    If NewIdFound Then
                                        '****Option A****
                                        LineInfo.NewId = ImportedId
                                        Exit For
                                    End If

                                Next

                                ' Option A succeeds at once when no language is selected, because
                                ' NewIdFound stays True over an empty language loop. So this
                                ' branch runs only with at least one selected language, and
                                ' mImportLangs(0) always exists here.
                                If Not NewIdFound Then

                                    'Use first language to find a match
                                    With mImportLangs(0)
                                        FirstLanguage = .IetfTag
                                        FirstExcelColumn = .ExcelColumn
                                    End With

                                    FirstText = Sheet.Cells(ExcelRow, FirstExcelColumn).Text

                                    ' Option B. Look across the whole store for any ID whose
                                    ' first-language text equals this row's, then check all
                                    ' selected languages against that ID. The ID found may belong
                                    ' to a different group or to no row of this sheet at all.
                                    For Each PreTransl As ITranslation In MLProject.TranslationStore.TranslationsForLang(FirstLanguage, ITranslationStore.SortTranslations.stNone)

                                        If PreTransl.Text = FirstText Then

                                            Dim PreTransls As Dictionary(Of String, ITranslation) = MLProject.TranslationStore.TranslationsMapForID(PreTransl.ID)

                                            NewIdFound = True

                                            For Each ImportLang In mImportLangs

                                                SearchText = Sheet.Cells(ExcelRow, ImportLang.ExcelColumn).Text

                                                If SearchText.Length = 0 Then
                                                    If PreTransls.ContainsKey(ImportLang.IetfTag) Then
                                                        'A translation exists, so mismatch
                                                        NewIdFound = False
                                                        Exit For
                                                    End If
                                                Else
                                                    If Not PreTransls.ContainsKey(ImportLang.IetfTag) OrElse SearchText <> PreTransls(ImportLang.IetfTag).Text Then
                                                        'Id doesn't point at an identical text, so mismatch
                                                        NewIdFound = False
                                                        Exit For
                                                    End If
                                                End If

                                            Next

                                            '****Option B****
                                            If NewIdFound Then
                                                LineInfo.NewId = PreTransl.ID
                                                Exit For
                                            End If

                                        End If

                                    Next

                                End If

                                ' Option C. No existing ID matches, so the row gets a clone of its
                                ' ID and its texts are stored under the clone. Adding the clone to
                                ' ImportedIds lets later rows of the same group reuse it through
                                ' Option A.
                                If Not NewIdFound Then

                                    '****Option C****
                                    Dim NewStringID As Integer = MLProject.CloneStringId(ReadStringID)

                                    ImportLine(MLProject, Sheet, ExcelRow, NewStringID, UseEscapeSequences, LimitReached)
                                    ImportedIds.Add(NewStringID)
                                    LineInfo.NewId = NewStringID

                                    If LimitReached Then Exit For

                                End If

                            End If

                        Next

                        ' Stopping here still leaves the relinking pass below to run. Lines never
                        ' reached keep NewId = OldId, so that pass skips them.
                        If LimitReached Then Exit For

                    End If

                    RowNr += 1
                    RaiseEvent ProgressValue(RowNr)

                Next

                ' Second pass: point each component whose line moved to a different ID at that ID.
                ' It runs only after all texts are stored, so every target ID already holds its
                ' translations.
                For Each StringIdInf In StringDict.Values

                    If StringIdInf.Multiple Then
                        For Each LineInfo In StringIdInf.Lines

                            ' The first line of every group always keeps its own ID, so only lines
                            ' resolved by Option A, B or C to another ID get here.
                            If LineInfo.NewId <> LineInfo.OldId Then
                                StrNewId = CStr(.Cells(LineInfo.Row, enumWorksheetColumns.wcLocation).Text)
                                ' The Location text is split on comma, space, '#' and '+', with
                                ' empty parts dropped. "Form1, Property Text" gives Form1 /
                                ' Property / Text. "Module1, Source DoWork+012" gives Module1 /
                                ' Source / DoWork / 012. A component name must contain none of
                                ' these characters, or the parts shift.
                                StrIdList = StrNewId.Split(DelimCommaSpaceHashPlus, StringSplitOptions.RemoveEmptyEntries)
                                If StrIdList.Length >= 3 Then
                                    CompName = StrIdList(0)
                                    ' The keyword is lower-cased before matching, so the
                                    ' capitalised words written by the export ("Property",
                                    ' "Script", "Source", "Resource") all match.
                                    InnerKey = StrIdList(1).ToLower
                                    Select Case InnerKey
                                        Case "property"
                                            PropertyName = StrIdList(2)
                                            UpdateStringIdForControl(LineInfo.NewId, MLProject, CompName, PropertyName)
                                        Case "script"
                                            ' A non-numeric third part throws here. The outer
                                            ' Catch then ends the whole import.
                                            ASPFileNr = CInt(StrIdList(2))
                                            UpdateStringIdForScript(MLProject, LineInfo.OldId, LineInfo.NewId, CompName, ASPFileNr)
                                        Case "line"
                                            ASPFileNr = CInt(StrIdList(2))
                                            UpdateStringIdForSource(MLProject, LineInfo.OldId, LineInfo.NewId, CompName, ASPFileNr)
                                        Case "source"
                                            ' A numeric part means the export wrote the "Source
                                            ' {1:D3}" form, e.g. "042" → 42. Otherwise it is a
                                            ' function name.
                                            If IsNumeric(StrIdList(2)) Then
                                                'Line number is used and the file is a form file
                                                ASPFileNr = CInt(StrIdList(2))
                                                UpdateStringIdForSource(MLProject, LineInfo.OldId, LineInfo.NewId, CompName, ASPFileNr)
                                            Else
                                                'Function name is used. In this case there may be a plus line added
                                                'because the function spans more than one source line
                                                Dim FunctionName As String = StrIdList(2)
                                                Dim RelativeOffset As Integer = 0
                                                ' Check If plus line added
                                                If StrIdList.Length >= 4 AndAlso IsNumeric(StrIdList(3)) Then
                                                    RelativeOffset = CInt(StrIdList(3))
                                                End If
                                                UpdateStringIdForSourceElement(MLProject, LineInfo.OldId, LineInfo.NewId, CompName, FunctionName, RelativeOffset)
                                            End If
                                        Case "resource"
                                            PropertyName = StrIdList(2)
                                            UpdateStringIdForResource(LineInfo.NewId, MLProject, CompName, PropertyName)
                                    End Select
                                End If
                            End If

                        Next
                    End If

                Next

            End With

        Catch ex
            frmError = New frmError
            frmError.ShowError(ex, "Unhandled error performing Excel Import")
        Finally
            ' These fields are only valid during ImportFromWorksheet. ImportLine assumes they are
            ' set, so it must not be called from anywhere else.
            mImportLangs = Nothing
            mStringIdComponentMap = Nothing
            mOrigIDsForProject = Nothing

            MLProject.TranslationStore.BulkUpdate = False
        End Try

    End Sub

    Private Sub ImportLine(ByVal MLProject As clsProject,
                           ByVal Sheet As Object,
                           ByVal Row As Integer,
                           ByVal StringID As Integer,
                           ByVal UseEscapeSequences As Boolean,
                           ByRef LimitReached As Boolean)

        Dim StringToImport As String
        Dim ImportLang As MyCultureInfo
        Dim IsOriginalLanguage As Boolean
        Dim TransAdded As ITranslationStore.AddTranslationStatus = Nothing
        Dim Dropped As Boolean
        Dim Component As clsFormOrControl

        ' Each selected language column of the row is handled in turn, under the ID passed in.
        ' That may be an ID cloned for this row rather than the one in the sheet.
        For Each ImportLang In mImportLangs

            IsOriginalLanguage = MLProject.IsOriginalLanguage(ImportLang)

            With Sheet
                StringToImport = CStr(.Cells(Row, ImportLang.ExcelColumn).Text)
            End With

            If StringToImport.Length = 0 Then
                Log("StringID {0}: <empty>", StringID)
            Else
                Log("StringID {0}: {1}", StringID, StringToImport)
            End If

            'Support for deleted translations
            If StringToImport.Length = 0 Then

                Dropped = MLProject.DropText(StringID, ImportLang)

                ' Dropping text in an original language is recorded in the caller's per-project ID
                ' list, just as storing one is.
                If Dropped AndAlso IsOriginalLanguage Then

                    'When an original language is dropped, then we no
                    'longer have any interest to use StringID in this project.
                    'We only add these id's if the original language is dropped
                    'from the language store
                    mOrigIDsForProject.Add(MLProject.ProjectName, StringID)

                End If

            Else

                If UseEscapeSequences Then
                    ' Reverses the escaping done on export. The flag must match the one used when
                    ' the sheet was written, or escape sequences are stored literally.
                    StringToImport = UnEscape(StringToImport, enumProgrammingLanguage.clExcelExport, False)
                End If

                TransAdded = MLProject.StoreText(StringID, ImportLang, StringToImport, ITranslation.enumTranslationStatus.tsExcelImport)

                ' The store refused this text. Languages after this one are not stored for the
                ' row, and the caller stops at the next check of LimitReached.
                If TransAdded = ITranslationStore.AddTranslationStatus.Cancelled Then

                    RaiseEvent ProgressText(String.Format(ml_string(266, "Unlicensed version is limited to {0} translations."), 100))

                    LimitReached = True

                    'Outer loop exits after for-next. No need to decrement StringID
                    Exit For

                End If

                ' An unchanged text neither marks components dirty nor records the ID as an
                ' original-language ID.
                If TransAdded <> ITranslationStore.AddTranslationStatus.IdenticalText Then

                    ' An ID with no mapped component, such as a freshly cloned one, yields an
                    ' empty collection here, so nothing is marked.
                    For Each Component In mStringIdComponentMap.Item(StringID)
                        Component.SetDirtyLanguage(ImportLang.IetfTag)
                    Next

                    If IsOriginalLanguage Then
                        mOrigIDsForProject.Add(MLProject.ProjectName, StringID)
                    End If

                End If

            End If

        Next


    End Sub

    Private Sub UpdateStringIdForControl(ByVal NewId As Integer, ByVal MLProject As clsProject, ByVal Component As String, ByVal PropertyName As String)


        Dim CompNode As clsLanguageGridRow
        Dim StringIdHit As clsLanguageGridRow
        Dim NodeList As List(Of clsLanguageGridRow)

        ' Find component node in controls tree
        CompNode = FindComponentNodeInControlsTree(MLProject, Component)
        ' A component or property that can no longer be found is passed over silently, and its row
        ' keeps the old ID.
        If CompNode IsNot Nothing Then

            '  Verify property/component/id triplet exists in text file.
            '  Note that reference needs to be done with an integer
            StringIdHit = FindNodeWithFullName(CompNode.Nodes, PropertyName)
            If StringIdHit IsNot Nothing Then

                ' Now update control property wuth NewId
                Log("Property located in controls grid at index {0}", StringIdHit.VirtualIndex)
                ' If the property already carries NewId, nothing changes. A second import of the
                ' same file therefore only logs.
                If StringIdHit.StringId <> NewId Then

                    ' Always call the special routine that takes care of the update
                    ' including associated control in editor
                    NodeList = New List(Of clsLanguageGridRow)
                    NodeList.Add(StringIdHit)
                    controlToolWindow.UpdateStringIdsInPropertiesForNodes(NodeList, NewId)

                Else
                    Log("New ID already used. Excel file probably imported twice.")
                End If

            End If

        End If

    End Sub

    Private Sub UpdateStringIdForResource(ByVal NewId As Integer, ByVal MLProject As clsProject, ByVal Component As String, ByVal ResourceName As String)


        Dim CompNode As clsLanguageGridRow
        Dim StringIdHit As clsLanguageGridRow
        Dim NodeList As List(Of clsLanguageGridRow)

        ' Find component node in controls tree
        CompNode = FindComponentNodeInResourcesTree(MLProject, Component)
        ' As with controls, a missing resource component or name is passed over silently.
        If CompNode IsNot Nothing Then

            '  Verify property/component/id triplet exists in text file.
            '  Note that reference needs to be done with an integer
            StringIdHit = FindNodeWithFullName(CompNode.Nodes, ResourceName)
            If StringIdHit IsNot Nothing Then

                ' Now update control property wuth NewId
                Log("Property located in resources grid at index {0}", StringIdHit.VirtualIndex)
                If StringIdHit.StringId <> NewId Then

                    ' Always call the special routine that takes care of the update
                    ' including associated control in editor
                    NodeList = New List(Of clsLanguageGridRow)
                    NodeList.Add(StringIdHit)
                    controlToolWindow.UpdateStringIdsInResourcesForNodes(NodeList, NewId)

                Else
                    Log("New ID already used. Excel file probably imported twice.")
                End If

            End If

        End If

    End Sub


    ''' <summary>
    ''' Counts grid rows per StringId across all grids. A count of 1 is written as "no" in the
    ''' Multiple usage column, and any higher count as "yes".
    ''' </summary>
    Private Function CreateUsageMap(ByVal MLProject As clsProject) As SortedDictionary(Of Integer, Integer)

        Dim NewMap As SortedDictionary(Of Integer, Integer)
        Dim StrId As Integer

        Log("Generating map of string usage")

        NewMap = New SortedDictionary(Of Integer, Integer)

        For Each n As clsLanguageGridRow In GetEnabledNodesForProjectAllGrids(MLProject)

            StrId = n.StringId

            If NewMap.ContainsKey(StrId) Then
                NewMap.Item(StrId) += 1
            Else
                NewMap.Add(StrId, 1)
            End If

        Next

        Return NewMap

    End Function

#End Region

#Region "Worksheet Export"

    Public Function ExportToWorksheet(ByVal MLProject As clsProject, _
                                      ByVal ExcelApp As Object, _
                                      ByVal DestinationFile As String, _
                                      ByVal WorksheetName As String, _
                                      ByVal UseResourceFallback As Boolean, _
                                      ByVal OnlySelectedStatus As Boolean, _
                                      ByVal UseBackgroundColour As Boolean, _
                                      ByVal UseEscapeSequences As Boolean) _
            As Boolean _
            Implements ifSpreadsheet.ExportToWorksheet

        Dim ExlBook As Object = Nothing      'Excel workbook object

        Dim ExlSheet As Object = Nothing     'Excel worksheet object

        Dim NewBookInternal As Boolean       'True if workbook is created by peripherals
        Dim ExlOK As Boolean                 'True if export succeeded

        Dim BookVersion As Integer           'verion number of the Office suite

        Dim VersionString As String
        Dim VersionDotIndex As Integer

        Dim StructuredExcel As clsStructuredExcel
        Dim frmError As frmError

        Try

            Log("Excel standard format export started")

            'Opening and reading the Excel file
            WorksheetName = Left(WorksheetName, 31)

            ' Special characters that Excel disallows in worksheet names
            Const SpecialCharactersInSheetName As String = ":\/?*[]"
            For Each Character As Char In SpecialCharactersInSheetName
                WorksheetName = WorksheetName.Replace(Character, " "c)
            Next

            If IO.File.Exists(DestinationFile) Then

                NewBookInternal = False

                ExlBook = ExcelApp.Workbooks.Open(DestinationFile) 'Open file the standard way

                StructuredExcel = New clsStructuredExcel
                ' A workbook already in the structured format is left untouched. The Finally block
                ' closes it without saving, and this is the only path that returns False.
                If StructuredExcel.CheckWorkbookFormat(ExlBook, Nothing) Then

                    'File is in the 3-worksheet structured format
                    clsMessage.ShowMessage(ml_string(2186, "This excel file already contains translations in the 3-Worksheet structured format.") & vbNewLine & _
                        ml_string(2187, "Either choose a different filename or delete the existing file first."), _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.None, _
                        MessageBoxDefaultButton.Button1)
                    Return False

                End If

                Try

                    'Find existing worksheet or generate new worksheet with name
                    'WorksheetName
                    Log("Try to open existing worksheet {0}", WorksheetName)
                    ' Item throws when no sheet has this name, and the Catch then adds a new one.
                    ' An existing sheet of this name is cleared and reused.
                    ExlSheet = ExlBook.Worksheets.Item(WorksheetName)
                    ExlSheet.Cells.Clear()

                Catch

                    'Not a structured worksheet
                    Log("Add new worksheet {0}", WorksheetName)
                    ExlSheet = ExlBook.Worksheets.Add

                    'Handling of current worksheet apparently changed in Office 2010
                    ExlSheet.Name = WorksheetName

                End Try

            Else

                'File does not yet exist.
                Log("Create new workbook {0}", DestinationFile)
                Log("Worksheet name {0}", WorksheetName)
                NewBookInternal = True

                ExlBook = ExcelApp.Workbooks.Add(XlWBATemplate.xlWBATWorksheet)
                'and create new worksheet
                ExlSheet = ExlBook.ActiveSheet
                ExlSheet.Name = WorksheetName

            End If

            'WORKSHEET OK FOR WRITING

            ExportToOpenWorkbook(MLProject, ExlSheet, UseResourceFallback, _
                                    OnlySelectedStatus, _
                                    UseBackgroundColour, _
                                    UseEscapeSequences)
            ExlSheet = Nothing

            ' Events are switched off only for saving and closing, and Finally turns them back on
            ' even after an error.
            ExcelApp.EnableEvents = False

            If NewBookInternal Then

                Try
                    'Try to suppress compatibility warnings in Excel 2007 F
                    ExlBook.CheckCompatibility = False
                Catch ex As Exception
                End Try

                'Closing and saving the Excel file
                VersionString = ExcelApp.Version
                ' Keeps the major version only, e.g. "14.0" → 14. Versions 12 and above save as
                ' xlExcel8, the 97-2003 file format, so a new file is always written in the legacy
                ' format.
                VersionDotIndex = VersionString.IndexOfAny(".,".ToCharArray)
                If VersionDotIndex > 0 Then VersionString = VersionString.Substring(0, VersionDotIndex)
                BookVersion = CInt(VersionString)

                Log("Writing new Excel file {0}", DestinationFile)
                Try

                    If BookVersion < 12 Then

                        ExlBook.SaveAs(DestinationFile, XlFileFormat.xlWorkbookNormal)

                    Else

                        ExlBook.SaveAs(DestinationFile, XlFileFormat.xlExcel8)

                    End If

                    ExlOK = True

                Catch ex As COMException

                    ExlOK = False

                End Try

            Else

                'Only way to close existing workbook is to call
                Log("Saving to existing Excel file")
                Try
                    ExlBook.Save()
                    ExlOK = True

                Catch ex As COMException
                    ExlOK = False

                End Try

            End If

            If Not ExlOK Then
                clsMessage.ShowMessage(String.Format(ml_string(2188, "Failed to write Excel file{0}{1}{0}This might mean that it is write protected, or that you cancelled the operation."), vbNewLine, DestinationFile), _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.None, _
                    MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            frmError = New frmError
            frmError.ShowError(ex, "Unhandled error performing Excel Export")

        Finally

            ExlSheet = Nothing
            If ExlBook IsNot Nothing Then
                ' Closes without saving again, since any save has already happened above.
                ExlBook.Close(False)
                ExlBook = Nothing
            End If
            ExcelApp.EnableEvents = True

        End Try

        ' Reached after save failures and unexpected errors too. Those are shown to the user
        ' rather than returned.
        Return True

    End Function

    Public Sub ExportToOpenWorkbook(ByVal MLProject As clsProject, _
                                    ByVal ExlSheet As Object, _
                                    ByVal UseResourceFallback As Boolean, _
                                    ByVal OnlySelectedStatus As Boolean, _
                                    ByVal UseBackgroundColour As Boolean, _
                                    ByVal UseEscapeSequences As Boolean) _
                Implements ifSpreadsheet.ExportToOpenWorkbook

        Dim Line As Integer               'Current row in worksheet


        ' Rebuilt on every export, because the grids may have changed since the last one.
        mUsageMap = CreateUsageMap(MLProject)

        ' Added mV3.1 code to produce file that re-translates only those items
        ' where no translation has been added yet in at least one language
        If OnlySelectedStatus Then

            ' Collect only those languages where a retranslation is required
            ' Only those languages for which selection is made
            Dim LanguagesToExport As New List(Of String)
            For Each Lang As MyCultureInfo In MLProject.Languages

                If Lang.Selected Then
                    If Not MLProject.IsOriginalLanguage(Lang) Then
                        LanguagesToExport.Add(Lang.IetfTag)
                    End If
                End If

            Next

            ' Only if original language will be exported, does it make sense
            ' to consider only retranslations.
            mUntranslatedIds = modGlobal.ListOfUntranslatedIds(MLProject.TranslationStore, LanguagesToExport)

        End If


        If AddInSettings.ExportWithResourceFallback <> UseResourceFallback Then
            AddInSettings.ExportWithResourceFallback = UseResourceFallback
            AddInSettings.SaveToRegistry()
        End If

        ExlSheet.Activate()

        'Destroy current content
        ExlSheet.Cells.ClearContents()
        ' Formatting is reset as well as contents, so colours and borders from an earlier export
        ' do not survive on shorter output.
        ExlSheet.Cells.Interior.ColorIndex = XlColorIndex.xlColorIndexNone
        ExlSheet.Cells.Font.Size = 10
        ExlSheet.Cells.Borders.LineStyle = XlConstants.xlNone
        ExlSheet.Cells.VerticalAlignment = XlConstants.xlTop
        ExlSheet.Cells.HorizontalAlignment = XlHAlign.xlHAlignLeft

        ' Row 1 holds the headers. Line is passed ByRef through the three sections so each one
        ' continues where the previous one stopped.
        Line = 2

        'Sheet contains actual translations, source etc.
        WriteColumnHeaders(MLProject, ExlSheet)

        'Export Controls 
        ExportControls(MLProject, ExlSheet, UseResourceFallback, _
                       OnlySelectedStatus, _
                       UseBackgroundColour, _
                       UseEscapeSequences, _
                       Line)

        ExportSource(MLProject, ExlSheet, UseResourceFallback, _
                     OnlySelectedStatus, _
                     UseBackgroundColour, _
                     UseEscapeSequences, _
                     Line)

        ExportAdditionalResources(MLProject, ExlSheet, UseResourceFallback, _
                                  OnlySelectedStatus, _
                                  UseBackgroundColour, _
                                  UseEscapeSequences, _
                                  Line)

        Try
            ' AutoFit runs after all rows are written, so the widths set in WriteColumnHeaders are
            ' replaced by fitted ones.
            ExlSheet.Columns(clsStandardExcel.enumWorksheetColumns.wcLocation).AutoFit()
            ExlSheet.Columns(clsStandardExcel.enumWorksheetColumns.wcComment).AutoFit()
            ExlSheet.Columns(clsStandardExcel.enumWorksheetColumns.wcStringId).AutoFit()
            ExlSheet.Columns(clsStandardExcel.enumWorksheetColumns.wcMultiple).AutoFit()
        Catch
            ' Swallow exception to prevent an
            ' "IDispatch error #6" when the code above executes
            ' on certain computers
        End Try

    End Sub

#End Region

#Region "Workbook Import"

    ''' <summary>Check the workbook
    ''' </summary>
    ''' <param name="Book">Workbook</param>
    ''' <returns>Always False, this format is imported per worksheet.</returns>
    ''' <remarks></remarks>
    Public Function CheckWorkbookFormat(ByVal Book As Object, _
                                        ByVal Sheet As Object) As Boolean _
                Implements ifSpreadsheet.CheckWorkbookFormat

        'In the case of the current 'print to Excel' format,
        'worksheet import is implemented instead of workbook import
        Return False

    End Function

    Public Function GetLanguagesFromWorkbook(ByVal MLProject As clsProject, _
                                             ByVal Book As Object) _
                    As List(Of clsImportLangListItem) _
                    Implements ifSpreadsheet.GetLanguagesFromWorkbook

        ' Should never get here
        Return Nothing

    End Function


    Public Sub ImportFromWorkbook(ByVal MLProject As clsProject, _
                                  ByVal Book As Object, _
                                  ByVal UpdateStatusOfAllTexts As Boolean, _
                                  ByVal UseEscapeSequences As Boolean, _
                                  ByVal LanguageList As List(Of clsImportLangListItem), _
                                  ByRef LangAdded As Boolean, _
                                  ByRef OrigIDsForProject As OrderedMultiDictionary(Of String, Integer)) _
                Implements ifSpreadsheet.ImportFromWorkbook
    End Sub

#End Region

#Region "helper functions"

    ''' <summary>
    ''' Create column headings
    ''' </summary>
    ''' <param name="ExlSheet"></param>
    ''' <remarks></remarks>
    Private Sub WriteColumnHeaders(ByVal MLProject As clsProject, ByVal ExlSheet As Object)

        Dim ExlCol As Integer           'Current column in worksheet
        Dim ExlR As Object = Nothing              'Range object
        Dim Language As MyCultureInfo

        'Make header row. Use different color.
        Log("Writing column headers to worksheet")
        With ExlSheet
            .Cells(1, enumWorksheetColumns.wcLocation) = ml_string(1156, "Location")
            .Cells(1, enumWorksheetColumns.wcComment) = ml_string(1103, "Comment")
            .Cells(1, enumWorksheetColumns.wcStringId) = "ID"
            .Cells(1, enumWorksheetColumns.wcMultiple) = ml_string(1212, "Multiple usage")
            .Columns(enumWorksheetColumns.wcLocation).ColumnWidth = 25
            .Columns(enumWorksheetColumns.wcComment).ColumnWidth = 25
            .Columns(enumWorksheetColumns.wcStringId).ColumnWidth = 10
            .Columns(enumWorksheetColumns.wcMultiple).ColumnWidth = 10
        End With
        ' Selected languages take consecutive columns from E in project order. Example: three
        ' selected languages go to E, F and G. Import finds them again by the tag written in row
        ' 1, not by position.
        ExlCol = enumWorksheetColumns.wcFirstLanguage
        For Each Language In MLProject.Languages
            If Language.Selected Then
                Log("Language {0},{1},{2} Excel Column {3}", Language.VisibleName, Language.CultureInfo.LCID, Language.IetfTag, ExlCol)
                Language.ExcelColumn = ExlCol
                With ExlSheet
                    .Cells(1, ExlCol) = Language.IetfTag
                    .Columns(ExlCol).ColumnWidth = 25
                    ExlR = .Cells(1, ExlCol)
                    ExlR.Font.Size = 18
                    ExlR = .Range(.Cells(1, ExlCol), .Cells(2, ExlCol))
                    ' Borders index 7 is the left edge and LineStyle 1 is a continuous line,
                    ' giving each language column a left rule over rows 1 and 2.
                    ExlR.Borders(7).LineStyle = 1

                End With
                ExlCol += 1
            End If
        Next

        ExlR = ExlSheet.Rows(1)
        ExlR.Interior.Color = OLECvt.ToOleColor(Color.FromArgb(255, &HC0, &HC0, &HC0))
        ' Index 10 is the right edge of the header row.
        ExlR.Borders(10).LineStyle = 1

    End Sub

#Region "Dispatch hierarchical subroutines for export"

    Private Sub ExportControls(ByVal MLProject As clsProject, _
                               ByVal ExlSheet As Object, _
                               ByVal UseResourceFallback As Boolean, _
                               ByVal OnlySelectedStatus As Boolean, _
                               ByVal UseBackgroundColour As Boolean, _
                               ByVal UseEscapeSequences As Boolean, _
                               ByRef Line As Integer)

        Dim ExlR As Object = Nothing              'Range object

        Dim StringIdObject As IStringID
        Dim ExlCol As Integer              'Current column in worksheet
        Dim Location As String           'Code reference
        Dim Language As MyCultureInfo        'Language code
        Dim Translation As ITranslation
        Dim TranslationText As String  'Name of text on selected column
        Dim FirstChar As Char

        Dim SinkingNodes As List(Of clsLanguageGridRow)     'Represents treegridnodesonly

        Dim ProgressCount As Integer

        Log("Exporting controls texts")

        SinkingNodes = New List(Of clsLanguageGridRow)
        GetEnabledNodesForProject(MLProject, tgvControlsGlobal.Nodes, SinkingNodes)

        Dim ASPComp As SubStringInfo

        If SinkingNodes.Count > 0 Then

            ProgressCount = 0
            RaiseEvent ProgressInit(0, SinkingNodes.Count)
            RaiseEvent ProgressText(ml_string(1391, "Exporting controls texts"))

            ' Export strings to grid
            For Each Node As clsLanguageGridRow In SinkingNodes

                ' Only int those nodes selected to be exported
                If Not OnlySelectedStatus OrElse mUntranslatedIds.Contains(Node.StringId) Then


                    If IsAspScript(Node.NodeType) Then
                        ASPComp = CType(Node.AssociatedObject, SubStringInfo)
                        ' The script line written here is read back as the number after "Script"
                        ' on import.
                        Location = String.Format("{0}, Script {1}", Node.ComponentName, ASPComp.OuterLine)
                    Else
                        Location = String.Format("{0}, Property {1}", Node.ComponentName, Node.FullName)
                    End If

                    Log("Property {0} at line number {1}", Node.FullName, Line)
                    StringIdObject = MLProject.TranslationStore.GetStringID(Node.StringId)
                    With ExlSheet
                        .Cells(Line, enumWorksheetColumns.wcLocation) = Location
                        If StringIdObject IsNot Nothing Then .Cells(Line, enumWorksheetColumns.wcComment) = StringIdObject.Comment
                        .Cells(Line, enumWorksheetColumns.wcStringId) = Node.StringId
                        ExlR = .Cells(Line, enumWorksheetColumns.wcLocation)
                    End With

                    'Colors defined in standard colors option
                    ExlR.Interior.Color = OLECvt.ToOleColor(Color.FromArgb(255, &HCC, &HFF, &HCC))
                    ' Item throws if the node's ID is missing from the usage map. The map is built
                    ' from the enabled nodes of all grids, which include this one.
                    If mUsageMap.Item(Node.StringId) = 1 Then
                        ExlSheet.Cells(Line, enumWorksheetColumns.wcMultiple) = ml_string(1213, "no")
                    Else
                        ExlSheet.Cells(Line, enumWorksheetColumns.wcMultiple) = ml_string(1214, "yes")
                        ExlR = ExlSheet.Cells(Line, enumWorksheetColumns.wcMultiple)
                        ExlR.Interior.Color = OLECvt.ToOleColor(Color.FromArgb(255, &HCC, &HFF, &HFF))

                    End If

                    ' Store all texts for this component
                    For Each Language In MLProject.Languages

                        If Language.Selected Then

                            ExlCol = Language.ExcelColumn     ' Added mV3.1 code

                            ' Get given translation
                            Translation = MLProject.TranslationStore.TranslationForIDAndLang(Node.StringId, Language.IetfTag)

                            ' If exports are for multi-language use, then
                            ' UseResourceFallback is false. If a specific language
                            ' with missing translations is exported, then
                            ' UseResourceFallback is true
                            ' NOTE: If the use only wants to fill empty translations, a translation
                            ' WILL be returned even if UseResourceFallback is False !!
                            If (Translation Is Nothing) AndAlso (UseResourceFallback) Then

                                ' If no translation is found in the given language,
                                ' and fallback is allowed, try the fallback language
                                TranslationText = Language.FallbackIetfTagInProject(MLProject)

                                ' If a fallback language is defined, look for translation in
                                ' fallback language. Otherwise, just use undefined text
                                If TranslationText.Length > 0 Then
                                    Translation = MLProject.TranslationStore.TranslationForIDAndLang(Node.StringId, TranslationText)
                                End If

                            End If

                            ' Write translation to worksheet

                            If (Translation IsNot Nothing) OrElse (UseResourceFallback) Then

                                ' Write text to worksheet
                                If Translation IsNot Nothing Then
                                    TranslationText = Translation.Text
                                Else
                                    TranslationText = Node.OriginalText
                                End If

                                ' Allowed only perform function on valid texts ...
                                If TranslationText.Length > 0 Then

                                    ' Escape all textstring that need to be escaped.
                                    ' This is done only when writing to spreadsheet so that
                                    ' copy / paste in translation grid always takes real
                                    ' characters. Escaping / unescaping is handled in translation grid
                                    ' rules are different for different spreadsheet program
                                    If UseEscapeSequences Then TranslationText = Escape(TranslationText, enumProgrammingLanguage.clExcelExport, False)

                                    ' See if Excel 2007 accepts string written in as it is now
                                    ' Added v4.0.4
                                    ' leading single quotes and equality signs are lead-ins for functions
                                    ' so need to be checked before writing to the worksheet
                                    FirstChar = TranslationText.Chars(0)
                                    ' This runs after escaping, so it tests the text exactly as
                                    ' written. The added apostrophe makes Excel keep the cell as
                                    ' text and is not part of the cell's Text, so import reads
                                    ' back the unprefixed string.
                                    If FirstChar = "'"c OrElse FirstChar = "="c OrElse Char.IsDigit(FirstChar) Then

                                        ' Enters text as character string
                                        TranslationText = "'" & TranslationText
                                        Log("Leading inverted comma added for Excel")

                                    End If

                                End If

                                Log("Cell ({0},{1}) = {2}", Line, ExlCol, TranslationText)

                                With ExlSheet
                                    ' Use value property to metigate effects of special characters
                                    ' (leading 0's, equality signs, etc.)
                                    .Cells(Line, ExlCol) = TranslationText
                                End With

                                ' A fallback translation colours the cell with the fallback's own
                                ' status. Original text written without a translation gets no
                                ' status colour.
                                If UseBackgroundColour AndAlso (Translation IsNot Nothing) Then
                                    ExlR = ExlSheet.Cells(Line, ExlCol)
                                    ExlR.Interior.Color = OLECvt.ToOleColor(GetStatusColourExcel(Translation.Status))
                                End If

                            End If

                            ExlR = ExlSheet.Cells(Line, ExlCol)
                            ExlR.Borders(7).LineStyle = 1
                            ExlR.Locked = False
                            ExlR.WrapText = True

                        End If

                    Next

                    ' After the language loop ExlR is the last selected language cell, so this
                    ' closes the row's right edge. With no selected language it is the Multiple or
                    ' Location cell instead.
                    ExlR.Borders(10).LineStyle = 1
                    ExlR.Locked = False
                    ExlR.WrapText = True

                    Line += 1

                End If

                ProgressCount += 1
                RaiseEvent ProgressValue(ProgressCount)

            Next

        End If

    End Sub


    Private Sub ExportSource(ByVal MLProject As clsProject, _
                             ByVal ExlSheet As Object, _
                             ByVal UseResourceFallback As Boolean, _
                             ByVal OnlySelectedStatus As Boolean, _
                             ByVal UseBackgroundColour As Boolean, _
                             ByVal UseEscapeSequences As Boolean, _
                             ByRef Line As Integer)

        Dim ExlR As Object = Nothing              'Range object

        Dim StringIdObject As IStringID
        Dim ExlCol As Integer              'Current column in worksheet
        Dim Location As String           'Code reference
        Dim Language As MyCultureInfo        'Language code
        Dim Translation As ITranslation
        Dim TranslationString As String  'Name of text on selected column
        Dim FirstChar As Char
        Dim SinkingNodes As List(Of clsLanguageGridRow)     'Represents treegridnodes only

        Dim ProgressCount As Integer

        Log("Exporting source code texts")

        SinkingNodes = New List(Of clsLanguageGridRow)
        GetEnabledNodesForProject(MLProject, tgvSourceGlobal.Nodes, SinkingNodes)

        Dim SourceInf As SourceNodeInfo

        If SinkingNodes.Count > 0 Then

            ProgressCount = 0
            RaiseEvent ProgressInit(0, SinkingNodes.Count)
            RaiseEvent ProgressText(ml_string(1392, "Exporting source code texts"))


            For Each Node As clsLanguageGridRow In SinkingNodes

                If Not OnlySelectedStatus OrElse mUntranslatedIds.Contains(Node.StringId) Then

                    StringIdObject = MLProject.TranslationStore.GetStringID(Node.StringId)

                    SourceInf = CType(Node.AssociatedObject, SourceNodeInfo)

                    If SourceInf.FunctionName.Length = 0 Then
                        'This text was picked up because it was a literal in an expression (second parameter)
                        Location = String.Format("{0}, Source {1:D3}", Node.ComponentName, SourceInf.LineNumber)
                    Else
                        If SourceInf.RelativeLineNumber <= 0 Then
                            Location = String.Format("{0}, Source {1}", Node.ComponentName, SourceInf.FunctionName)
                        Else
                            ' Written as "Module1, Source DoWork+012". The import splits on '+' to
                            ' recover the function name and offset 12.
                            Location = String.Format("{0}, Source {1}+{2:D3}", Node.ComponentName, SourceInf.FunctionName, SourceInf.RelativeLineNumber)
                        End If
                    End If

                    With ExlSheet
                        .Cells(Line, enumWorksheetColumns.wcLocation) = Location
                        If StringIdObject IsNot Nothing Then .Cells(Line, enumWorksheetColumns.wcComment) = StringIdObject.Comment
                        .Cells(Line, enumWorksheetColumns.wcStringId) = Node.StringId
                        ExlR = .Cells(Line, enumWorksheetColumns.wcLocation)
                    End With

                    'Colors defined in standard colors option
                    ExlR.Interior.Color = OLECvt.ToOleColor(Color.FromArgb(255, &HFF, &HFF, &H99))
                    If mUsageMap.Item(Node.StringId) = 1 Then
                        ExlSheet.Cells(Line, enumWorksheetColumns.wcMultiple) = ml_string(1213, "no")
                    Else
                        ExlSheet.Cells(Line, enumWorksheetColumns.wcMultiple) = ml_string(1214, "yes")
                        ExlR = ExlSheet.Cells(Line, enumWorksheetColumns.wcMultiple)
                        ExlR.Interior.Color = OLECvt.ToOleColor(Color.FromArgb(255, &HCC, &HFF, &HFF))
                    End If

                    Log("Text from code line {0} at excel line number {1}", SourceInf.LineNumber, Line)

                    For Each Language In MLProject.Languages

                        If Language.Selected Then

                            ExlCol = Language.ExcelColumn   ' Added mV3.1 code

                            ' Get given translation
                            Translation = MLProject.TranslationStore.TranslationForIDAndLang(Node.StringId, Language.IetfTag)

                            ' If exports are for multi-language use, then
                            ' UseResourceFallback is false. If a specific language
                            ' with missing translations is exported, then
                            ' UseResourceFallback is true
                            ' NOTE: If the use only wants to fill empty translations, a translation
                            ' WILL be returned even if UseResourceFallback is False !!
                            If (Translation Is Nothing) AndAlso (UseResourceFallback) Then

                                ' If no translation is found in the given language,
                                ' and fallback is allowed, try the fallback language
                                TranslationString = Language.FallbackIetfTagInProject(MLProject)

                                ' If a fallback language is defined, look for translation in
                                ' fallback language. Otherwise, just use undefined text
                                If TranslationString.Length > 0 Then
                                    Translation = MLProject.TranslationStore.TranslationForIDAndLang(Node.StringId, TranslationString)
                                End If

                            End If

                            ' Write translation to worksheet

                            If (Translation IsNot Nothing) OrElse (UseResourceFallback) Then

                                ' Write text to worksheet
                                If Translation IsNot Nothing Then
                                    TranslationString = Translation.Text
                                Else
                                    TranslationString = Node.OriginalText
                                End If


                                ' Allowed only perform function on valid texts ...
                                If TranslationString.Length > 0 Then

                                    ' Escape all textstring that need to be escaped.
                                    ' This is done only when writing to spreadsheet so that
                                    ' copy / paste in translation grid always takes real
                                    ' characters. Escaping / unescaping is handled in translation grid
                                    ' rules are different for different spreadsheet program
                                    If UseEscapeSequences Then TranslationString = Escape(TranslationString, enumProgrammingLanguage.clExcelExport, False)

                                    ' See if Excel 2007 accepts string written in as it is now
                                    ' Added v4.0.4
                                    ' leading single quotes and equality signs are lead-ins for functions
                                    ' so need to be checked before writing to the worksheet
                                    FirstChar = TranslationString.Chars(0)
                                    If FirstChar = "'"c OrElse FirstChar = "="c OrElse Char.IsDigit(FirstChar) Then

                                        ' Enters text as character string
                                        TranslationString = "'" & TranslationString
                                        Log("Leading inverted comma added for Excel")

                                    End If

                                End If

                                Log("Cell ({0},{1}) = {2}", Line, ExlCol, TranslationString)

                                With ExlSheet
                                    ' Use value property to metigate effects of special characters
                                    ' (leading 0's, equality signs, etc.)
                                    .Cells(Line, ExlCol) = TranslationString
                                End With

                                If UseBackgroundColour AndAlso (Translation IsNot Nothing) Then
                                    ExlR = ExlSheet.Cells(Line, ExlCol)
                                    ExlR.Interior.Color = OLECvt.ToOleColor(GetStatusColourExcel(Translation.Status))
                                End If

                            End If

                            ExlR = ExlSheet.Cells(Line, ExlCol)
                            ExlR.Borders(7).LineStyle = 1
                            ExlR.Locked = False
                            ExlR.WrapText = True

                        End If

                    Next

                    ' Unlike the other two sections, only the right border is set here. Locked and
                    ' WrapText were already applied to the last language cell inside the loop.
                    ExlR.Borders(10).LineStyle = 1

                    Line += 1


                End If

                ProgressCount += 1
                RaiseEvent ProgressValue(ProgressCount)

            Next

        End If

    End Sub

    Private Sub ExportAdditionalResources(ByVal MLProject As clsProject, _
                                          ByVal ExlSheet As Object, _
                                          ByVal UseResourceFallback As Boolean, _
                                          ByVal OnlySelectedStatus As Boolean, _
                                          ByVal UseBackgroundColour As Boolean, _
                                          ByVal UseEscapeSequences As Boolean, _
                                          ByRef Line As Integer)

        Dim ExlR As Object = Nothing              'Range object

        Dim StringIdObject As IStringID
        Dim ExlCol As Integer              'Current column in worksheet
        Dim Language As MyCultureInfo        'Language code
        Dim Translation As ITranslation
        Dim TranslationString As String  'Name of text on selected column
        Dim FirstChar As Char
        Dim SinkingNodes As List(Of clsLanguageGridRow)     'Represents treegridnodes only

        Dim ProgressCount As Integer

        Log("Exporting additional resource texts")

        SinkingNodes = New List(Of clsLanguageGridRow)

        GetEnabledNodesForProject(MLProject, tgvResourcesGlobal.Nodes, SinkingNodes)

        If SinkingNodes.Count > 0 Then

            ProgressCount = 0
            RaiseEvent ProgressInit(0, SinkingNodes.Count)
            RaiseEvent ProgressText(ml_string(1393, "Exporting addional resources"))

            For Each Node As clsLanguageGridRow In SinkingNodes

                If Not OnlySelectedStatus OrElse mUntranslatedIds.Contains(Node.StringId) Then

                    Log("Resource {0} at line number {1}", Node.FullName, Line)
                    StringIdObject = MLProject.TranslationStore.GetStringID(Node.StringId)

                    With ExlSheet
                        ' "Resource" is the keyword the import uses to send relinking to
                        ' UpdateStringIdForResource.
                        .Cells(Line, enumWorksheetColumns.wcLocation) = String.Format("{0}, Resource {1}", Node.ComponentName, Node.FullName)
                        If StringIdObject IsNot Nothing Then .Cells(Line, enumWorksheetColumns.wcComment) = StringIdObject.Comment
                        .Cells(Line, enumWorksheetColumns.wcStringId) = Node.StringId
                        ExlR = .Cells(Line, enumWorksheetColumns.wcLocation)
                    End With

                    'Colors defined in standard colors option
                    ExlR.Interior.Color = OLECvt.ToOleColor(Color.FromArgb(255, &HCC, &H99, &HFF))
                    If mUsageMap.Item(Node.StringId) = 1 Then
                        ExlSheet.Cells(Line, enumWorksheetColumns.wcMultiple) = ml_string(1213, "no")
                    Else
                        ExlSheet.Cells(Line, enumWorksheetColumns.wcMultiple) = ml_string(1214, "yes")
                        ExlR = ExlSheet.Cells(Line, enumWorksheetColumns.wcMultiple)
                        ExlR.Interior.Color = OLECvt.ToOleColor(Color.FromArgb(255, &HCC, &HFF, &HFF))
                    End If

                    For Each Language In MLProject.Languages

                        If Language.Selected Then

                            ExlCol = Language.ExcelColumn    ' Added mV3.1 code

                            ' Get given translation
                            Translation = MLProject.TranslationStore.TranslationForIDAndLang(Node.StringId, Language.IetfTag)

                            ' If exports are for multi-language use, then
                            ' UseResourceFallback is false. If a specific language
                            ' with missing translations is exported, then
                            ' UseResourceFallback is true
                            ' NOTE: If the use only wants to fill empty translations, a translation
                            ' WILL be returned even if UseResourceFallback is False !!
                            If (Translation Is Nothing) AndAlso (UseResourceFallback) Then

                                ' If no translation is found in the given language,
                                ' and fallback is allowed, try the fallback language
                                TranslationString = Language.FallbackIetfTagInProject(MLProject)

                                ' If a fallback language is defined, look for translation in
                                ' fallback language. Otherwise, just use undefined text
                                If TranslationString.Length > 0 Then
                                    Translation = MLProject.TranslationStore.TranslationForIDAndLang(Node.StringId, TranslationString)
                                End If

                            End If

                            ' Write translation to worksheet

                            If (Translation IsNot Nothing) OrElse (UseResourceFallback) Then

                                ' Write text to worksheet
                                If Translation IsNot Nothing Then
                                    TranslationString = Translation.Text
                                Else
                                    TranslationString = Node.OriginalText
                                End If

                                ' Allowed only perform function on valid texts ...
                                If TranslationString.Length > 0 Then

                                    ' Escape all textstring that need to be escaped.
                                    ' This is done only when writing to spreadsheet so that
                                    ' copy / paste in translation grid always takes real
                                    ' characters. Escaping / unescaping is handled in translation grid
                                    ' rules are different for different spreadsheet program
                                    If UseEscapeSequences Then TranslationString = Escape(TranslationString, enumProgrammingLanguage.clExcelExport, False)

                                    ' See if Excel 2007 accepts string written in as it is now
                                    ' Added v4.0.4
                                    ' leading single quotes and equality signs are lead-ins for functions
                                    ' so need to be checked before writing to the worksheet
                                    FirstChar = TranslationString.Chars(0)
                                    If FirstChar = "'"c OrElse FirstChar = "="c OrElse Char.IsDigit(FirstChar) Then

                                        ' Enters text as character string
                                        TranslationString = "'" & TranslationString
                                        Log("Leading inverted comma added for Excel")

                                    End If

                                End If

                                Log("Cell ({0},{1}) = {2}", Line, ExlCol, TranslationString)

                                With ExlSheet
                                    ' Use value property to metigate effects of special characters
                                    ' (leading 0's, equality signs, etc.)
                                    .Cells(Line, ExlCol) = TranslationString
                                End With

                                If UseBackgroundColour AndAlso (Translation IsNot Nothing) Then
                                    ExlR = ExlSheet.Cells(Line, ExlCol)
                                    ExlR.Interior.Color = OLECvt.ToOleColor(GetStatusColourExcel(Translation.Status))
                                End If

                            End If

                            ExlR = ExlSheet.Cells(Line, ExlCol)
                            ExlR.Borders(7).LineStyle = 1
                            ExlR.Locked = False
                            ExlR.WrapText = True

                        End If

                    Next

                    ExlR.Borders(10).LineStyle = 1
                    ExlR.Locked = False
                    ExlR.WrapText = True

                    Line += 1

                End If

                ProgressCount += 1
                RaiseEvent ProgressValue(ProgressCount)

            Next

        End If

    End Sub


#End Region

#End Region

    ''' <summary>
    ''' One sheet row of a repeated ID. NewId starts equal to OldId, and only a different NewId
    ''' causes relinking after import.
    ''' </summary>
    Private Class ExcelLineInfo

        Public Row As Integer       'Excel row
        Public OldId As Integer     'StringId in Excel
        Public NewId As Integer     'Actual StringId to which text needs to be attached

        Public Sub New(ByVal r As Integer, ByVal o As Integer)
            Me.Row = r
            Me.OldId = o
            Me.NewId = o
        End Sub

    End Class

    ''' <summary>
    ''' One distinct ID from the sheet. Lines stays Nothing until SetMultiple, so it may only be
    ''' read when Multiple is True.
    ''' </summary>
    Private Class StringIdInfo

        Public Row As Integer       'Excel row
        Public OldId As Integer     'StringId in Excel range
        Public Multiple As Boolean
        Public Lines As List(Of ExcelLineInfo)

        Public Sub New(ByVal r As Integer, ByVal o As Integer)
            Row = r
            OldId = o
            Multiple = False
            Lines = Nothing
        End Sub

        Public Sub SetMultiple()
            Me.Multiple = True
            Me.Lines = New List(Of ExcelLineInfo)
            Me.Lines.Add(New ExcelLineInfo(Row, OldId))
        End Sub

    End Class


    ''' <summary>
    ''' Column numbers shared by export and import. The language columns start at wcFirstLanguage
    ''' in the header loops and in WriteColumnHeaders.
    ''' </summary>
    Private Enum enumWorksheetColumns

        wcLocation = 1
        wcComment = 2
        wcStringId = 3
        wcMultiple = 4
        wcFirstLanguage = 5

    End Enum

End Class
