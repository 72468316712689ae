''' <summary>
''' Excel's own constants for the late-bound calls (the add-in has no Excel interop reference), and
''' small helpers over a late-bound worksheet.
''' </summary>
Module modExcelDefinitions

    Public Enum XlFileFormat
        xlWorkbookNormal = -4143
        xlExcel8 = 56
        xlOpenDocumentSpreadsheet = 60
    End Enum

    Public Enum XlWBATemplate
        xlWBATWorksheet = -4167
    End Enum

    Public Enum XlHAlign
        xlHAlignLeft = -4131
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = -4105
        xlColorIndexNone = -4142
    End Enum

    Public Enum XlSheetVisibility
        xlSheetVisible = -1
        xlSheetVeryHidden = 2
    End Enum

    Public Enum XlConstants
        xlNone = -4142
        xlTop = -4160
    End Enum

    Public Enum XlBorderWeight
        xlMedium = -4138
    End Enum

    Public Enum XlFindLookIn
        xlValues = -4163
    End Enum

    Public Enum XlLookAt
        xlWhole = 1
    End Enum

    ''' <summary>
    ''' Number of the last row of the sheet's used range. An empty sheet gives 1, as Excel's used
    ''' range of an empty sheet is A1.
    ''' </summary>
    Public Function LastRow(ByVal Sheet As Object) As Integer
        Dim Used As Object = Sheet.UsedRange
        Return Used.Row + Used.Rows.Count - 1
    End Function

    ''' <summary>Number of the last column of the sheet's used range (1 for an empty sheet).</summary>
    Public Function LastColumn(ByVal Sheet As Object) As Integer
        Dim Used As Object = Sheet.UsedRange
        Return Used.Column + Used.Columns.Count - 1
    End Function

    ''' <summary>
    ''' The worksheet whose code name (the VBA name, which renaming the tab does not change) is
    ''' CodeName, compared without case as VBA does; Nothing when the workbook has none.
    ''' </summary>
    Public Function GetSheetByCodeName(ByVal Worksheets As Object, ByVal CodeName As String) As Object
        For Each Sheet As Object In Worksheets
            If String.Equals(CStr(Sheet.CodeName), CodeName, StringComparison.OrdinalIgnoreCase) Then
                Return Sheet
            End If
        Next
        Return Nothing
    End Function

End Module
