''' <summary>
''' The simple format for all active projects at once: one worksheet per project, named after the
''' project the way clsSimpleExcel names its sheet, and laid out exactly as clsSimpleExcel writes it.
''' Import reads every simple-format sheet whose name belongs to an active project into that project.
''' </summary>
Friend Class clsMultipleProjectSimpleExcel

    Implements ifSpreadsheet

    Public Event ProgressText(ByVal Text As String) Implements ifSpreadsheet.ProgressText
    Public Event ProgressInit(ByVal InitOffset As Integer, ByVal InitMax As Integer) Implements ifSpreadsheet.ProgressInit
    Public Event ProgressValue(ByVal Value As Integer) Implements ifSpreadsheet.ProgressValue

    ''' <summary>
    ''' Set while a sheet is handed to clsSimpleExcel, so that its progress events are passed on.
    ''' </summary>
    Private WithEvents SimpleExcel As ifSpreadsheet

    Public ReadOnly Property MultipleWorksheet As Boolean Implements ifSpreadsheet.MultipleWorksheet
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property MultipleProject As Boolean Implements ifSpreadsheet.MultipleProject
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements ifSpreadsheet.Name
        Get
            Return MLString.ml_string(1544, "Simple, one worksheet per project")
        End Get
    End Property

    ''' <summary>
    ''' The name clsSimpleExcel.ExportToWorksheet gives the project's sheet: at most 31 characters,
    ''' with :\/?*[] replaced by spaces.
    ''' </summary>
    Private Shared Function SheetName(ByVal MLProject As clsProject) As String
        Dim Result As String = Left(MLProject.ProjectName, 31)
        For Each InvalidChar As Char In ":\/?*[]"
            Result = Result.Replace(InvalidChar, " ")
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Pairs each simple-format sheet of the workbook with the active project it is named after.
    ''' Sheets of other names or layouts are left out.
    ''' </summary>
    Private Shared Function ProjectSheets(ByVal Book As Object) As List(Of KeyValuePair(Of clsProject, Object))
        Dim Result As New List(Of KeyValuePair(Of clsProject, Object))
        Dim Simple As New clsSimpleExcel
        For Each Sheet As Object In Book.Worksheets
            For Each MLProject As clsProject In modGlobal.ActiveProjects
                ' Excel compares sheet names without case.
                If String.Compare(SheetName(MLProject), CStr(Sheet.Name), True) = 0 Then
                    If Simple.CheckWorksheetFormat(Sheet) Then
                        Result.Add(New KeyValuePair(Of clsProject, Object)(MLProject, Sheet))
                    End If
                    Exit For
                End If
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' True when at least one sheet belongs to an active project (and, when Sheet is given, Sheet is
    ''' one of them). A workbook in the structured format is never taken, because its texts sheet is
    ''' in the simple layout too.
    ''' </summary>
    Public Function CheckWorkbookFormat(ByVal Book As Object, ByVal Sheet As Object) As Boolean Implements ifSpreadsheet.CheckWorkbookFormat
        If New clsStructuredExcel().CheckWorkbookFormat(Book, Nothing) Then
            Return False
        End If
        Dim Sheets As List(Of KeyValuePair(Of clsProject, Object)) = ProjectSheets(Book)
        Return Sheets.Count > 0 AndAlso (Sheet Is Nothing OrElse Sheets.Exists(Function(p) p.Value Is Sheet))
    End Function

    ''' <summary>
    ''' The languages of all project sheets, each once, with the column of the first sheet that has
    ''' it; InProject and Selected are set for MLProject. Nothing when no sheet holds a language.
    ''' </summary>
    Public Function GetLanguagesFromWorkbook(ByVal MLProject As clsProject, ByVal Book As Object) As List(Of clsImportLangListItem) Implements ifSpreadsheet.GetLanguagesFromWorkbook
        Dim LanguageList As List(Of clsImportLangListItem) = Nothing
        SimpleExcel = New clsSimpleExcel
        For Each Pair As KeyValuePair(Of clsProject, Object) In ProjectSheets(Book)
            Dim SheetLanguages As List(Of clsImportLangListItem) = SimpleExcel.GetLanguagesFromWorksheet(MLProject, Pair.Value)
            If Not SheetLanguages Is Nothing Then
                If LanguageList Is Nothing Then
                    LanguageList = New List(Of clsImportLangListItem)
                End If
                For Each langItem As clsImportLangListItem In SheetLanguages
                    Dim IetfTag As String = langItem.IetfTag
                    If Not LanguageList.Exists(Function(l) l.IetfTag = IetfTag) Then
                        LanguageList.Add(langItem)
                    End If
                Next
            End If
        Next
        SimpleExcel = Nothing
        Return LanguageList
    End Function

    ''' <summary>
    ''' Imports each project sheet into its own project through clsSimpleExcel. A sheet's columns
    ''' and its project's languages are read again from that sheet; which languages are imported
    ''' follows the choice made on LanguageList, by IETF tag.
    ''' </summary>
    Public Sub ImportFromWorkbook(ByVal MLProject As clsProject, _
                                  ByVal Book As Object, _
                                  ByVal UpdateStatusOfAllTexts As Boolean, _
                                  ByVal UseEscapeSequences As Boolean, _
                                  ByVal LanguageList As List(Of clsImportLangListItem), _
                                  ByRef LangAdded As Boolean, _
                                  ByRef OrigIDsForProject As Wintellect.PowerCollections.OrderedMultiDictionary(Of String, Integer)) Implements ifSpreadsheet.ImportFromWorkbook
        SimpleExcel = New clsSimpleExcel
        Try
            For Each Pair As KeyValuePair(Of clsProject, Object) In ProjectSheets(Book)
                Dim SheetLanguages As List(Of clsImportLangListItem) = SimpleExcel.GetLanguagesFromWorksheet(Pair.Key, Pair.Value)
                If Not SheetLanguages Is Nothing Then
                    For Each langItem As clsImportLangListItem In SheetLanguages
                        Dim IetfTag As String = langItem.IetfTag
                        Dim Chosen As clsImportLangListItem = LanguageList.Find(Function(l) l.IetfTag = IetfTag)
                        langItem.Selected = Not Chosen Is Nothing AndAlso Chosen.Selected
                    Next
                    modGlobal.Log("Importing worksheet {0} into project {1}", Pair.Value.Name, Pair.Key.ProjectName)
                    SimpleExcel.ImportFromWorksheet(Pair.Key, Pair.Value, UpdateStatusOfAllTexts, UseEscapeSequences, SheetLanguages, LangAdded, OrigIDsForProject)
                End If
            Next
        Finally
            SimpleExcel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Writes the sheet of every active project into DestinationFile: the first creates the file
    ''' when it does not exist and the others open it again. WorksheetName is not used, as each sheet
    ''' is named after its project. False, as in clsSimpleExcel, when the file holds the structured
    ''' format.
    ''' </summary>
    Public Function ExportToWorksheet(ByVal MLProject As clsProject, _
                                      ByVal ExcelApp As Object, _
                                      ByVal DestinationFile As String, _
                                      ByVal WorksheetName As String, _
                                      ByVal UseResourceFallback As Boolean, _
                                      ByVal OnlySelectedStatus As Boolean, _
                                      ByVal UseBackgroundColour As Boolean, _
                                      ByVal UseEscapeSequences As Boolean) As Boolean Implements ifSpreadsheet.ExportToWorksheet
        SimpleExcel = New clsSimpleExcel
        Try
            modGlobal.Log("Excel simple format export of all projects started")
            For Each Project As clsProject In modGlobal.ActiveProjects
                If Not SimpleExcel.ExportToWorksheet(Project, ExcelApp, DestinationFile, Project.ProjectName, UseResourceFallback, OnlySelectedStatus, UseBackgroundColour, UseEscapeSequences) Then
                    Return False
                End If
            Next
        Finally
            SimpleExcel = Nothing
        End Try
        Return True
    End Function

    ''' <summary>Writes MLProject alone into the given sheet, as clsSimpleExcel does.</summary>
    Public Sub ExportToOpenWorkbook(ByVal MLProject As clsProject, _
                                    ByVal ExlSheet As Object, _
                                    ByVal UseResourceFallback As Boolean, _
                                    ByVal OnlySelectedStatus As Boolean, _
                                    ByVal UseBackgroundColour As Boolean, _
                                    ByVal UseEscapeSequences As Boolean) Implements ifSpreadsheet.ExportToOpenWorkbook
        SimpleExcel = New clsSimpleExcel
        SimpleExcel.ExportToOpenWorkbook(MLProject, ExlSheet, UseResourceFallback, OnlySelectedStatus, UseBackgroundColour, UseEscapeSequences)
        SimpleExcel = Nothing
    End Sub

    ''' <summary>
    ''' False for every sheet: this format is read from the whole workbook (ImportFromWorkbook),
    ''' where each sheet finds its project by name.
    ''' </summary>
    Public Function CheckWorksheetFormat(ByVal Sheet As Object) As Boolean Implements ifSpreadsheet.CheckWorksheetFormat
        Return False
    End Function

    Public Function GetLanguagesFromWorksheet(ByVal MLProject As clsProject, ByVal Sheet As Object) As List(Of clsImportLangListItem) Implements ifSpreadsheet.GetLanguagesFromWorksheet
        Return Nothing
    End Function

    Public Sub ImportFromWorksheet(ByVal MLProject As clsProject, _
                                   ByVal Sheet As Object, _
                                   ByVal UpdateStatusOfAllTexts As Boolean, _
                                   ByVal UseEscapeSequences As Boolean, _
                                   ByVal LanguageList As List(Of clsImportLangListItem), _
                                   ByRef LangAdded As Boolean, _
                                   ByRef OrigIDsForProject As Wintellect.PowerCollections.OrderedMultiDictionary(Of String, Integer)) Implements ifSpreadsheet.ImportFromWorksheet
    End Sub

    Private Sub SimpleExcel_ProgressInit(ByVal InitOffset As Integer, ByVal InitMax As Integer) Handles SimpleExcel.ProgressInit
        RaiseEvent ProgressInit(InitOffset, InitMax)
    End Sub

    Private Sub SimpleExcel_ProgressText(ByVal Text As String) Handles SimpleExcel.ProgressText
        RaiseEvent ProgressText(Text)
    End Sub

    Private Sub SimpleExcel_ProgressValue(ByVal Value As Integer) Handles SimpleExcel.ProgressValue
        RaiseEvent ProgressValue(Value)
    End Sub

End Class
