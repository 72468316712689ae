''' <summary>
''' One text of one string ID in one language, with the status telling where the text came from.
''' </summary>
Interface ITranslation
    Enum enumTranslationStatus
        tsUnknown
        tsOriginalText
        tsEdited
        tsExcelImport
        tsGlobalDatabase
        tsImportedLocalization
        tsOnlineTranslation
        tsOutOfDate
    End Enum

    ReadOnly Property ID() As Integer
    ReadOnly Property IetfTag() As String
    ReadOnly Property Status() As enumTranslationStatus
    ReadOnly Property Text() As String
End Interface
