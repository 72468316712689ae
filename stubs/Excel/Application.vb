' Stand-in for Microsoft Excel's automation object model (COM server "Excel.Application"), which the
' add-in drives by late binding: Application, Workbooks, Workbook and Worksheets with the members the
' add-in calls. Files are real: .xls and .xlsx are read and written by NPOI, .ods by OpenDocument.vb.
' Errors that Excel reports as COM errors are thrown as COMException.
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.HSSF.Record
Imports NPOI.HSSF.UserModel
Imports NPOI.POIFS.FileSystem
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Namespace Excel

    ''' <summary>Excel itself. Version "16.0" makes the add-in save in the Excel 97-2003 format.</summary>
    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application

        Public ReadOnly Property Workbooks As New Workbooks
        Public ReadOnly Property Version As String = "16.0"
        Public Property EnableEvents As Boolean = True

        ''' <summary>Closes every workbook without saving.</summary>
        Public Sub Quit()
            For Each Book As Workbook In Workbooks.Books.ToArray()
                Book.Close(False)
            Next
        End Sub

    End Class

    Public Class Workbooks

        Friend ReadOnly Books As New List(Of Workbook)

        ''' <summary>A new workbook with one sheet "Sheet1" (Template xlWBATWorksheet; template files are not supported).</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim Book As New Workbook(Me, New HSSFWorkbook(), Nothing, Workbook.xlExcel8, Nothing)
            Book.Worksheets.Add()
            Books.Add(Book)
            Return Book
        End Function

        ''' <summary>Opens an .xls, .xlsx or .ods file; Save writes it back in the same format.</summary>
        Public Function Open(Filename As String) As Workbook
            Dim Book As Workbook = Workbook.Load(Me, Filename)
            Books.Add(Book)
            Return Book
        End Function

    End Class

    Public Class Workbook

        Friend Const xlOpenXMLWorkbook As Integer = 51, xlExcel8 As Integer = 56, xlOpenDocumentSpreadsheet As Integer = 60
        Friend Const xlError As Integer = &H800A03EC
        Private Const CodeNameName As String = "CodeName"

        Friend ReadOnly Book As IWorkbook
        Private ReadOnly mOwner As Workbooks
        Private mPath As String
        Private mFormat As Integer

        Public ReadOnly Property Worksheets As Worksheets
        Public Property CheckCompatibility As Boolean = True

        Friend Sub New(Owner As Workbooks, Book As IWorkbook, Path As String, Format As Integer, CodeNames As IList(Of String))
            mOwner = Owner
            Me.Book = Book
            mPath = Path
            mFormat = Format
            Worksheets = New Worksheets(Me)
            For i As Integer = 0 To If(CodeNames Is Nothing, -1, CodeNames.Count - 1)
                Worksheets.Wrap(Book.GetSheetAt(i)).CodeName = CodeNames(i)
            Next
        End Sub

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Worksheets.Wrap(Book.GetSheetAt(Book.ActiveSheetIndex))
            End Get
        End Property

        Public Sub Save()
            If mPath Is Nothing Then
                Throw New COMException("The workbook has not been saved yet; use SaveAs.", xlError)
            End If
            WriteFile(mPath, mFormat)
        End Sub

        ''' <summary>
        ''' Saves under Filename; FileFormat xlExcel8 (56) or xlWorkbookNormal (-4143) writes .xls,
        ''' xlOpenXMLWorkbook (51, 52) .xlsx, xlOpenDocumentSpreadsheet (60) .ods. Without a format the
        ''' file name's extension decides.
        ''' </summary>
        Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing)
            Dim Format As Integer
            If FileFormat IsNot Nothing Then
                Format = CInt(FileFormat)
            Else
                Select Case Path.GetExtension(Filename).ToLowerInvariant()
                    Case ".xls" : Format = xlExcel8
                    Case ".ods" : Format = xlOpenDocumentSpreadsheet
                    Case Else : Format = xlOpenXMLWorkbook
                End Select
            End If
            Select Case Format
                Case -4143, xlExcel8 : Format = xlExcel8
                Case xlOpenXMLWorkbook, 52 : Format = xlOpenXMLWorkbook
                Case xlOpenDocumentSpreadsheet
                Case Else : Throw New COMException("File format " & Format & " is not supported.", xlError)
            End Select
            WriteFile(Path.GetFullPath(Filename), Format)
            mPath = Path.GetFullPath(Filename)
            mFormat = Format
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then Save()
            mOwner.Books.Remove(Me)
        End Sub

        Friend Shared Function Load(Owner As Workbooks, Filename As String) As Workbook
            Try
                Dim Bytes As Byte() = File.ReadAllBytes(Filename)
                Dim CodeNames As New List(Of String)
                If OpenDocument.IsOds(Bytes) Then
                    Return New Workbook(Owner, OpenDocument.Read(Bytes, CodeNames), Path.GetFullPath(Filename), xlOpenDocumentSpreadsheet, CodeNames)
                End If
                Dim Book As IWorkbook = WorkbookFactory.Create(New MemoryStream(Bytes))
                ReadCodeNames(Book, Bytes, CodeNames)
                Return New Workbook(Owner, Book, Path.GetFullPath(Filename), If(TypeOf Book Is HSSFWorkbook, xlExcel8, xlOpenXMLWorkbook), CodeNames)
            Catch ex As Exception When Not TypeOf ex Is COMException
                Throw New COMException(String.Format("Cannot open {0}: {1}", Filename, ex.Message), xlError)
            End Try
        End Function

        ' Sheet code names: .xlsx keeps them in the sheet's properties. In .xls Excel writes CODENAME
        ' records (0x1BA), which NPOI keeps but does not show, so they are read from the raw records;
        ' this stand-in writes a sheet-level name "CodeName" instead (which wins when both are there).
        ' .ods files keep them in an attribute of their own (OpenDocument.vb).
        Private Shared Sub ReadCodeNames(Book As IWorkbook, Bytes As Byte(), CodeNames As List(Of String))
            For i As Integer = 0 To Book.NumberOfSheets - 1
                Dim Sheet As XSSFSheet = TryCast(Book.GetSheetAt(i), XSSFSheet)
                CodeNames.Add(If(Sheet?.GetCTWorksheet().sheetPr?.codeName, ""))
            Next
            If TypeOf Book Is HSSFWorkbook Then
                Dim SheetIndex As Integer = -1
                For Each Rec As Record In RecordFactory.CreateRecords(New POIFSFileSystem(New MemoryStream(Bytes)).CreateDocumentInputStream("Workbook"))
                    If TypeOf Rec Is BOFRecord AndAlso DirectCast(Rec, BOFRecord).Type = BOFRecordType.Worksheet Then SheetIndex += 1
                    If Rec.Sid = &H1BA AndAlso SheetIndex >= 0 AndAlso SheetIndex < CodeNames.Count Then
                        ' After the 4-byte record header: character count, a flag byte (1 = UTF-16), the characters.
                        Dim Data As Byte() = Rec.Serialize()
                        Dim Length As Integer = BitConverter.ToUInt16(Data, 4)
                        CodeNames(SheetIndex) = If((Data(6) And 1) = 0, Text.Encoding.GetEncoding(28591).GetString(Data, 7, Length), Text.Encoding.Unicode.GetString(Data, 7, Length * 2))
                    End If
                Next
                For Each Name As IName In Book.GetAllNames()
                    If Name.NameName = CodeNameName AndAlso Name.SheetIndex >= 0 Then CodeNames(Name.SheetIndex) = Name.RefersToFormula.Trim(""""c)
                Next
            End If
        End Sub

        Private Sub WriteCodeNames(Target As IWorkbook)
            If TypeOf Target Is HSSFWorkbook Then
                For Each Name As IName In Target.GetAllNames().ToArray()
                    If Name.NameName = CodeNameName Then Target.RemoveName(Name)
                Next
            End If
            For i As Integer = 0 To Target.NumberOfSheets - 1
                Dim CodeName As String = Worksheets.Wrap(Book.GetSheetAt(i)).CodeName
                If CodeName = "" Then Continue For
                If TypeOf Target Is XSSFWorkbook Then
                    Dim Ct As NPOI.OpenXmlFormats.Spreadsheet.CT_Worksheet = DirectCast(Target.GetSheetAt(i), XSSFSheet).GetCTWorksheet()
                    If Not Ct.IsSetSheetPr() Then Ct.AddNewSheetPr()
                    Ct.sheetPr.codeName = CodeName
                Else
                    Dim Name As IName = Target.CreateName()
                    Name.SheetIndex = i
                    Name.NameName = CodeNameName
                    Name.RefersToFormula = """" & CodeName & """"
                End If
            Next
        End Sub

        Private Sub WriteFile(Filename As String, Format As Integer)
            Try
                ' Excel opens a file on its active sheet, which must not be hidden.
                If Book.IsSheetHidden(Book.ActiveSheetIndex) OrElse Book.IsSheetVeryHidden(Book.ActiveSheetIndex) Then
                    For i As Integer = 0 To Book.NumberOfSheets - 1
                        If Not Book.IsSheetHidden(i) AndAlso Not Book.IsSheetVeryHidden(i) Then
                            Book.SetActiveSheet(i)
                            Book.FirstVisibleTab = i
                            Exit For
                        End If
                    Next
                End If
                If Format = xlOpenDocumentSpreadsheet Then
                    File.WriteAllBytes(Filename, OpenDocument.Write(Book, Worksheets))
                    Return
                End If
                Dim Target As IWorkbook = If((Format = xlOpenXMLWorkbook) = (TypeOf Book Is XSSFWorkbook), Book, CopyOf(Book, Format = xlOpenXMLWorkbook))
                WriteCodeNames(Target)
                Using Stream As New MemoryStream()
                    Target.Write(Stream, True)
                    File.WriteAllBytes(Filename, Stream.ToArray())
                End Using
            Catch ex As Exception When Not TypeOf ex Is COMException
                Throw New COMException(String.Format("Cannot save {0}: {1}", Filename, ex.Message), xlError)
            End Try
        End Sub

        ''' <summary>
        ''' The workbook as .xlsx (ToXlsx) or .xls, for a SaveAs in the other format: sheets, their
        ''' state, cell values and formulas, column widths. Cell formatting is not carried over.
        ''' </summary>
        Friend Shared Function CopyOf(Source As IWorkbook, ToXlsx As Boolean) As IWorkbook
            Dim Target As IWorkbook = If(ToXlsx, DirectCast(New XSSFWorkbook(), IWorkbook), New HSSFWorkbook())
            For i As Integer = 0 To Source.NumberOfSheets - 1
                Dim From As ISheet = Source.GetSheetAt(i)
                Dim [To] As ISheet = Target.CreateSheet(From.SheetName)
                Target.SetSheetHidden(i, If(Source.IsSheetVeryHidden(i), SheetState.VeryHidden, If(Source.IsSheetHidden(i), SheetState.Hidden, SheetState.Visible)))
                If From.Protect Then [To].ProtectSheet("")
                Dim LastColumn As Integer = 0
                For Each Row As IRow In From
                    Dim NewRow As IRow = [To].CreateRow(Row.RowNum)
                    For Each Cell As ICell In Row
                        Dim NewCell As ICell = NewRow.CreateCell(Cell.ColumnIndex)
                        Select Case Cell.CellType
                            Case CellType.String : NewCell.SetCellValue(Cell.StringCellValue)
                            Case CellType.Numeric : NewCell.SetCellValue(Cell.NumericCellValue)
                            Case CellType.Boolean : NewCell.SetCellValue(Cell.BooleanCellValue)
                            Case CellType.Formula : NewCell.SetCellFormula(Cell.CellFormula)
                        End Select
                        LastColumn = Math.Max(LastColumn, Cell.ColumnIndex)
                    Next
                Next
                For Column As Integer = 0 To LastColumn
                    [To].SetColumnWidth(Column, From.GetColumnWidth(Column))
                Next
            Next
            Target.SetActiveSheet(Source.ActiveSheetIndex)
            Return Target
        End Function

    End Class

    ''' <summary>
    ''' The sheets of a workbook, in tab order. Each sheet always gets the same Worksheet object, so
    ''' that callers can compare sheets with Is.
    ''' </summary>
    Public Class Worksheets
        Implements IEnumerable

        Private ReadOnly mParent As Workbook
        Private ReadOnly mWrappers As New Dictionary(Of ISheet, Worksheet)

        Friend Sub New(Parent As Workbook)
            mParent = Parent
        End Sub

        Friend Function Wrap(Sheet As ISheet) As Worksheet
            Dim Result As Worksheet = Nothing
            If Not mWrappers.TryGetValue(Sheet, Result) Then
                Result = New Worksheet(mParent, Sheet)
                mWrappers.Add(Sheet, Result)
            End If
            Return Result
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return mParent.Book.NumberOfSheets
            End Get
        End Property

        ''' <summary>The sheet by 1-based position or by name (without case); throws when there is none.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                Dim Book As IWorkbook = mParent.Book
                If TypeOf Index Is String Then
                    For i As Integer = 0 To Book.NumberOfSheets - 1
                        If String.Equals(Book.GetSheetName(i), CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return Wrap(Book.GetSheetAt(i))
                    Next
                ElseIf CInt(Index) >= 1 AndAlso CInt(Index) <= Book.NumberOfSheets Then
                    Return Wrap(Book.GetSheetAt(CInt(Index) - 1))
                End If
                Throw New COMException("Invalid index.", &H8002000B)
            End Get
        End Property

        ''' <summary>A new sheet "SheetN", placed before the active sheet and made active, as Excel does.</summary>
        Public Function Add() As Worksheet
            Dim Book As IWorkbook = mParent.Book
            Dim Number As Integer = Book.NumberOfSheets + 1
            Do While Book.GetSheet("Sheet" & Number) IsNot Nothing
                Number += 1
            Loop
            Dim Position As Integer = If(Book.NumberOfSheets = 0, 0, Book.ActiveSheetIndex)
            Dim Sheet As ISheet = Book.CreateSheet("Sheet" & Number)
            Book.SetSheetOrder(Sheet.SheetName, Position)
            Book.SetActiveSheet(Position)
            Return Wrap(Sheet)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim Result As New List(Of Worksheet)
            For i As Integer = 0 To mParent.Book.NumberOfSheets - 1
                Result.Add(Wrap(mParent.Book.GetSheetAt(i)))
            Next
            Return Result.GetEnumerator()
        End Function

    End Class

End Namespace
