' Stand-in for Visual Studio: the text of a file (Document, TextDocument), the open documents (Documents),
' positions in a text (TextPoint, EditPoint) and a text view's caret (TextSelection). As in Visual Studio, live
' points keep their place when the text around them is edited, and a CR LF pair counts as one character when moving.
Imports EnvDTE
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class Doc
    Implements Document, TextDocument

    Private ReadOnly mHost As DteRoot
    Private ReadOnly mFile As String
    Private mText As StringBuilder
    Private mEncoding As Encoding
    Private mSnapshot As String
    Private mLineStarts As List(Of Integer)
    Private ReadOnly mPoints As New List(Of WeakReference)
    Private mSaved As Boolean
    Private mStamp As Date
    Private mCaret As EditPt
    Friend Version As Integer
    Friend Pit As Item
    Friend ReadOnly WinList As New List(Of Win)

    Public Sub New(ByVal Host As DteRoot, ByVal FileName As String, ByVal Pit As Item)
        mHost = Host
        mFile = FileName
        Me.Pit = Pit
        Load()
    End Sub

    ''' <summary>(Re)reads the file; UTF-8 (with or without BOM), UTF-16 with BOM, else Windows-1252.</summary>
    Friend Sub Load()
        mStamp = File.GetLastWriteTimeUtc(mFile)
        Dim Bytes As Byte() = If(File.Exists(mFile), File.ReadAllBytes(mFile), New Byte() {})
        Dim T As String
        If Bytes.Length >= 2 AndAlso Bytes(0) = &HFF AndAlso Bytes(1) = &HFE Then
            mEncoding = Encoding.Unicode
            T = mEncoding.GetString(Bytes, 2, Bytes.Length - 2)
        ElseIf Bytes.Length >= 3 AndAlso Bytes(0) = &HEF AndAlso Bytes(1) = &HBB AndAlso Bytes(2) = &HBF Then
            mEncoding = New UTF8Encoding(True)
            T = mEncoding.GetString(Bytes, 3, Bytes.Length - 3)
        Else
            Try
                mEncoding = New UTF8Encoding(False, True)
                T = mEncoding.GetString(Bytes)
            Catch ex As DecoderFallbackException
                mEncoding = Encoding.GetEncoding(1252)
                T = mEncoding.GetString(Bytes)
            End Try
        End If
        mText = New StringBuilder(T)
        Changed()
        mSaved = True
        For Each W As WeakReference In mPoints
            Dim P As EditPt = TryCast(W.Target, EditPt)
            If P IsNot Nothing Then P.Offset = Math.Min(P.Offset, T.Length)
        Next
    End Sub

    ''' <summary>Reads the file again when it was changed on disk and the text here has no unsaved changes.</summary>
    Friend Sub Refresh()
        If mSaved AndAlso File.GetLastWriteTimeUtc(mFile) <> mStamp Then Load()
    End Sub

    Private Sub Changed()
        Version += 1
        mSnapshot = Nothing
        mLineStarts = Nothing
    End Sub

    Friend ReadOnly Property Text As String
        Get
            If mSnapshot Is Nothing Then mSnapshot = mText.ToString()
            Return mSnapshot
        End Get
    End Property

    Friend Sub Track(ByVal P As EditPt)
        If mPoints.Count > 64 Then mPoints.RemoveAll(Function(W) Not W.IsAlive)
        mPoints.Add(New WeakReference(P))
    End Sub

    ''' <summary>Replaces Length characters at Offset by NewText. Points after the change move with the text, points
    ''' inside it go to its start, and Mover (the point that inserts) ends after the new text.</summary>
    Friend Sub Edit(ByVal Offset As Integer, ByVal Length As Integer, ByVal NewText As String, ByVal Mover As EditPt)
        mText.Remove(Offset, Length).Insert(Offset, NewText)
        Changed()
        mSaved = False
        For Each W As WeakReference In mPoints
            Dim P As EditPt = TryCast(W.Target, EditPt)
            If P IsNot Nothing AndAlso P.Offset > Offset Then
                P.Offset = If(P.Offset >= Offset + Length, P.Offset + NewText.Length - Length, Offset)
            End If
        Next
        If Mover IsNot Nothing Then Mover.Offset = Offset + NewText.Length
    End Sub

    ''' <summary>Offsets where the lines start (a line break is CR LF, LF or CR).</summary>
    Friend Function LineStarts() As List(Of Integer)
        If mLineStarts Is Nothing Then
            Dim T As String = Text
            mLineStarts = New List(Of Integer) From {0}
            For i As Integer = 0 To T.Length - 1
                If T(i) = ControlChars.Cr AndAlso i + 1 < T.Length AndAlso T(i + 1) = ControlChars.Lf Then i += 1
                If T(i) = ControlChars.Cr OrElse T(i) = ControlChars.Lf Then mLineStarts.Add(i + 1)
            Next
        End If
        Return mLineStarts
    End Function

    Friend Function LineOf(ByVal Offset As Integer) As Integer
        Dim i As Integer = LineStarts().BinarySearch(Offset)
        Return If(i < 0, Not i, i + 1)
    End Function

    Friend Function LineStart(ByVal Line As Integer) As Integer
        Dim S As List(Of Integer) = LineStarts()
        Return S(Math.Max(1, Math.Min(Line, S.Count)) - 1)
    End Function

    ''' <summary>Offset of the line's break (or of the end of the text).</summary>
    Friend Function LineEnd(ByVal Line As Integer) As Integer
        Dim S As List(Of Integer) = LineStarts()
        Line = Math.Max(1, Math.Min(Line, S.Count))
        If Line = S.Count Then Return Text.Length
        Dim E As Integer = S(Line) - 1
        If E > 0 AndAlso Text(E) = ControlChars.Lf AndAlso Text(E - 1) = ControlChars.Cr Then E -= 1
        Return E
    End Function

    ''' <summary>Moves Count characters from Offset (back when negative); CR LF counts as one.</summary>
    Friend Function Move(ByVal Offset As Integer, ByVal Count As Integer) As Integer
        Dim T As String = Text
        For n As Integer = 1 To Math.Abs(Count)
            If Count > 0 AndAlso Offset < T.Length Then
                Offset += If(T(Offset) = ControlChars.Cr AndAlso Offset + 1 < T.Length AndAlso T(Offset + 1) = ControlChars.Lf, 2, 1)
            ElseIf Count < 0 AndAlso Offset > 0 Then
                Offset -= If(Offset > 1 AndAlso T(Offset - 1) = ControlChars.Lf AndAlso T(Offset - 2) = ControlChars.Cr, 2, 1)
            End If
        Next
        Return Offset
    End Function

    ''' <summary>Opens (hidden, as Visual Studio's ProjectItem.Open does) or finds a window with this view.</summary>
    Friend Function OpenWindow(ByVal ViewKind As String) As Win
        Dim View As String = ViewOf(ViewKind)
        Dim W As Win = WinList.FirstOrDefault(Function(X) X.ObjKind = View)
        If W Is Nothing Then
            If WinList.Count = 0 Then mHost.Evs.RaiseDocumentOpening(mFile)
            W = New Win(mHost, Name, vsWindowType.vsWindowTypeDocument, View)
            W.Doc = Me
            If View <> Constants.vsViewKindDesigner Then W.Obj = W
            WinList.Add(W)
            mHost.WindowList.Add(W)
            mHost.Evs.RaiseWindowCreated(W)
            If WinList.Count = 1 Then mHost.Evs.RaiseDocumentOpened(Me)
        End If
        Return W
    End Function

    ''' <summary>A designer view is its own kind; every other view kind opens the text view.</summary>
    Private Shared Function ViewOf(ByVal ViewKind As String) As String
        Return If(String.Equals(ViewKind, Constants.vsViewKindDesigner, StringComparison.OrdinalIgnoreCase), Constants.vsViewKindDesigner, Constants.vsViewKindTextView)
    End Function

    Friend Function IsOpenIn(ByVal ViewKind As String) As Boolean
        If String.Equals(ViewKind, Constants.vsViewKindAny, StringComparison.OrdinalIgnoreCase) Then Return WinList.Count > 0
        Return WinList.Any(Function(X) X.ObjKind = ViewOf(ViewKind))
    End Function

    ''' <summary>Called when a window of this document closes; the last one closes the document, unsaved
    ''' changes being saved, asked about or dropped (the text is read again from disk).</summary>
    Friend Sub WindowClosed(ByVal W As Win, ByVal SaveChanges As vsSaveChanges)
        WinList.Remove(W)
        If WinList.Count > 0 Then Return
        mHost.Evs.RaiseDocumentClosing(Me)
        If Not mSaved Then
            If SaveChanges = vsSaveChanges.vsSaveChangesPrompt Then
                ' Only Yes and No are offered here, so the close always goes ahead; Visual
                ' Studio's prompt also offers Cancel, which keeps the document open.
                SaveChanges = If(MessageBox.Show("Save changes to " & mFile & "?", mHost.Name, MessageBoxButtons.YesNo) = DialogResult.Yes, vsSaveChanges.vsSaveChangesYes, vsSaveChanges.vsSaveChangesNo)
            End If
            If SaveChanges = vsSaveChanges.vsSaveChangesYes Then Save() Else Load()
        End If
    End Sub

    Public ReadOnly Property Name As String Implements Document.Name
        Get
            Return System.IO.Path.GetFileName(mFile)
        End Get
    End Property

    Public ReadOnly Property FullName As String Implements Document.FullName
        Get
            Return mFile
        End Get
    End Property

    Public ReadOnly Property Path As String Implements Document.Path
        Get
            Return System.IO.Path.GetDirectoryName(mFile) & System.IO.Path.DirectorySeparatorChar
        End Get
    End Property

    Public Property Saved As Boolean Implements Document.Saved
        Get
            Return mSaved
        End Get
        Set(ByVal value As Boolean)
            mSaved = value
        End Set
    End Property

    Public Function Save(Optional ByVal FileName As String = "") As vsSaveStatus Implements Document.Save
        File.WriteAllText(If(String.IsNullOrEmpty(FileName), mFile, FileName), Text, mEncoding)
        mStamp = File.GetLastWriteTimeUtc(mFile)
        mSaved = True
        mHost.Evs.RaiseDocumentSaved(Me)
        Return vsSaveStatus.vsSaveSucceeded
    End Function

    Public Sub Close(Optional ByVal Save As vsSaveChanges = vsSaveChanges.vsSaveChangesPrompt) Implements Document.Close
        For Each W As Win In WinList.ToList()
            W.Close(Save)
        Next
    End Sub

    ''' <summary>
    ''' ModelKind is ignored here and the Doc itself is always returned; Visual Studio returns the
    ''' object for the model kind asked for, such as the TextDocument for "TextDocument".
    ''' </summary>
    Public Function [Object](Optional ByVal ModelKind As String = "") As Object Implements Document.Object
        Return Me
    End Function

    Public ReadOnly Property ProjectItem As ProjectItem Implements Document.ProjectItem
        Get
            Return Pit
        End Get
    End Property

    Public ReadOnly Property ActiveWindow As Window Implements Document.ActiveWindow
        Get
            If WinList.Contains(mHost.ActiveWin) Then Return mHost.ActiveWin
            Return WinList.FirstOrDefault()
        End Get
    End Property

    Public ReadOnly Property Windows As Windows Implements Document.Windows
        Get
            Return New Wins(mHost, WinList)
        End Get
    End Property

    Public Sub Activate() Implements Document.Activate
        If WinList.Count > 0 Then ActiveWindow.Activate()
    End Sub

    Public ReadOnly Property Kind As String Implements Document.Kind
        Get
            Return "{8E7B96A8-E33D-11D0-A6D5-00C04FB67F6A}"
        End Get
    End Property

    ''' <summary>
    ''' The setter ignores its value in this stub, so Language always follows the file extension; in
    ''' Visual Studio, setting Language changes the language of the document.
    ''' </summary>
    Public Property Language As String Implements Document.Language, TextDocument.Language
        Get
            Select Case System.IO.Path.GetExtension(mFile).ToLowerInvariant()
                Case ".vb"
                    Return "Basic"
                Case ".cs"
                    Return "CSharp"
                Case ".resx", ".xml", ".xaml", ".config"
                    Return "XML"
                Case Else
                    Return "Plain Text"
            End Select
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public ReadOnly Property DTE As DTE Implements Document.DTE, TextDocument.DTE
        Get
            Return mHost
        End Get
    End Property

    Public ReadOnly Property Collection As Documents Implements Document.Collection
        Get
            Return New Docs(mHost)
        End Get
    End Property

    ''' <summary>The caret of the text view: where the user put it in the editor, else where it was moved to.</summary>
    Friend Function CaretPoint() As EditPt
        If mCaret Is Nothing Then mCaret = New EditPt(Me, 0)
        Dim T As TextBox = WinList.Select(Function(W) W.Editor).FirstOrDefault(Function(E) E IsNot Nothing)
        If T IsNot Nothing Then
            Dim Line As Integer = T.GetLineFromCharIndex(T.SelectionStart)
            mCaret.MoveToLineAndOffset(Line + 1, T.SelectionStart - T.GetFirstCharIndexFromLine(Line) + 1)
        End If
        Return mCaret
    End Function

    Friend Sub ShowCaret()
        For Each T As TextBox In WinList.Select(Function(W) W.Editor).Where(Function(E) E IsNot Nothing)
            T.SelectionStart = T.GetFirstCharIndexFromLine(mCaret.Line - 1) + mCaret.LineCharOffset - 1
            T.SelectionLength = 0
            T.ScrollToCaret()
        Next
    End Sub

    Public ReadOnly Property Selection As Object Implements Document.Selection
        Get
            Return New Caret(Me).GetTransparentProxy()
        End Get
    End Property

    Private ReadOnly Property TextDocument_Selection As TextSelection Implements TextDocument.Selection
        Get
            Return DirectCast(Selection, TextSelection)
        End Get
    End Property

    Public ReadOnly Property StartPoint As TextPoint Implements TextDocument.StartPoint
        Get
            Return New EditPt(Me, 0)
        End Get
    End Property

    Public ReadOnly Property EndPoint As TextPoint Implements TextDocument.EndPoint
        Get
            Return New EditPt(Me, Text.Length)
        End Get
    End Property

    Public Function CreateEditPoint(Optional ByVal TextPoint As TextPoint = Nothing) As EditPoint Implements TextDocument.CreateEditPoint
        ' Only an EditPt made by this stub passes the DirectCast. The selection's ActivePoint is a
        ' Caret proxy, and the proxy only accepts casts to TextSelection, VirtualPoint and
        ' TextPoint, so that cast throws. Visual Studio accepts any TextPoint of the document.
        Return New EditPt(Me, If(TextPoint Is Nothing, 0, DirectCast(TextPoint, EditPt).Offset))
    End Function

    Public ReadOnly Property Parent As Document Implements TextDocument.Parent
        Get
            Return Me
        End Get
    End Property

    Public Function ReplacePattern(ByVal Pattern As String, ByVal Replace As String, ByVal vsFindOptionsValue As Integer, ByRef Tags As TextRanges) As Boolean Implements TextDocument.ReplacePattern
        Return New EditPt(Me, 0).ReplacePattern(EndPoint, Pattern, Replace, vsFindOptionsValue, Tags)
    End Function

    Public Function ReplaceText(ByVal FindText As String, ByVal ReplaceWith As String, Optional ByVal vsFindOptionsValue As Integer = 0) As Boolean Implements TextDocument.ReplaceText
        Return New EditPt(Me, 0).ReplacePattern(EndPoint, FindText, ReplaceWith, vsFindOptionsValue)
    End Function
End Class

''' <summary>The open documents (those with a window).</summary>
Partial Public Class Docs
    Implements Documents

    Private ReadOnly mHost As DteRoot

    Public Sub New(ByVal Host As DteRoot)
        mHost = Host
    End Sub

    Public ReadOnly Property Count As Integer Implements Documents.Count
        Get
            Return mHost.OpenDocs().Count
        End Get
    End Property

    ''' <summary>By 1-based number, or by full path or file name (no match throws, as in Visual Studio).</summary>
    Public Function Item(ByVal index As Object) As Document Implements Documents.Item
        Dim L As List(Of Doc) = mHost.OpenDocs()
        If TypeOf index Is String Then
            Dim Key As String = CStr(index).Replace("\"c, Path.DirectorySeparatorChar)
            Dim Found As Doc = L.FirstOrDefault(Function(D) String.Equals(D.FullName, Key, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(D.Name, Key, StringComparison.OrdinalIgnoreCase))
            If Found IsNot Nothing Then Return Found
        ElseIf CInt(index) >= 1 AndAlso CInt(index) <= L.Count Then
            Return L(CInt(index) - 1)
        End If
        Throw New ArgumentException("No open document " & CStr(index))
    End Function

    Public Function GetEnumerator() As IEnumerator Implements Documents.GetEnumerator, IEnumerable.GetEnumerator
        Return mHost.OpenDocs().GetEnumerator()
    End Function

    ''' <summary>
    ''' Kind and ReadOnly are ignored in this stub, and a text view is always opened; Visual Studio
    ''' uses Kind to choose the view and ReadOnly to open the document read-only.
    ''' </summary>
    Public Function Open(ByVal PathName As String, Optional ByVal Kind As String = "Auto", Optional ByVal [ReadOnly] As Boolean = False) As Document Implements Documents.Open
        Dim D As Doc = mHost.Buffer(PathName, mHost.SlnObj.FindItem(PathName))
        Dim W As Win = D.OpenWindow(Constants.vsViewKindTextView)
        W.Visible = True
        W.Activate()
        Return D
    End Function

    Public Sub SaveAll() Implements Documents.SaveAll
        mHost.ExecuteCommand("File.SaveAll")
    End Sub
End Class

''' <summary>A place in a document's text (TextPoint) that can also read and edit it (EditPoint).</summary>
Partial Public Class EditPt
    Implements EditPoint

    Private ReadOnly mDoc As Doc
    Friend Offset As Integer

    Friend Sub New(ByVal D As Doc, ByVal Offset As Integer)
        mDoc = D
        Me.Offset = Math.Max(0, Math.Min(Offset, D.Text.Length))
        D.Track(Me)
    End Sub

    ''' <summary>The other end of a range: a point, or a count of characters from here.</summary>
    Private Function OtherEnd(ByVal PointOrCount As Object) As Integer
        If TypeOf PointOrCount Is EditPt Then Return DirectCast(PointOrCount, EditPt).Offset
        Return mDoc.Move(Offset, CInt(PointOrCount))
    End Function

    Public ReadOnly Property DTE As DTE Implements TextPoint.DTE, EditPoint.DTE
        Get
            Return mDoc.DTE
        End Get
    End Property

    Public ReadOnly Property Parent As TextDocument Implements TextPoint.Parent, EditPoint.Parent
        Get
            Return mDoc
        End Get
    End Property

    Public ReadOnly Property Line As Integer Implements TextPoint.Line, EditPoint.Line
        Get
            Return mDoc.LineOf(Offset)
        End Get
    End Property

    Public ReadOnly Property LineCharOffset As Integer Implements TextPoint.LineCharOffset, EditPoint.LineCharOffset
        Get
            Return Offset - mDoc.LineStart(Line) + 1
        End Get
    End Property

    Public ReadOnly Property AbsoluteCharOffset As Integer Implements TextPoint.AbsoluteCharOffset, EditPoint.AbsoluteCharOffset
        Get
            Return Offset - Regex.Matches(mDoc.Text.Substring(0, Offset), vbCrLf).Count + 1
        End Get
    End Property

    Public ReadOnly Property DisplayColumn As Integer Implements TextPoint.DisplayColumn, EditPoint.DisplayColumn
        Get
            Dim Col As Integer = 1
            For Each C As Char In mDoc.Text.Substring(mDoc.LineStart(Line), LineCharOffset - 1)
                ' Tab stops are fixed every four columns here. For example, a tab at column 2 goes
                ' to column 5. Visual Studio uses the tab size set for the editor.
                Col = If(C = ControlChars.Tab, ((Col - 1) \ 4 + 1) * 4 + 1, Col + 1)
            Next
            Return Col
        End Get
    End Property

    Public ReadOnly Property LineLength As Integer Implements TextPoint.LineLength, EditPoint.LineLength
        Get
            Return mDoc.LineEnd(Line) - mDoc.LineStart(Line)
        End Get
    End Property

    Public ReadOnly Property AtStartOfDocument As Boolean Implements TextPoint.AtStartOfDocument, EditPoint.AtStartOfDocument
        Get
            Return Offset = 0
        End Get
    End Property

    Public ReadOnly Property AtEndOfDocument As Boolean Implements TextPoint.AtEndOfDocument, EditPoint.AtEndOfDocument
        Get
            Return Offset >= mDoc.Text.Length
        End Get
    End Property

    Public ReadOnly Property AtStartOfLine As Boolean Implements TextPoint.AtStartOfLine, EditPoint.AtStartOfLine
        Get
            Return Offset = mDoc.LineStart(Line)
        End Get
    End Property

    Public ReadOnly Property AtEndOfLine As Boolean Implements TextPoint.AtEndOfLine, EditPoint.AtEndOfLine
        Get
            Return Offset = mDoc.LineEnd(Line)
        End Get
    End Property

    Public Function CreateEditPoint() As EditPoint Implements TextPoint.CreateEditPoint, EditPoint.CreateEditPoint
        Return New EditPt(mDoc, Offset)
    End Function

    Public Function EqualTo(ByVal Point As TextPoint) As Boolean Implements TextPoint.EqualTo, EditPoint.EqualTo
        Return Offset = DirectCast(Point, EditPt).Offset
    End Function

    Public Function LessThan(ByVal Point As TextPoint) As Boolean Implements TextPoint.LessThan, EditPoint.LessThan
        Return Offset < DirectCast(Point, EditPt).Offset
    End Function

    Public Function GreaterThan(ByVal Point As TextPoint) As Boolean Implements TextPoint.GreaterThan, EditPoint.GreaterThan
        Return Offset > DirectCast(Point, EditPt).Offset
    End Function

    Public Sub CharLeft(Optional ByVal Count As Integer = 1) Implements EditPoint.CharLeft
        Offset = mDoc.Move(Offset, -Count)
    End Sub

    Public Sub CharRight(Optional ByVal Count As Integer = 1) Implements EditPoint.CharRight
        Offset = mDoc.Move(Offset, Count)
    End Sub

    Public Sub LineDown(Optional ByVal Count As Integer = 1) Implements EditPoint.LineDown
        MoveToLineAndOffset(Line + Count, LineCharOffset)
    End Sub

    Public Sub LineUp(Optional ByVal Count As Integer = 1) Implements EditPoint.LineUp
        MoveToLineAndOffset(Math.Max(1, Line - Count), LineCharOffset)
    End Sub

    Public Sub StartOfLine() Implements EditPoint.StartOfLine
        Offset = mDoc.LineStart(Line)
    End Sub

    Public Sub EndOfLine() Implements EditPoint.EndOfLine
        Offset = mDoc.LineEnd(Line)
    End Sub

    Public Sub StartOfDocument() Implements EditPoint.StartOfDocument
        Offset = 0
    End Sub

    Public Sub EndOfDocument() Implements EditPoint.EndOfDocument
        Offset = mDoc.Text.Length
    End Sub

    Public Sub MoveToLineAndOffset(ByVal Line As Integer, ByVal LineOffset As Integer) Implements EditPoint.MoveToLineAndOffset
        Offset = Math.Min(mDoc.LineStart(Line) + Math.Max(LineOffset, 1) - 1, mDoc.LineEnd(Line))
    End Sub

    Public Sub MoveToAbsoluteOffset(ByVal Offset As Integer) Implements EditPoint.MoveToAbsoluteOffset
        Me.Offset = mDoc.Move(0, Offset - 1)
    End Sub

    Public Sub MoveToPoint(ByVal Point As TextPoint) Implements EditPoint.MoveToPoint
        Offset = DirectCast(Point, EditPt).Offset
    End Sub

    Public Function GetText(ByVal PointOrCount As Object) As String Implements EditPoint.GetText
        Dim E As Integer = OtherEnd(PointOrCount)
        Return mDoc.Text.Substring(Math.Min(Offset, E), Math.Abs(E - Offset))
    End Function

    ''' <summary>The lines from Start up to, not including, ExclusiveEnd.</summary>
    Public Function GetLines(ByVal Start As Integer, ByVal ExclusiveEnd As Integer) As String Implements EditPoint.GetLines
        Dim S As Integer = mDoc.LineStart(Start)
        Return mDoc.Text.Substring(S, Math.Max(0, mDoc.LineEnd(ExclusiveEnd - 1) - S))
    End Function

    Public Sub Insert(ByVal Text As String) Implements EditPoint.Insert
        mDoc.Edit(Offset, 0, Text, Me)
    End Sub

    Public Sub Delete(ByVal PointOrCount As Object) Implements EditPoint.Delete
        Dim E As Integer = OtherEnd(PointOrCount)
        mDoc.Edit(Math.Min(Offset, E), Math.Abs(E - Offset), "", Nothing)
    End Sub

    ''' <summary>
    ''' Flags is ignored in this stub, so the text goes in exactly as given. In Visual Studio,
    ''' vsEPReplaceTextOptions flags can keep markers, normalize newlines, convert tabs and spaces,
    ''' or format the text.
    ''' </summary>
    Public Sub ReplaceText(ByVal PointOrCount As Object, ByVal Text As String, ByVal Flags As Integer) Implements EditPoint.ReplaceText
        Dim E As Integer = OtherEnd(PointOrCount)
        mDoc.Edit(Math.Min(Offset, E), Math.Abs(E - Offset), Text, Nothing)
    End Sub

    Public Sub Indent(Optional ByVal Point As TextPoint = Nothing, Optional ByVal Count As Integer = 1) Implements EditPoint.Indent
        Dim Last As Integer = If(Point Is Nothing, Line, DirectCast(Point, EditPt).Line)
        For L As Integer = Math.Max(Line, Last) To Math.Min(Line, Last) Step -1
            ' Each level is always four spaces here, whatever the editor settings; Visual Studio
            ' indents by the language's indent size and may use tabs.
            mDoc.Edit(mDoc.LineStart(L), 0, New String(" "c, 4 * Count), Nothing)
        Next
    End Sub

    Private Shared Function MakeRegex(ByVal Pattern As String, ByVal Options As Integer) As Regex
        If (Options And vsFindOptions.vsFindOptionsRegularExpression) = 0 Then Pattern = Regex.Escape(Pattern)
        If (Options And vsFindOptions.vsFindOptionsMatchWholeWord) <> 0 Then Pattern = "\b(?:" & Pattern & ")\b"
        Dim O As RegexOptions = RegexOptions.Multiline
        If (Options And vsFindOptions.vsFindOptionsMatchCase) = 0 Then O = O Or RegexOptions.IgnoreCase
        If (Options And vsFindOptions.vsFindOptionsBackwards) <> 0 Then O = O Or RegexOptions.RightToLeft
        Return New Regex(Pattern, O)
    End Function

    ''' <summary>Searches from here (.NET regular expressions with vsFindOptionsRegularExpression); on a match this point
    ''' moves to its start and EndPoint is set to its end.</summary>
    Public Function FindPattern(ByVal Pattern As String, Optional ByVal vsFindOptionsValue As Integer = 0, Optional ByRef EndPoint As EditPoint = Nothing, Optional ByRef Tags As TextRanges = Nothing) As Boolean Implements EditPoint.FindPattern
        ' Tags is never filled in this stub; in Visual Studio it receives the ranges of the tagged
        ' subexpressions of the match.
        Dim Start As Integer = If((vsFindOptionsValue And vsFindOptions.vsFindOptionsFromStart) <> 0, 0, Offset)
        Dim M As Match = MakeRegex(Pattern, vsFindOptionsValue).Match(mDoc.Text, Start)
        If Not M.Success Then Return False
        Offset = M.Index
        EndPoint = New EditPt(mDoc, M.Index + M.Length)
        Return True
    End Function

    ''' <summary>Replaces every match between here and Point.</summary>
    Public Function ReplacePattern(ByVal Point As TextPoint, ByVal Pattern As String, ByVal Replace As String, Optional ByVal vsFindOptionsValue As Integer = 0, Optional ByRef Tags As TextRanges = Nothing) As Boolean Implements EditPoint.ReplacePattern
        ' Tags is ignored here too, and is never filled; Visual Studio fills it with the tagged
        ' ranges.
        Dim E As Integer = DirectCast(Point, EditPt).Offset
        Dim S As Integer = Math.Min(Offset, E)
        Dim IsRegex As Boolean = (vsFindOptionsValue And vsFindOptions.vsFindOptionsRegularExpression) <> 0
        Dim Found As List(Of Match) = MakeRegex(Pattern, vsFindOptionsValue And Not vsFindOptions.vsFindOptionsBackwards).Matches(mDoc.Text.Substring(S, Math.Abs(E - Offset))).Cast(Of Match)().ToList()
        For i As Integer = Found.Count - 1 To 0 Step -1
            mDoc.Edit(S + Found(i).Index, Found(i).Length, If(IsRegex, Found(i).Result(Replace), Replace), Nothing)
        Next
        Return Found.Count > 0
    End Function
End Class

''' <summary>
''' The selection of a text view (TextSelection) and its ActivePoint (VirtualPoint): only the caret, no selected
''' range, kept by the document. Answered through a transparent proxy, as the command bars are; a point's member is
''' the TextPoint member of the caret's EditPt.
''' </summary>
Public Class Caret
    Inherits RealProxy
    Implements IRemotingTypeInfo

    Private ReadOnly mDoc As Doc

    Friend Sub New(ByVal D As Doc)
        MyBase.New(GetType(TextSelection))
        mDoc = D
    End Sub

    Public Overrides Function Invoke(ByVal Msg As IMessage) As IMessage
        Dim C As IMethodCallMessage = DirectCast(Msg, IMethodCallMessage)
        Dim Result As Object = Nothing
        Try
            Dim P As EditPt = mDoc.CaretPoint()
            Select Case C.MethodName
                Case "get_ActivePoint", "get_AnchorPoint", "get_TopPoint", "get_BottomPoint"
                    Result = GetTransparentProxy()
                Case "MoveToLineAndOffset"
                    P.MoveToLineAndOffset(CInt(C.Args(0)), CInt(C.Args(1)))
                    mDoc.ShowCaret()
                Case "MoveToAbsoluteOffset"
                    P.MoveToAbsoluteOffset(CInt(C.Args(0)))
                    mDoc.ShowCaret()
                Case Else
                    ' A TextSelection member that is not handled above and that TextPoint lacks
                    ' throws NotImplementedException in this stub. Examples are Text, Insert,
                    ' SelectAll and CharLeft. Visual Studio's TextSelection implements all of
                    ' them.
                    Dim M As MethodInfo = GetType(TextPoint).GetMethod(C.MethodName)
                    If M Is Nothing Then Throw New NotImplementedException(C.MethodBase.DeclaringType.Name & "." & C.MethodName)
                    Result = M.Invoke(P, C.Args)
            End Select
        Catch ex As TargetInvocationException
            Return New ReturnMessage(ex.InnerException, C)
        Catch ex As Exception
            Return New ReturnMessage(ex, C)
        End Try
        Return New ReturnMessage(Result, Nothing, 0, C.LogicalCallContext, C)
    End Function

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

    Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return fromType Is GetType(TextSelection) OrElse fromType Is GetType(VirtualPoint) OrElse fromType Is GetType(TextPoint)
    End Function
End Class
