''' <summary>
''' One spreadsheet layout for translations. Excel's objects are passed late-bound (As Object).
''' A MultipleWorksheet format works on the whole workbook (the *Workbook members), the others on a
''' single worksheet (the *Worksheet members). A MultipleProject format exports every active project.
''' </summary>
Interface ifSpreadsheet

    Event ProgressText(ByVal Text As String)
    ''' <summary>
    ''' ProgressInit passes a Min..Max range, and ProgressValue passes a value within it.
    ''' </summary>
    Event ProgressInit(ByVal Min As Integer, ByVal Max As Integer)
    Event ProgressValue(ByVal Value As Integer)

    ''' <summary>
    ''' Decides the call pairs: True means the *Workbook members are used, False the *Worksheet
    ''' members.
    ''' </summary>
    ReadOnly Property MultipleWorksheet() As Boolean
    ReadOnly Property MultipleProject() As Boolean
    ReadOnly Property Name() As String

    Function CheckWorksheetFormat(ByVal Sheet As Object) As Boolean
    ''' <summary>
    ''' The workbook check receives a sheet as well as the whole book.
    ''' </summary>
    Function CheckWorkbookFormat(ByVal Book As Object, ByVal Sheet As Object) As Boolean

    ''' <summary>
    ''' Both return the same item type the imports later take as LanguageList.
    ''' </summary>
    Function GetLanguagesFromWorksheet(ByVal MLProject As clsProject, ByVal Sheet As Object) As List(Of clsImportLangListItem)
    Function GetLanguagesFromWorkbook(ByVal MLProject As clsProject, ByVal Book As Object) As List(Of clsImportLangListItem)

    ''' <summary>
    ''' LangAdded and OrigIDsForProject are ByRef, so an import reports whether languages were
    ''' added. It can also fill or replace the ordered multi-dictionary of String keys with several
    ''' Integer values each.
    ''' </summary>
    Sub ImportFromWorksheet(ByVal MLProject As clsProject, ByVal Sheet As Object, ByVal UpdateStatusOfAllTexts As Boolean, ByVal UseEscapeSequences As Boolean, ByVal LanguageList As List(Of clsImportLangListItem), ByRef LangAdded As Boolean, ByRef OrigIDsForProject As Wintellect.PowerCollections.OrderedMultiDictionary(Of String, Integer))
    Sub ImportFromWorkbook(ByVal MLProject As clsProject, ByVal Book As Object, ByVal UpdateStatusOfAllTexts As Boolean, ByVal UseEscapeSequences As Boolean, ByVal LanguageList As List(Of clsImportLangListItem), ByRef LangAdded As Boolean, ByRef OrigIDsForProject As Wintellect.PowerCollections.OrderedMultiDictionary(Of String, Integer))

    ''' <summary>
    ''' Gets the Excel application and a destination file and returns a Boolean.
    ''' ExportToOpenWorkbook instead writes into a sheet that is already open and returns nothing.
    ''' </summary>
    Function ExportToWorksheet(ByVal MLProject As clsProject, ByVal ExcelApp As Object, ByVal DestinationFile As String, ByVal WorksheetName As String, ByVal UseResourceFallback As Boolean, ByVal OnlySelectedStatus As Boolean, ByVal UseBackgroundColour As Boolean, ByVal UseEscapeSequences As Boolean) As Boolean
    Sub ExportToOpenWorkbook(ByVal MLProject As clsProject, ByVal ExlSheet As Object, ByVal UseResourceFallback As Boolean, ByVal OnlySelectedStatus As Boolean, ByVal UseBackgroundColour As Boolean, ByVal UseEscapeSequences As Boolean)

End Interface
