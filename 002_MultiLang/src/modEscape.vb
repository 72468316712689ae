Imports System.Globalization
Imports System.Text

''' <summary>
''' Converts between a text and the way it is written inside a string literal of a programming
''' language (or with visible escape sequences in a spreadsheet). UnEscape(Escape(t)) = t.
''' </summary>
Module modEscape

    ''' <summary>
    ''' Visual Basic and VBScript literals, and C# verbatim literals, only double the quote;
    ''' C-like literals use backslash sequences; RC scripts use backslash sequences but double the
    ''' quote; spreadsheet texts have no quotes to escape.
    ''' </summary>
    Private Enum EscapeStyle
        DoubleQuote
        CSharp
        Cpp
        Javascript
        Rc
        Spreadsheet
    End Enum

    Private Function StyleOf(ByVal Language As enumProgrammingLanguage, ByVal IsVerbatim As Boolean) As EscapeStyle
        Select Case Language
            Case enumProgrammingLanguage.clVisualBasic, enumProgrammingLanguage.clVBScript
                Return EscapeStyle.DoubleQuote
            Case enumProgrammingLanguage.clCSharp, enumProgrammingLanguage.clVisualJSharp
                If IsVerbatim Then Return EscapeStyle.DoubleQuote
                Return EscapeStyle.CSharp
            Case enumProgrammingLanguage.clJavascript
                Return EscapeStyle.Javascript
            Case enumProgrammingLanguage.clRCFile
                Return EscapeStyle.Rc
            Case enumProgrammingLanguage.clExcelExport
                Return EscapeStyle.Spreadsheet
            Case Else
                Return EscapeStyle.Cpp
        End Select
    End Function

    Public Function Escape(ByVal Text As String, ByVal Language As enumProgrammingLanguage, ByVal IsVerbatim As Boolean) As String
        If String.IsNullOrEmpty(Text) Then Return Text
        Dim Style As EscapeStyle = StyleOf(Language, IsVerbatim)
        If Style = EscapeStyle.DoubleQuote Then Return Text.Replace("""", """""")

        Dim sb As New StringBuilder(Text.Length + 8)
        For Each c As Char In Text
            Select Case c
                Case "\"c : sb.Append("\\")
                Case """"c
                    If Style = EscapeStyle.Rc Then
                        sb.Append("""""")
                    ElseIf Style = EscapeStyle.Spreadsheet Then
                        sb.Append(c)
                    Else
                        sb.Append("\""")
                    End If
                Case ChrW(10) : sb.Append("\n")
                Case ChrW(13) : sb.Append("\r")
                Case ChrW(9) : sb.Append("\t")
                Case Else
                    If Char.IsControl(c) Then
                        If Style = EscapeStyle.Cpp OrElse Style = EscapeStyle.Rc Then
                            ' Three octal digits always end the sequence, unlike \x.
                            sb.Append("\"c).Append(Convert.ToString(AscW(c), 8).PadLeft(3, "0"c))
                        Else
                            sb.Append("\u").Append(AscW(c).ToString("x4"))
                        End If
                    Else
                        sb.Append(c)
                    End If
            End Select
        Next
        Return sb.ToString()
    End Function

    Public Function UnEscape(ByVal Text As String, ByVal Language As enumProgrammingLanguage, ByVal IsVerbatim As Boolean) As String
        If String.IsNullOrEmpty(Text) Then Return Text
        Dim Style As EscapeStyle = StyleOf(Language, IsVerbatim)
        If Style = EscapeStyle.DoubleQuote Then Return Text.Replace("""""", """")

        Dim sb As New StringBuilder(Text.Length)
        Dim i As Integer = 0
        Do While i < Text.Length
            Dim c As Char = Text(i)
            If c = """"c AndAlso Style = EscapeStyle.Rc AndAlso i + 1 < Text.Length AndAlso Text(i + 1) = """"c Then
                sb.Append(c)
                i += 2
            ElseIf c <> "\"c OrElse i + 1 = Text.Length Then
                sb.Append(c)
                i += 1
            Else
                Dim e As Char = Text(i + 1)
                i += 2
                Select Case e
                    Case "n"c : sb.Append(ChrW(10))
                    Case "r"c : sb.Append(ChrW(13))
                    Case "t"c : sb.Append(ChrW(9))
                    Case "a"c : sb.Append(ChrW(7))
                    Case "b"c : sb.Append(ChrW(8))
                    Case "f"c : sb.Append(ChrW(12))
                    Case "v"c : sb.Append(ChrW(11))
                    Case "u"c
                        sb.Append(ChrW(ReadHex(Text, i, 4, 4)))
                    Case "x"c
                        ' JavaScript takes two hex digits; C# up to four (C and C++ read all that follow,
                        ' but a character holds no more than four).
                        Dim MaxDigits As Integer = If(Style = EscapeStyle.Javascript, 2, 4)
                        sb.Append(ChrW(ReadHex(Text, i, 1, MaxDigits)))
                    Case "0"c To "7"c
                        If Style = EscapeStyle.Cpp OrElse Style = EscapeStyle.Rc Then
                            Dim Value As Integer = AscW(e) - AscW("0"c)
                            Dim Digits As Integer = 1
                            Do While Digits < 3 AndAlso i < Text.Length AndAlso Text(i) >= "0"c AndAlso Text(i) <= "7"c
                                Value = Value * 8 + AscW(Text(i)) - AscW("0"c)
                                i += 1
                                Digits += 1
                            Loop
                            sb.Append(ChrW(Value))
                        ElseIf e = "0"c Then
                            sb.Append(ChrW(0))
                        Else
                            sb.Append("\"c).Append(e)
                        End If
                    Case "\"c, """"c, "'"c, "?"c
                        sb.Append(e)
                    Case Else
                        ' Not an escape sequence of the language: kept as written.
                        sb.Append("\"c).Append(e)
                End Select
            End If
        Loop
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Reads MinDigits to MaxDigits hex digits at Position and moves past them.
    ''' </summary>
    Private Function ReadHex(ByVal Text As String, ByRef Position As Integer, ByVal MinDigits As Integer, ByVal MaxDigits As Integer) As Integer
        Dim Length As Integer = 0
        Do While Length < MaxDigits AndAlso Position + Length < Text.Length AndAlso Uri.IsHexDigit(Text(Position + Length))
            Length += 1
        Loop
        If Length < MinDigits Then Throw New FormatException(String.Format("Bad escape sequence in ""{0}""", Text))
        Dim Value As Integer = Integer.Parse(Text.Substring(Position, Length), NumberStyles.HexNumber)
        Position += Length
        Return Value
    End Function

    ''' <summary>
    ''' The text as written between the quotes of a resource script (.rc) string.
    ''' </summary>
    Public Function EscapeRc(ByVal Text As String) As String
        Return Escape(Text, enumProgrammingLanguage.clRCFile, False)
    End Function

End Module
