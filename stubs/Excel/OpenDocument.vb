' OpenDocument spreadsheet (.ods) reading and writing for the Excel stand-in (Excel's file format
' xlOpenDocumentSpreadsheet, 60). The file is a zip holding mimetype, META-INF/manifest.xml and
' content.xml, zipped by SharpZipLib (which NPOI brings): the mimetype entry must be stored
' uncompressed, and System.IO.Compression on Mono deflates it even at NoCompression. Kept: sheet
' names and order, hidden and protected state, cell values (text, numbers, truth values; a formula
' as its value) and the sheet code name, in an attribute of a namespace of this stand-in's own
' (OpenDocument readers pass over foreign attributes). Formatting is not kept.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports ICSharpCode.SharpZipLib.Checksum
Imports ICSharpCode.SharpZipLib.Zip
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Namespace Excel

    Friend Module OpenDocument

        Private Const MimeType As String = "application/vnd.oasis.opendocument.spreadsheet"
        Private ReadOnly Office As XNamespace = "urn:oasis:names:tc:opendocument:xmlns:office:1.0"
        Private ReadOnly Table As XNamespace = "urn:oasis:names:tc:opendocument:xmlns:table:1.0"
        Private ReadOnly Txt As XNamespace = "urn:oasis:names:tc:opendocument:xmlns:text:1.0"
        Private ReadOnly Style As XNamespace = "urn:oasis:names:tc:opendocument:xmlns:style:1.0"
        Private ReadOnly Manifest As XNamespace = "urn:oasis:names:tc:opendocument:xmlns:manifest:1.0"
        Private ReadOnly Own As XNamespace = "urn:x-excel-stand-in"

        ''' <summary>True for a zip whose mimetype entry names an OpenDocument spreadsheet.</summary>
        Friend Function IsOds(Bytes As Byte()) As Boolean
            If Bytes.Length < 4 OrElse Bytes(0) <> &H50 OrElse Bytes(1) <> &H4B Then Return False
            Try
                Using Zip As New ZipFile(New MemoryStream(Bytes))
                    Dim Entry As ZipEntry = Zip.GetEntry("mimetype")
                    If Entry Is Nothing Then Return False
                    Using Reader As New StreamReader(Zip.GetInputStream(Entry))
                        Return Reader.ReadToEnd().Trim() = MimeType
                    End Using
                End Using
            Catch ex As ZipException
                Return False
            End Try
        End Function

        Friend Function Read(Bytes As Byte(), CodeNames As List(Of String)) As IWorkbook
            Dim Content As XDocument
            Using Zip As New ZipFile(New MemoryStream(Bytes))
                Using Stream As Stream = Zip.GetInputStream(Zip.GetEntry("content.xml"))
                    Content = XDocument.Load(Stream, LoadOptions.PreserveWhitespace)
                End Using
            End Using
            Dim HiddenStyles As New HashSet(Of String)(From S In Content.Descendants(Style + "style")
                                                       Where S.Elements(Style + "table-properties").Any(Function(P) CStr(P.Attribute(Table + "display")) = "false")
                                                       Select CStr(S.Attribute(Style + "name")))
            Dim Book As New XSSFWorkbook()
            For Each TableElement As XElement In Content.Descendants(Table + "table")
                Dim Sheet As ISheet = Book.CreateSheet(CStr(TableElement.Attribute(Table + "name")))
                If HiddenStyles.Contains(CStr(TableElement.Attribute(Table + "style-name"))) Then Book.SetSheetHidden(Book.NumberOfSheets - 1, SheetState.Hidden)
                If CStr(TableElement.Attribute(Table + "protected")) = "true" Then Sheet.ProtectSheet("")
                CodeNames.Add(If(CStr(TableElement.Attribute(Own + "code-name")), ""))
                Dim RowIndex As Integer = 0
                For Each RowElement As XElement In TableElement.Descendants(Table + "table-row")
                    ' Empty rows, often repeated a million times to the end of the sheet, create nothing.
                    Dim RowCount As Integer = Repeated(RowElement, "number-rows-repeated")
                    Dim CellElements As List(Of XElement) = RowElement.Elements().Where(Function(E) E.Name = Table + "table-cell" OrElse E.Name = Table + "covered-table-cell").ToList()
                    If CellElements.Any(AddressOf HasValue) Then
                        For R As Integer = RowIndex To RowIndex + RowCount - 1
                            Dim Row As IRow = Sheet.CreateRow(R)
                            Dim Column As Integer = 0
                            For Each CellElement As XElement In CellElements
                                Dim ColumnCount As Integer = Repeated(CellElement, "number-columns-repeated")
                                If HasValue(CellElement) Then
                                    For C As Integer = Column To Column + ColumnCount - 1
                                        SetValue(Row.CreateCell(C), CellElement)
                                    Next
                                End If
                                Column += ColumnCount
                            Next
                        Next
                    End If
                    RowIndex += RowCount
                Next
            Next
            If Book.NumberOfSheets = 0 Then
                Book.CreateSheet("Sheet1")
                CodeNames.Add("")
            End If
            ' The file does not say which sheet was active: the first one shown is.
            For i As Integer = 0 To Book.NumberOfSheets - 1
                If Not Book.IsSheetHidden(i) Then
                    Book.SetActiveSheet(i)
                    Exit For
                End If
            Next
            Return Book
        End Function

        Private Function Repeated(Element As XElement, Name As String) As Integer
            Return CInt(If(CStr(Element.Attribute(Table + Name)), "1"))
        End Function

        Private Function HasValue(CellElement As XElement) As Boolean
            Return CellElement.Attribute(Office + "value-type") IsNot Nothing OrElse CellElement.Elements(Txt + "p").Any()
        End Function

        Private Sub SetValue(Cell As ICell, CellElement As XElement)
            ' Only the stored cell value is read and any table:formula attribute is ignored, so a
            ' formula comes back as a plain value, whereas Excel reads the formula itself from an
            ' .ods file. Value types not listed here, such as date and time, become the text of
            ' their paragraphs; Excel turns dates into date serial numbers.
            Select Case CStr(CellElement.Attribute(Office + "value-type"))
                Case "float", "percentage", "currency"
                    Cell.SetCellValue(Double.Parse(CStr(CellElement.Attribute(Office + "value")), CultureInfo.InvariantCulture))
                Case "boolean"
                    Cell.SetCellValue(CStr(CellElement.Attribute(Office + "boolean-value")) = "true")
                Case Else
                    Cell.SetCellValue(String.Join(ChrW(10), CellElement.Elements(Txt + "p").Select(AddressOf TextOf)))
            End Select
        End Sub

        Private Function TextOf(Element As XElement) As String
            Dim Result As New StringBuilder
            For Each Node As XNode In Element.Nodes()
                Dim Child As XElement = TryCast(Node, XElement)
                If Child Is Nothing Then
                    Result.Append(TryCast(Node, XText)?.Value)
                ElseIf Child.Name = Txt + "s" Then
                    Result.Append(" "c, CInt(If(CStr(Child.Attribute(Txt + "c")), "1")))
                ElseIf Child.Name = Txt + "tab" Then
                    Result.Append(ChrW(9))
                ElseIf Child.Name = Txt + "line-break" Then
                    Result.Append(ChrW(10))
                ElseIf Child.Name.Namespace = Txt Then
                    Result.Append(TextOf(Child))
                End If
            Next
            Return Result.ToString()
        End Function

        Friend Function Write(Book As IWorkbook, Sheets As Worksheets) As Byte()
            Try
                ' So that formula cells carry their values.
                Book.GetCreationHelper().CreateFormulaEvaluator().EvaluateAll()
            Catch ex As Exception
            End Try
            Dim Spreadsheet As New XElement(Office + "spreadsheet")
            For i As Integer = 0 To Book.NumberOfSheets - 1
                Dim Sheet As ISheet = Book.GetSheetAt(i)
                Dim TableElement As New XElement(Table + "table", New XAttribute(Table + "name", Sheet.SheetName),
                                                 New XAttribute(Table + "style-name", If(Book.IsSheetHidden(i) OrElse Book.IsSheetVeryHidden(i), "hidden", "shown")))
                If Sheet.Protect Then TableElement.Add(New XAttribute(Table + "protected", "true"))
                Dim CodeName As String = Sheets.Wrap(Sheet).CodeName
                If CodeName <> "" Then TableElement.Add(New XAttribute(Own + "code-name", CodeName))
                Dim ColumnCount As Integer = 1
                For Each Row As IRow In Sheet
                    ColumnCount = Math.Max(ColumnCount, CInt(Row.LastCellNum))
                Next
                TableElement.Add(New XElement(Table + "table-column", New XAttribute(Table + "number-columns-repeated", ColumnCount)))
                For R As Integer = 0 To Math.Max(0, Sheet.LastRowNum)
                    Dim RowElement As New XElement(Table + "table-row")
                    Dim Row As IRow = Sheet.GetRow(R)
                    If Row IsNot Nothing Then
                        For C As Integer = 0 To Row.LastCellNum - 1
                            RowElement.Add(CellElement(Row.GetCell(C)))
                        Next
                    End If
                    If Not RowElement.HasElements Then RowElement.Add(New XElement(Table + "table-cell"))
                    TableElement.Add(RowElement)
                Next
                Spreadsheet.Add(TableElement)
            Next
            Dim Content As New XDocument(New XElement(Office + "document-content",
                New XAttribute(XNamespace.Xmlns + "office", Office), New XAttribute(XNamespace.Xmlns + "table", Table),
                New XAttribute(XNamespace.Xmlns + "text", Txt), New XAttribute(XNamespace.Xmlns + "style", Style),
                New XAttribute(XNamespace.Xmlns + "xl", Own), New XAttribute(Office + "version", "1.2"),
                New XElement(Office + "automatic-styles", TableStyle("shown", True), TableStyle("hidden", False)),
                New XElement(Office + "body", Spreadsheet)))
            Dim ManifestDocument As New XDocument(New XElement(Manifest + "manifest",
                New XAttribute(XNamespace.Xmlns + "manifest", Manifest), New XAttribute(Manifest + "version", "1.2"),
                New XElement(Manifest + "file-entry", New XAttribute(Manifest + "full-path", "/"), New XAttribute(Manifest + "version", "1.2"), New XAttribute(Manifest + "media-type", MimeType)),
                New XElement(Manifest + "file-entry", New XAttribute(Manifest + "full-path", "content.xml"), New XAttribute(Manifest + "media-type", "text/xml"))))
            Using Stream As New MemoryStream()
                Using Zip As New ZipOutputStream(Stream) With {.IsStreamOwner = False, .UseZip64 = UseZip64.Off}
                    AddEntry(Zip, "mimetype", Encoding.ASCII.GetBytes(MimeType), True)
                    AddEntry(Zip, "META-INF/manifest.xml", BytesOf(ManifestDocument), False)
                    AddEntry(Zip, "content.xml", BytesOf(Content), False)
                End Using
                Return Stream.ToArray()
            End Using
        End Function

        ''' <summary>Stored: uncompressed, as the mimetype entry must be (and first in the zip).</summary>
        Private Sub AddEntry(Zip As ZipOutputStream, Name As String, Data As Byte(), Stored As Boolean)
            Dim Entry As New ZipEntry(Name) With {.Size = Data.Length}
            If Stored Then
                Dim Crc As New Crc32()
                Crc.Update(Data)
                Entry.CompressionMethod = CompressionMethod.Stored
                Entry.Crc = Crc.Value
            End If
            Zip.PutNextEntry(Entry)
            Zip.Write(Data, 0, Data.Length)
        End Sub

        Private Function BytesOf(Document As XDocument) As Byte()
            Using Stream As New MemoryStream()
                Document.Save(Stream, SaveOptions.DisableFormatting)
                Return Stream.ToArray()
            End Using
        End Function

        Private Function TableStyle(Name As String, Shown As Boolean) As XElement
            Return New XElement(Style + "style", New XAttribute(Style + "name", Name), New XAttribute(Style + "family", "table"),
                                New XElement(Style + "table-properties", New XAttribute(Table + "display", If(Shown, "true", "false"))))
        End Function

        Private Function CellElement(Cell As ICell) As XElement
            Dim Result As New XElement(Table + "table-cell")
            If Cell Is Nothing Then Return Result
            ' A formula cell is written as its cached result with no table:formula attribute, so
            ' the formula is lost on saving, whereas Excel writes formulas into .ods files.
            Select Case If(Cell.CellType = CellType.Formula, Cell.CachedFormulaResultType, Cell.CellType)
                Case CellType.Numeric
                    Dim Number As String = Cell.NumericCellValue.ToString("R", CultureInfo.InvariantCulture)
                    Result.Add(New XAttribute(Office + "value-type", "float"), New XAttribute(Office + "value", Number), Paragraph(Number))
                Case CellType.Boolean
                    Result.Add(New XAttribute(Office + "value-type", "boolean"), New XAttribute(Office + "boolean-value", If(Cell.BooleanCellValue, "true", "false")),
                               Paragraph(If(Cell.BooleanCellValue, "TRUE", "FALSE")))
                Case CellType.String
                    Result.Add(New XAttribute(Office + "value-type", "string"))
                    For Each Line As String In Cell.StringCellValue.Split(ChrW(10))
                        Result.Add(Paragraph(Line.TrimEnd(ChrW(13))))
                    Next
            End Select
            Return Result
        End Function

        ''' <summary>
        ''' One line as text:p. OpenDocument readers fold runs of spaces and drop them at the ends of a
        ''' line, so those are written as text:s; tabs as text:tab.
        ''' </summary>
        Private Function Paragraph(Line As String) As XElement
            Dim Result As New XElement(Txt + "p")
            Dim Done As Integer = 0
            For Each Run As Match In Regex.Matches(Line, " +|\t")
                Result.Add(Line.Substring(Done, Run.Index - Done))
                If Run.Value = ChrW(9) Then
                    Result.Add(New XElement(Txt + "tab"))
                Else
                    Dim Count As Integer = Run.Length
                    If Run.Index > 0 AndAlso Run.Index + Count < Line.Length Then
                        Result.Add(" ")
                        Count -= 1
                    End If
                    If Count > 0 Then Result.Add(New XElement(Txt + "s", New XAttribute(Txt + "c", Count)))
                End If
                Done = Run.Index + Run.Length
            Next
            Result.Add(Line.Substring(Done))
            Return Result
        End Function

    End Module

End Namespace
