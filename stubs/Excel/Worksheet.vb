' Stand-in for Excel's Worksheet and Range objects and the Font, Interior and Borders of a range (see
' Application.vb), handed on to NPOI. Rows and columns count from 1 as in Excel. A range that spans
' whole rows or whole columns (Cells, Rows(n), Columns(n)) works on the cells that exist only, so that
' formatting it does not create every cell. Formatting is kept approximately: colours become the
' nearest colour of the standard 56-colour palette.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Excel

    Public Class Worksheet

        Friend ReadOnly Parent As Workbook
        Friend ReadOnly Sheet As ISheet

        ''' <summary>
        ''' The sheet's VBA name, kept in the file (see Application.vb). Empty for a new sheet, as in
        ''' Excel; settable here, where Excel sets it through the VBA project.
        ''' </summary>
        Public Property CodeName As String = ""

        Friend Sub New(Parent As Workbook, Sheet As ISheet)
            Me.Parent = Parent
            Me.Sheet = Sheet
        End Sub

        Friend ReadOnly Property MaxRow As Integer
            Get
                Return Parent.Book.SpreadsheetVersion.MaxRows
            End Get
        End Property

        Friend ReadOnly Property MaxColumn As Integer
            Get
                Return Parent.Book.SpreadsheetVersion.MaxColumns
            End Get
        End Property

        Friend ReadOnly Property Index As Integer
            Get
                Return Parent.Book.GetSheetIndex(Sheet) + 1
            End Get
        End Property

        Public Property Name As String
            Get
                Return Sheet.SheetName
            End Get
            Set(value As String)
                Try
                    Parent.Book.SetSheetName(Index - 1, value)
                Catch ex As ArgumentException
                    Throw New COMException(ex.Message, Workbook.xlError)
                End Try
            End Set
        End Property

        ''' <summary>xlSheetVisible (-1), xlSheetHidden (0) or xlSheetVeryHidden (2).</summary>
        Public WriteOnly Property Visible As Object
            Set(value As Object)
                Dim State As Integer = CInt(value)
                Parent.Book.SetSheetHidden(Index - 1, If(State = 2, SheetState.VeryHidden, If(State = 0, SheetState.Hidden, SheetState.Visible)))
            End Set
        End Property

        Public ReadOnly Property Cells As Excel.Range
            Get
                Return New Excel.Range(Me, 1, 1, MaxRow, MaxColumn)
            End Get
        End Property

        Public ReadOnly Property Rows As Excel.Range
            Get
                Return New Excel.Range(Me, 1, 1, MaxRow, MaxColumn, Excel.Range.Kind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Excel.Range
            Get
                Return New Excel.Range(Me, 1, 1, MaxRow, MaxColumn, Excel.Range.Kind.Columns)
            End Get
        End Property

        ''' <summary>The rectangle spanned by two ranges (or one).</summary>
        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Excel.Range
            Dim A As Excel.Range = DirectCast(Cell1, Excel.Range)
            Dim B As Excel.Range = If(DirectCast(Cell2, Excel.Range), A)
            Return New Excel.Range(Me, Math.Min(A.R1, B.R1), Math.Min(A.C1, B.C1), Math.Max(A.R2, B.R2), Math.Max(A.C2, B.C2))
        End Function

        ''' <summary>
        ''' From the first to the last cell that exists (holds a value or formatting); A1 on an empty
        ''' sheet.
        ''' </summary>
        Public ReadOnly Property UsedRange As Excel.Range
            Get
                Dim R1 As Integer = Integer.MaxValue, C1 As Integer = Integer.MaxValue, R2 As Integer = 0, C2 As Integer = 0
                For Each Row As IRow In Sheet
                    If Row.LastCellNum > 0 Then
                        R1 = Math.Min(R1, Row.RowNum + 1)
                        R2 = Row.RowNum + 1
                        C1 = Math.Min(C1, Row.FirstCellNum + 1)
                        C2 = Math.Max(C2, CInt(Row.LastCellNum))
                    End If
                Next
                Return If(R2 = 0, New Excel.Range(Me, 1, 1), New Excel.Range(Me, R1, C1, R2, C2))
            End Get
        End Property

        Public Sub Activate()
            Parent.Book.SetActiveSheet(Index - 1)
        End Sub

        ''' <summary>Without a password, as the add-in protects its sheets.</summary>
        Public Sub Protect()
            Sheet.ProtectSheet("")
        End Sub

        Public Sub Unprotect()
            Sheet.ProtectSheet(Nothing)
        End Sub

        Friend Function GetCell(Row As Integer, Column As Integer, Create As Boolean) As ICell
            Dim SheetRow As IRow = Sheet.GetRow(Row - 1)
            If SheetRow Is Nothing Then
                If Not Create Then Return Nothing
                SheetRow = Sheet.CreateRow(Row - 1)
            End If
            Dim Cell As ICell = SheetRow.GetCell(Column - 1)
            If Cell Is Nothing AndAlso Create Then Cell = SheetRow.CreateCell(Column - 1)
            Return Cell
        End Function

    End Class

    Public Class Range

        ''' <summary>What an index counts in a range taken from Rows or Columns.</summary>
        Friend Enum Kind
            Cells
            Rows
            Columns
        End Enum

        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer
        Private ReadOnly mIndexing As Kind

        Friend Sub New(Sheet As Worksheet, R1 As Integer, C1 As Integer, Optional R2 As Integer = 0, Optional C2 As Integer = 0, Optional Indexing As Kind = Kind.Cells)
            Me.Sheet = Sheet
            Me.R1 = R1
            Me.C1 = C1
            Me.R2 = If(R2 = 0, R1, R2)
            Me.C2 = If(C2 = 0, C1, C2)
            mIndexing = Indexing
        End Sub

        ''' <summary>
        ''' Item(row, column) is a cell counted from the range's top-left corner. Item(n) is the n-th
        ''' row of a Rows range, the n-th column of a Columns range, else the n-th cell in row order.
        ''' Assigning to it assigns the cell's Value.
        ''' </summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim N As Integer = CInt(RowIndex)
                If ColumnIndex IsNot Nothing Then Return New Range(Sheet, R1 + N - 1, C1 + CInt(ColumnIndex) - 1)
                Select Case mIndexing
                    Case Kind.Rows : Return New Range(Sheet, R1 + N - 1, C1, R1 + N - 1, C2)
                    Case Kind.Columns : Return New Range(Sheet, R1, C1 + N - 1, R2, C1 + N - 1)
                End Select
                Dim Width As Integer = C2 - C1 + 1
                Return New Range(Sheet, R1 + (N - 1) \ Width, C1 + (N - 1) Mod Width)
            End Get
            Set(value As Object)
                DirectCast(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Select Case mIndexing
                    Case Kind.Rows : Return R2 - R1 + 1
                    Case Kind.Columns : Return C2 - C1 + 1
                End Select
                Return CInt(Math.Min(Integer.MaxValue, (R2 - R1 + 1L) * (C2 - C1 + 1L)))
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, Kind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, Kind.Columns)
            End Get
        End Property

        Private ReadOnly Property Whole As Boolean
            Get
                Return (C1 = 1 AndAlso C2 = Sheet.MaxColumn) OrElse (R1 = 1 AndAlso R2 = Sheet.MaxRow)
            End Get
        End Property

        ''' <summary>
        ''' The range's cells in row order, created when missing if Create; only the existing ones for
        ''' a range of whole rows or columns. Edge, when given, picks cells by row and column.
        ''' </summary>
        Friend Function CellList(Create As Boolean, Optional Edge As Func(Of Integer, Integer, Boolean) = Nothing) As List(Of ICell)
            Dim Result As New List(Of ICell)
            If Whole Then
                For Each SheetRow As IRow In Sheet.Sheet
                    If SheetRow.RowNum + 1 >= R1 AndAlso SheetRow.RowNum + 1 <= R2 Then
                        For Each Cell As ICell In SheetRow
                            Dim C As Integer = Cell.ColumnIndex + 1
                            If C >= C1 AndAlso C <= C2 AndAlso (Edge Is Nothing OrElse Edge(SheetRow.RowNum + 1, C)) Then Result.Add(Cell)
                        Next
                    End If
                Next
            Else
                For R As Integer = R1 To R2
                    For C As Integer = C1 To C2
                        If Edge Is Nothing OrElse Edge(R, C) Then
                            Dim Cell As ICell = Sheet.GetCell(R, C, Create)
                            If Cell IsNot Nothing Then Result.Add(Cell)
                        End If
                    Next
                Next
            End If
            Return Result
        End Function

        ''' <summary>
        ''' The top-left cell's value: Double, String, Boolean, or Nothing when empty. Setting it
        ''' enters the value into every cell of the range the way Excel takes a typed entry.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim Cell As ICell = Sheet.GetCell(R1, C1, False)
                If Cell Is Nothing Then Return Nothing
                Dim Type As CellType = Cell.CellType
                Dim Result As CellValue = Nothing
                If Type = CellType.Formula Then
                    Try
                        Result = Sheet.Parent.Book.GetCreationHelper().CreateFormulaEvaluator().Evaluate(Cell)
                        Type = Result.CellType
                    Catch ex As Exception
                        Return Nothing
                    End Try
                End If
                Select Case Type
                    Case CellType.Numeric : Return If(Result Is Nothing, Cell.NumericCellValue, Result.NumberValue)
                    Case CellType.String : Return If(Result Is Nothing, Cell.StringCellValue, Result.StringValue)
                    Case CellType.Boolean : Return If(Result Is Nothing, Cell.BooleanCellValue, Result.BooleanValue)
                End Select
                Return Nothing
            End Get
            Set(value As Object)
                For Each Cell As ICell In CellList(True)
                    Enter(Cell, value)
                Next
            End Set
        End Property

        ''' <summary>The top-left cell as Excel shows it; "" when empty.</summary>
        Public ReadOnly Property Text As String
            Get
                Dim Cell As ICell = Sheet.GetCell(R1, C1, False)
                Return If(Cell Is Nothing, "", TextOf(Cell))
            End Get
        End Property

        Private Function TextOf(Cell As ICell) As String
            If Cell.CellType <> CellType.Formula Then Return New DataFormatter(CultureInfo.CurrentCulture).FormatCellValue(Cell)
            Try
                Return New DataFormatter(CultureInfo.CurrentCulture).FormatCellValue(Cell, Sheet.Parent.Book.GetCreationHelper().CreateFormulaEvaluator())
            Catch ex As Exception
                Return "#VALUE!"
            End Try
        End Function

        ''' <summary>
        ''' Excel's rules for an entry: a string starting with ' is text without the ', one starting
        ''' with = a formula, one that reads as a number (in the current culture) a number, TRUE and
        ''' FALSE a truth value; "" or Nothing empties the cell.
        ''' </summary>
        Private Shared Sub Enter(Cell As ICell, value As Object)
            Dim Number As Double
            If Cell.CellType = CellType.Formula Then Cell.SetBlank()
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                Cell.SetBlank()
            ElseIf TypeOf value Is String OrElse TypeOf value Is Char Then
                Dim S As String = value.ToString()
                If S.Length = 0 Then
                    Cell.SetBlank()
                ElseIf S(0) = "'"c Then
                    Cell.SetCellValue(S.Substring(1))
                ElseIf S(0) = "="c AndAlso S.Length > 1 AndAlso TrySetFormula(Cell, S.Substring(1)) Then
                ElseIf Double.TryParse(S, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, Number) AndAlso Not Double.IsNaN(Number) AndAlso Not Double.IsInfinity(Number) Then
                    Cell.SetCellValue(Number)
                ElseIf S.Equals("TRUE", StringComparison.OrdinalIgnoreCase) OrElse S.Equals("FALSE", StringComparison.OrdinalIgnoreCase) Then
                    Cell.SetCellValue(S.Equals("TRUE", StringComparison.OrdinalIgnoreCase))
                Else
                    Cell.SetCellValue(S)
                End If
            ElseIf TypeOf value Is Boolean Then
                Cell.SetCellValue(CBool(value))
            ElseIf TypeOf value Is Date Then
                Cell.SetCellValue(CDate(value))
            Else
                Cell.SetCellValue(Convert.ToDouble(value, CultureInfo.InvariantCulture))
            End If
        End Sub

        ''' <summary>False (and the cell left alone) when Excel would not take the formula.</summary>
        Private Shared Function TrySetFormula(Cell As ICell, Formula As String) As Boolean
            Try
                Cell.SetCellFormula(Formula)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Removes values and formatting.</summary>
        Public Sub Clear()
            For Each Cell As ICell In CellList(False)
                Cell.Row.RemoveCell(Cell)
            Next
        End Sub

        ''' <summary>Removes values, keeps formatting.</summary>
        Public Sub ClearContents()
            For Each Cell As ICell In CellList(False)
                Cell.SetBlank()
            Next
        End Sub

        ''' <summary>
        ''' The first cell in row order whose shown text is What (LookAt xlWhole = 1) or contains it
        ''' (xlPart = 2, the default); without case unless MatchCase. Nothing when there is none.
        ''' </summary>
        Public Function Find(What As Object, Optional After As Object = Nothing, Optional LookIn As Object = Nothing, Optional LookAt As Object = Nothing, Optional SearchOrder As Object = Nothing, Optional SearchDirection As Object = Nothing, Optional MatchCase As Object = Nothing) As Range
            Dim Wanted As String = CStr(What)
            Dim Comparison As StringComparison = If(MatchCase IsNot Nothing AndAlso CBool(MatchCase), StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            For Each Cell As ICell In CellList(False)
                Dim Shown As String = TextOf(Cell)
                If If(LookAt IsNot Nothing AndAlso CInt(LookAt) = 1, String.Equals(Shown, Wanted, Comparison), Shown.IndexOf(Wanted, Comparison) >= 0) Then
                    Return New Range(Sheet, Cell.RowIndex + 1, Cell.ColumnIndex + 1)
                End If
            Next
            Return Nothing
        End Function

        Friend Sub SetStyle(Properties As Dictionary(Of String, Object), Optional Edge As Func(Of Integer, Integer, Boolean) = Nothing)
            For Each Cell As ICell In CellList(True, Edge)
                CellUtil.SetCellStyleProperties(Cell, Properties, False)
            Next
        End Sub

        Friend Sub SetStyle(Name As String, value As Object, Optional Edge As Func(Of Integer, Integer, Boolean) = Nothing)
            SetStyle(New Dictionary(Of String, Object) From {{Name, value}}, Edge)
        End Sub

        ''' <summary>xlHAlignLeft (-4131); anything else gives general alignment.</summary>
        Public WriteOnly Property HorizontalAlignment As Object
            Set(value As Object)
                SetStyle(CellUtil.ALIGNMENT, If(CInt(value) = -4131, NPOI.SS.UserModel.HorizontalAlignment.Left, NPOI.SS.UserModel.HorizontalAlignment.General))
            End Set
        End Property

        ''' <summary>xlTop (-4160); anything else gives bottom alignment.</summary>
        Public WriteOnly Property VerticalAlignment As Object
            Set(value As Object)
                SetStyle(CellUtil.VERTICAL_ALIGNMENT, If(CInt(value) = -4160, NPOI.SS.UserModel.VerticalAlignment.Top, NPOI.SS.UserModel.VerticalAlignment.Bottom))
            End Set
        End Property

        ''' <summary>Whether the cells stay read-only once the sheet is protected.</summary>
        Public WriteOnly Property Locked As Object
            Set(value As Object)
                SetStyle(CellUtil.LOCKED, CBool(value))
            End Set
        End Property

        Public WriteOnly Property WrapText As Object
            Set(value As Object)
                SetStyle(CellUtil.WRAP_TEXT, CBool(value))
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Excel.Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Excel.Font(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Excel.Borders(Me)
            End Get
        End Property

        ''' <summary>Draws the outline of the range (the weight decides the line's thickness).</summary>
        Public Sub BorderAround(Optional LineStyle As Object = Nothing, Optional Weight As Object = Nothing, Optional ColorIndex As Object = Nothing, Optional Color As Object = Nothing)
            Dim Style As BorderStyle = Border.StyleOf(If(LineStyle, 1), Weight)
            For Each Edge As Integer In {7, 8, 9, 10}
                SetEdge(Edge, Style)
            Next
        End Sub

        ''' <summary>xlEdgeLeft (7), xlEdgeTop (8), xlEdgeBottom (9), xlEdgeRight (10): that side of the cells along that edge.</summary>
        Friend Sub SetEdge(Edge As Integer, Style As BorderStyle)
            Select Case Edge
                Case 7 : SetStyle(CellUtil.BORDER_LEFT, Style, Function(R, C) C = C1)
                Case 8 : SetStyle(CellUtil.BORDER_TOP, Style, Function(R, C) R = R1)
                Case 9 : SetStyle(CellUtil.BORDER_BOTTOM, Style, Function(R, C) R = R2)
                Case 10 : SetStyle(CellUtil.BORDER_RIGHT, Style, Function(R, C) C = C2)
            End Select
        End Sub

        ''' <summary>Width in characters of the standard font, for every column of the range.</summary>
        Public WriteOnly Property ColumnWidth As Object
            Set(value As Object)
                For C As Integer = C1 To C2
                    Sheet.Sheet.SetColumnWidth(C - 1, CInt(Math.Min(255 * 256, CDbl(value) * 256 + 183)))
                Next
            End Set
        End Property

        ''' <summary>Fits each used column of the range to its longest line of shown text.</summary>
        Public Sub AutoFit()
            Dim Longest As New Dictionary(Of Integer, Integer)
            For Each Cell As ICell In New Range(Sheet, 1, C1, Sheet.MaxRow, C2).CellList(False)
                Dim Length As Integer = TextOf(Cell).Split(ChrW(10)).Max(Function(Line) Line.Length)
                Dim Known As Integer = 0
                If Length > 0 AndAlso (Not Longest.TryGetValue(Cell.ColumnIndex, Known) OrElse Known < Length) Then Longest(Cell.ColumnIndex) = Length
            Next
            For Each Column As KeyValuePair(Of Integer, Integer) In Longest
                Sheet.Sheet.SetColumnWidth(Column.Key, CInt(Math.Min(255 * 256, (Column.Value + 1) * 256 + 183)))
            Next
        End Sub

    End Class

    Public Class Interior

        Private ReadOnly mRange As Range
        Private Shared ReadOnly StandardPalette As HSSFPalette = New HSSFWorkbook().GetCustomPalette()

        Friend Sub New(Range As Range)
            mRange = Range
        End Sub

        ''' <summary>Solid fill in an OLE colour (&amp;HBBGGRR), as the nearest palette colour.</summary>
        Public WriteOnly Property Color As Object
            Set(value As Object)
                Dim Ole As Integer = CInt(value)
                Dim Book As HSSFWorkbook = TryCast(mRange.Sheet.Parent.Book, HSSFWorkbook)
                Dim Palette As HSSFPalette = If(Book Is Nothing, StandardPalette, Book.GetCustomPalette())
                Fill(Palette.FindSimilarColor(CByte(Ole And &HFF), CByte((Ole >> 8) And &HFF), CByte((Ole >> 16) And &HFF)).Indexed)
            End Set
        End Property

        ''' <summary>Excel's palette number 1-56, or xlColorIndexNone (-4142) for no fill.</summary>
        Public WriteOnly Property ColorIndex As Object
            Set(value As Object)
                If CInt(value) = -4142 Then
                    mRange.SetStyle(CellUtil.FILL_PATTERN, FillPattern.NoFill)
                Else
                    Fill(CShort(CInt(value) + 7))
                End If
            End Set
        End Property

        Private Sub Fill(Index As Short)
            mRange.SetStyle(New Dictionary(Of String, Object) From {{CellUtil.FILL_PATTERN, FillPattern.SolidForeground}, {CellUtil.FILL_FOREGROUND_COLOR, Index}})
        End Sub

    End Class

    Public Class Font

        Private ReadOnly mRange As Range

        Friend Sub New(Range As Range)
            mRange = Range
        End Sub

        ''' <summary>In points.</summary>
        Public WriteOnly Property Size As Object
            Set(value As Object)
                Change(value, Nothing)
            End Set
        End Property

        Public WriteOnly Property Italic As Object
            Set(value As Object)
                Change(Nothing, value)
            End Set
        End Property

        ''' <summary>Gives each cell its font with the given changes (Nothing keeps a property).</summary>
        Private Sub Change(Points As Object, Italic As Object)
            Dim Book As IWorkbook = mRange.Sheet.Parent.Book
            For Each Cell As ICell In mRange.CellList(True)
                Dim Old As IFont = Cell.CellStyle.GetFont(Book)
                Dim Height As Short = CShort(If(Points Is Nothing, Old.FontHeight, CDbl(Points) * 20))
                Dim IsItalic As Boolean = If(Italic Is Nothing, Old.IsItalic, CBool(Italic))
                Dim NewFont As IFont = Book.FindFont(Old.IsBold, Old.Color, Height, Old.FontName, IsItalic, Old.IsStrikeout, Old.TypeOffset, Old.Underline)
                If NewFont Is Nothing Then
                    NewFont = Book.CreateFont()
                    NewFont.CloneStyleFrom(Old)
                    NewFont.FontHeight = Height
                    NewFont.IsItalic = IsItalic
                End If
                CellUtil.SetFont(Cell, NewFont)
            Next
        End Sub

    End Class

    Public Class Borders

        Private ReadOnly mRange As Range

        Friend Sub New(Range As Range)
            mRange = Range
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Border
            Get
                Return New Border(mRange, CInt(Index))
            End Get
        End Property

        ''' <summary>Every side of every cell.</summary>
        Public WriteOnly Property LineStyle As Object
            Set(value As Object)
                Dim Style As BorderStyle = Border.StyleOf(value)
                mRange.SetStyle(New Dictionary(Of String, Object) From {{CellUtil.BORDER_LEFT, Style}, {CellUtil.BORDER_RIGHT, Style}, {CellUtil.BORDER_TOP, Style}, {CellUtil.BORDER_BOTTOM, Style}})
            End Set
        End Property

    End Class

    Public Class Border

        Private ReadOnly mRange As Range
        Private ReadOnly mEdge As Integer

        Friend Sub New(Range As Range, Edge As Integer)
            mRange = Range
            mEdge = Edge
        End Sub

        Public WriteOnly Property LineStyle As Object
            Set(value As Object)
                mRange.SetEdge(mEdge, StyleOf(value))
            End Set
        End Property

        ''' <summary>
        ''' xlNone (-4142) for no line, else a continuous line: medium for Weight xlMedium (-4138),
        ''' thin otherwise.
        ''' </summary>
        Friend Shared Function StyleOf(LineStyle As Object, Optional Weight As Object = Nothing) As BorderStyle
            If CInt(LineStyle) = -4142 Then Return BorderStyle.None
            Return If(Weight IsNot Nothing AndAlso CInt(Weight) = -4138, BorderStyle.Medium, BorderStyle.Thin)
        End Function

    End Class

End Namespace
