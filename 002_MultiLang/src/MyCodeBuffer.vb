Imports EnvDTE
Imports System.Text.RegularExpressions

''' <summary>
''' Character cursor over a piece of source text, as read by clsSourceParser. Positions are those
''' of the document the text came from: LineNumber is the document line and LineOffset the 1-based
''' character offset on that line (EditPoint.LineCharOffset), so they can be handed to
''' MoveToLineAndOffset. BufferOffset is the 0-based index into the text held here.
''' A line break (CR, LF or CR LF) is never passed by the skip and search calls that stay on a line;
''' the cursor stops on it (EOL), and one Skip passes the whole break. The end of the text ends the
''' last line as well.
''' The extractors are called with the cursor just after the opening quote. They return the text as
''' written in the source (escape sequences and doubled quotes kept), leave the cursor after the
''' closing quote and set StringStartLine/Char (first text character) and StringEndLine/Char
''' (closing quote, i.e. just after the text).
''' </summary>
Friend Class MyCodeBuffer

    Private mText As String
    Private mPos As Integer
    Private mStartLine As Integer
    Private mStartColumn As Integer
    ''' <summary>
    ''' Buffer offset at which each line starts; entry 0 is 0.
    ''' </summary>
    Private mLineStarts As New List(Of Integer)
    Private mLineIndex As Integer

    Private mStringStartOffset As Integer = -1
    Private mStringStartLine As Integer
    Private mStringStartChar As Integer
    Private mStringEndLine As Integer
    Private mStringEndChar As Integer

    ''' <summary>
    ''' Whole lines StartLine to EndLine of the document, with the line break after EndLine.
    ''' </summary>
    Public Sub New(ByVal ViewWrapper As TextViewWrapper, ByVal StartLine As Integer, ByVal EndLine As Integer)
        Dim epStart As EditPoint = ViewWrapper.EditPointAtLineAndOffset(StartLine, 1)
        Dim epEnd As EditPoint = ViewWrapper.EditPointAtLineAndOffset(EndLine, 1)
        epEnd.EndOfLine()
        If Not epEnd.AtEndOfDocument Then epEnd.CharRight(1)
        Init(epStart.GetText(epEnd), StartLine, 1)
    End Sub

    ''' <summary>
    ''' Text whose first character stands at StartLine, StartColumn (1-based) of its document.
    ''' </summary>
    Public Sub New(ByVal Text As String, ByVal StartLine As Integer, ByVal StartColumn As Integer)
        Init(Text, StartLine, StartColumn)
    End Sub

    Private Sub Init(ByVal Text As String, ByVal StartLine As Integer, ByVal StartColumn As Integer)
        mText = If(Text, "")
        mStartLine = StartLine
        mStartColumn = StartColumn
        mLineStarts.Add(0)
        For i As Integer = 0 To mText.Length - 1
            Select Case mText(i)
                Case ControlChars.Cr
                    If i + 1 < mText.Length AndAlso mText(i + 1) = ControlChars.Lf Then i += 1
                    mLineStarts.Add(i + 1)
                Case ControlChars.Lf
                    mLineStarts.Add(i + 1)
            End Select
        Next
    End Sub

#Region "Position"

    Public ReadOnly Property BufferOffset() As Integer
        Get
            Return mPos
        End Get
    End Property
    Public ReadOnly Property LineNumber() As Integer
        Get
            Return mStartLine + LineIndexOf(mPos)
        End Get
    End Property
    Public ReadOnly Property LineOffset() As Integer
        Get
            Return ColumnOf(mPos, LineIndexOf(mPos))
        End Get
    End Property
    Public ReadOnly Property EOF() As Boolean
        Get
            Return mPos >= mText.Length
        End Get
    End Property
    ''' <summary>
    ''' The cursor is on a line break, or at the end of the text (which ends the last line too).
    ''' </summary>
    Public ReadOnly Property EOL() As Boolean
        Get
            Return EOF OrElse IsBreak(mText(mPos))
        End Get
    End Property
    ''' <summary>
    ''' The cursor is on a line break that also ends the VB statement: the line does not end with
    ''' the " _" continuation (a continuation sign inside a comment or string does not count).
    ''' </summary>
    Public ReadOnly Property EOLVB() As Boolean
        Get
            Return EOL AndAlso Not LineContinuedVB(mLineStarts(LineIndexOf(mPos)), Math.Min(mPos, mText.Length))
        End Get
    End Property

    Public ReadOnly Property StringStartLine() As Integer
        Get
            Return mStringStartLine
        End Get
    End Property
    Public ReadOnly Property StringStartChar() As Integer
        Get
            Return mStringStartChar
        End Get
    End Property
    Public ReadOnly Property StringEndLine() As Integer
        Get
            Return mStringEndLine
        End Get
    End Property
    Public ReadOnly Property StringEndChar() As Integer
        Get
            Return mStringEndChar
        End Get
    End Property

    Private Function LineIndexOf(ByVal Offset As Integer) As Integer
        ' Most calls ask for the line the cursor was on last time, or the next one.
        Dim i As Integer = mLineIndex
        If Offset < mLineStarts(i) OrElse (i + 1 < mLineStarts.Count AndAlso Offset >= mLineStarts(i + 1)) Then
            i = mLineStarts.BinarySearch(Offset)
            If i < 0 Then i = (Not i) - 1
        End If
        mLineIndex = i
        Return i
    End Function

    Private Function ColumnOf(ByVal Offset As Integer, ByVal LineIndex As Integer) As Integer
        If LineIndex = 0 Then
            Return mStartColumn + Offset
        Else
            Return Offset - mLineStarts(LineIndex) + 1
        End If
    End Function

    Private Shared Function IsBreak(ByVal Ch As Char) As Boolean
        Return Ch = ControlChars.Cr OrElse Ch = ControlChars.Lf
    End Function

    Private Shared Function IsIdentifierChar(ByVal Ch As Char) As Boolean
        Return Char.IsLetterOrDigit(Ch) OrElse Ch = "_"c
    End Function

    Private Function LineContinuedVB(ByVal LineStart As Integer, ByVal LineEnd As Integer) As Boolean
        Dim InString As Boolean = False
        Dim Last As Integer = -1
        For i As Integer = LineStart To LineEnd - 1
            Dim Ch As Char = mText(i)
            If Ch = """"c Then
                InString = Not InString
            ElseIf Ch = "'"c AndAlso Not InString Then
                Return False
            End If
            If Not Char.IsWhiteSpace(Ch) Then Last = i
        Next
        Return Last >= 0 AndAlso Not InString AndAlso mText(Last) = "_"c _
            AndAlso (Last = LineStart OrElse Char.IsWhiteSpace(mText(Last - 1)))
    End Function

#End Region

#Region "Reading without moving"

    ''' <summary>
    ''' Character at the cursor, ChrW(0) at the end.
    ''' </summary>
    Public Function Peek() As Char
        If EOF Then Return ChrW(0)
        Return mText(mPos)
    End Function

    ''' <summary>
    ''' Character before the cursor, ChrW(0) at the start of the buffer.
    ''' </summary>
    Public Function Prev() As Char
        If mPos = 0 Then Return ChrW(0)
        Return mText(mPos - 1)
    End Function

    ''' <summary>
    ''' Up to Count characters from the cursor on (fewer at the end of the buffer).
    ''' </summary>
    Public Function GetText(ByVal Count As Integer) As String
        Return mText.Substring(mPos, Math.Min(Count, mText.Length - mPos))
    End Function

    ''' <summary>
    ''' The text from StartOffset up to the cursor.
    ''' </summary>
    Public Function GetSubString(ByVal StartOffset As Integer) As String
        Return mText.Substring(StartOffset, mPos - StartOffset)
    End Function

    ''' <summary>
    ''' Index of the first of Strings found (ignoring case) between the cursor and the end of the
    ''' line, or -1.
    ''' </summary>
    Public Function IsOneOfTheseStringsOnLine(ByVal Strings() As String) As Integer
        Dim LineEnd As Integer = mPos
        While LineEnd < mText.Length AndAlso Not IsBreak(mText(LineEnd))
            LineEnd += 1
        End While
        Dim Rest As String = mText.Substring(mPos, LineEnd - mPos)
        For i As Integer = 0 To Strings.Length - 1
            If Rest.IndexOf(Strings(i), StringComparison.OrdinalIgnoreCase) >= 0 Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Matches Re against the text from the cursor on, "^" anchoring at the cursor. Group indices
    ''' are buffer offsets. The cursor does not move.
    ''' </summary>
    Public Function MatchRegEx(ByVal Re As Regex) As Match
        Return Re.Match(mText, mPos, mText.Length - mPos)
    End Function

    ''' <summary>
    ''' For a literal that is the second argument of a call, as in ml_Attribute(12, "Text"): finds
    ''' the integer before the comma in front of the last extracted string (or its @ prefix).
    ''' Returns its value, document line, line offset and buffer offset; False if there is none.
    ''' </summary>
    Public Function GetPrecedingIntegerParameter(ByRef Value As Integer, ByRef Line As Integer, ByRef Column As Integer, ByRef Offset As Integer) As Boolean
        Dim p As Integer = mStringStartOffset - 2 ' before the opening quote
        If mStringStartOffset < 1 Then Return False
        If p >= 0 AndAlso mText(p) = "@"c Then p -= 1
        While p >= 0 AndAlso Char.IsWhiteSpace(mText(p))
            p -= 1
        End While
        If p < 0 OrElse mText(p) <> ","c Then Return False
        p -= 1
        While p >= 0 AndAlso Char.IsWhiteSpace(mText(p))
            p -= 1
        End While
        Dim LastDigit As Integer = p
        While p >= 0 AndAlso Char.IsDigit(mText(p))
            p -= 1
        End While
        If p = LastDigit OrElse (p >= 0 AndAlso IsIdentifierChar(mText(p))) Then Return False
        If Not Integer.TryParse(mText.Substring(p + 1, LastDigit - p), Value) Then Return False
        Offset = p + 1
        Dim li As Integer = LineIndexOf(Offset)
        Line = mStartLine + li
        Column = ColumnOf(Offset, li)
        Return True
    End Function

#End Region

#Region "Moving"

    ''' <summary>
    ''' One character on; a line break counts as one character.
    ''' </summary>
    Public Sub Skip()
        If EOF Then Return
        If mText(mPos) = ControlChars.Cr AndAlso mPos + 1 < mText.Length AndAlso mText(mPos + 1) = ControlChars.Lf Then
            mPos += 2
        Else
            mPos += 1
        End If
    End Sub

    Public Sub SkipN(ByVal Count As Integer)
        For i As Integer = 1 To Count
            Skip()
        Next
    End Sub

    ''' <summary>
    ''' Skips spaces and tabs, stopping at a line break.
    ''' </summary>
    Public Sub SkipWhiteSpace()
        While mPos < mText.Length AndAlso Char.IsWhiteSpace(mText(mPos)) AndAlso Not IsBreak(mText(mPos))
            mPos += 1
        End While
    End Sub

    ''' <summary>
    ''' Skips letters, digits and underscores.
    ''' </summary>
    Public Sub SkipAlNum()
        While mPos < mText.Length AndAlso IsIdentifierChar(mText(mPos))
            mPos += 1
        End While
    End Sub

    Public Sub SkipToBufferOffset(ByVal Offset As Integer)
        mPos = Math.Max(0, Math.Min(Offset, mText.Length))
    End Sub

    ''' <summary>
    ''' To the line break ending this line (or the end of the buffer).
    ''' </summary>
    Public Sub GotoEndOfLine()
        While mPos < mText.Length AndAlso Not IsBreak(mText(mPos))
            mPos += 1
        End While
    End Sub

    ''' <summary>
    ''' To the line break ending the VB statement, following " _" continuations.
    ''' </summary>
    Public Sub GotoEndOfLineVB()
        GotoEndOfLine()
        While Not EOF AndAlso Not EOLVB
            Skip()
            GotoEndOfLine()
        End While
    End Sub

    ''' <summary>
    ''' Past the next EndOfComment (e.g. "*/"), across lines; to the end if there is none.
    ''' </summary>
    Public Sub GotoEndOfComment(ByVal EndOfComment As String)
        Dim i As Integer = mText.IndexOf(EndOfComment, mPos, StringComparison.Ordinal)
        mPos = If(i < 0, mText.Length, i + EndOfComment.Length)
    End Sub

#End Region

#Region "Tests that move on success"

    ''' <summary>
    ''' If Ch is at the cursor, passes it and returns True.
    ''' </summary>
    Public Function CheckNextChar(ByVal Ch As Char) As Boolean
        If mPos < mText.Length AndAlso mText(mPos) = Ch Then
            Skip()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' If Text (case-sensitive) is at the cursor, passes it and returns True.
    ''' </summary>
    Public Function CheckString(ByVal Text As String) As Boolean
        If mText.Length - mPos >= Text.Length AndAlso String.CompareOrdinal(mText, mPos, Text, 0, Text.Length) = 0 Then
            mPos += Text.Length
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' If the word or dotted name Name (any case) is at the cursor and not followed by a letter,
    ''' digit or underscore, passes it and the spaces after it and returns True.
    ''' </summary>
    Public Function CheckFunctionName(ByVal Name As String) As Boolean
        Dim EndPos As Integer = mPos + Name.Length
        If EndPos > mText.Length Then Return False
        If String.Compare(mText, mPos, Name, 0, Name.Length, StringComparison.OrdinalIgnoreCase) <> 0 Then Return False
        If EndPos < mText.Length AndAlso IsIdentifierChar(mText(EndPos)) Then Return False
        mPos = EndPos
        SkipWhiteSpace()
        Return True
    End Function

#End Region

#Region "Extractors"

    ''' <summary>
    ''' A C/C++/C# literal: backslash escapes the next character; ends at the quote or the line end.
    ''' </summary>
    Public Function ExtractCString() As String
        Return ExtractEscaped(""""c)
    End Function

    ''' <summary>
    ''' A JavaScript literal closed by Quote (' or "); backslash escapes as in C.
    ''' </summary>
    Public Function ExtractJavaScriptString(ByVal Quote As Char) As String
        Return ExtractEscaped(Quote)
    End Function

    ''' <summary>
    ''' A VB literal: "" stands for a quote; ends at the quote or the line end.
    ''' </summary>
    Public Function ExtractString() As String
        Return ExtractDoubled(False)
    End Function

    ''' <summary>
    ''' A C# @"..." literal: "" stands for a quote and line breaks belong to the text.
    ''' </summary>
    Public Function ExtractVerbatimString() As String
        Return ExtractDoubled(True)
    End Function

    Private Function ExtractEscaped(ByVal Quote As Char) As String
        StringStart()
        Dim Start As Integer = mPos
        While mPos < mText.Length AndAlso mText(mPos) <> Quote AndAlso Not IsBreak(mText(mPos))
            If mText(mPos) = "\"c Then mPos += 1
            Skip()
        End While
        Return StringEnd(Start)
    End Function

    Private Function ExtractDoubled(ByVal MultiLine As Boolean) As String
        StringStart()
        Dim Start As Integer = mPos
        While mPos < mText.Length AndAlso (MultiLine OrElse Not IsBreak(mText(mPos)))
            If mText(mPos) = """"c Then
                If mPos + 1 < mText.Length AndAlso mText(mPos + 1) = """"c Then
                    mPos += 2
                Else
                    Exit While
                End If
            Else
                Skip()
            End If
        End While
        Return StringEnd(Start)
    End Function

    Private Sub StringStart()
        mStringStartOffset = mPos
        mStringStartLine = LineNumber
        mStringStartChar = LineOffset
    End Sub

    ''' <summary>
    ''' Records the end at the cursor (the closing quote, if any), passes the quote and returns
    ''' the text from Start.
    ''' </summary>
    Private Function StringEnd(ByVal Start As Integer) As String
        mPos = Math.Min(mPos, mText.Length)
        mStringEndLine = LineNumber
        mStringEndChar = LineOffset
        Dim Result As String = mText.Substring(Start, mPos - Start)
        If Not EOF AndAlso Not EOL Then mPos += 1
        Return Result
    End Function

    ''' <summary>
    ''' Decimal digits at the cursor, -1 if there are none.
    ''' </summary>
    Public Function ExtractInteger() As Integer
        Dim Start As Integer = mPos
        While mPos < mText.Length AndAlso Char.IsDigit(mText(mPos))
            mPos += 1
        End While
        Dim Value As Integer
        If mPos = Start OrElse Not Integer.TryParse(mText.Substring(Start, mPos - Start), Value) Then Return -1
        Return Value
    End Function

    ''' <summary>
    ''' An identifier (letters, digits, underscores) after optional spaces.
    ''' </summary>
    Public Function ExtractAlphaNumericToken() As String
        SkipWhiteSpace()
        Dim Start As Integer = mPos
        SkipAlNum()
        Return mText.Substring(Start, mPos - Start)
    End Function

    ''' <summary>
    ''' A dotted name such as System.Text after optional spaces.
    ''' </summary>
    Public Function ExtractAlphaNumericDotToken() As String
        SkipWhiteSpace()
        Dim Start As Integer = mPos
        While mPos < mText.Length AndAlso (IsIdentifierChar(mText(mPos)) OrElse mText(mPos) = "."c)
            mPos += 1
        End While
        Return mText.Substring(Start, mPos - Start)
    End Function

#End Region

End Class
