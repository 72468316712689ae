' Opens a project item's text view through EnvDTE and routes edits to its TextDocument through one
' place. The constructor records whether the item was already open, loads a web project item when
' asked, and opens the text window. The edit methods check the file for modification once before
' the first edit; after any edit throws, they skip all further edits, and both save methods skip
' saving. Callers edit, then call SaveConditional, then Dispose, which closes without saving only
' a window this wrapper opened.
Imports EnvDTE
Friend Class TextViewWrapper
    Implements IDisposable

    ''' <summary>
    ''' Decides whether selections are made, whether SaveConditional saves and whether Dispose
    ''' closes the window.
    ''' </summary>
    Dim mWasOpen As Boolean = False
    Dim mWnd As Window = Nothing
    Dim mTextDoc As TextDocument = Nothing
    Dim mPit As ProjectItem = Nothing
    Dim mWebItem As VsWebSite.VSWebProjectItem = Nothing
    Dim mCheckedForModify As Boolean = False
    ''' <summary>
    ''' Once set, no later edit on this wrapper is attempted and neither save method writes the
    ''' document.
    ''' </summary>
    Dim mExceptionOccured As Boolean = False
    Dim mProjectItemUnavailable As Boolean = False
    Public Sub New(ByVal Pit As ProjectItem, Optional ByVal LoadWebItem As Boolean = False)
        mPit = Pit
        If Pit Is Nothing Then
            Throw New ApplicationException("Internal error. TextViewWrapper constructor called with NULL ProjectItem.")
        End If
        Try
            ' A COMException here leaves no window or TextDocument opened, so TextDoc returns
            ' Nothing and LineCount returns 0.
            mWasOpen = Pit.IsOpen(Constants.vsViewKindTextView)
        Catch ex As System.Runtime.InteropServices.COMException
            mProjectItemUnavailable = True
        End Try

        If mProjectItemUnavailable = False Then
            If LoadWebItem Then
                ' The web item is loaded before Open and kept so Dispose can unload it.
                If InWebProject(Pit) Then
                    mWebItem = TryCast(Pit.Object, VsWebSite.VSWebProjectItem)
                    If mWebItem IsNot Nothing Then
                        mWebItem.Load()
                    End If
                End If
            End If
            mWnd = Pit.Open(Constants.vsViewKindTextView)
            mTextDoc = CType(mWnd.Document.Object(""), TextDocument)
        End If
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Windows opened by this wrapper are closed discarding unsaved changes, so SaveConditional
        ' must run before Dispose to keep the edits; windows that were already open stay open.
        If mWasOpen = False Then
            If mWnd IsNot Nothing Then
                mWnd.Close(vsSaveChanges.vsSaveChangesNo)
                mWnd = Nothing
            End If
            If mWebItem IsNot Nothing Then
                mWebItem.Unload()
                mWebItem = Nothing
            End If
        End If
    End Sub

    Public ReadOnly Property TextDoc() As TextDocument
        Get
            Return mTextDoc
        End Get
    End Property
    Public ReadOnly Property StartTextPoint() As TextPoint
        Get
            Return mTextDoc.StartPoint
        End Get
    End Property
    Public ReadOnly Property EndTextPoint() As TextPoint
        Get
            Return mTextDoc.EndPoint
        End Get
    End Property
    Public ReadOnly Property StartEditPoint() As EditPoint
        Get
            Return mTextDoc.StartPoint.CreateEditPoint
        End Get
    End Property
    Public Property FullText() As String
        Get
            Dim epStart As EditPoint = mTextDoc.StartPoint.CreateEditPoint
            ' Taking text from the start point up to the document's end point returns the whole
            ' document.
            Return epStart.GetText(mTextDoc.EndPoint)
        End Get
        Set(ByVal Value As String)
            Dim epStart As EditPoint = mTextDoc.StartPoint.CreateEditPoint
            ' Setting the text goes through ReplaceText, so it gets the same one-time modify check
            ' and error flag as other edits.
            ReplaceText(epStart, mTextDoc.EndPoint, Value)
        End Set
    End Property
    Public ReadOnly Property ProjectItem() As ProjectItem
        Get
            Return mPit
        End Get
    End Property

    ''' <summary>
    ''' Each call returns a new edit point at a 1-based line and character offset, independent of
    ''' earlier points.
    ''' </summary>
    Public Function EditPointAtLineAndOffset(ByVal Line As Integer, ByVal Column As Integer) As EditPoint
        Dim ep As EditPoint = mTextDoc.StartPoint.CreateEditPoint
        ep.MoveToLineAndOffset(Line, Column)
        Return ep
    End Function

    Public Sub ActivateWindow()
        mWnd.Activate()
    End Sub

    Public Sub EnsureHtmlVisible()
        mWnd.Visible = True
        mWnd.Activate()
        ' Shows and activates the window, then switches it to markup view through the DTE command.
        oDte.ExecuteCommand("View.ViewMarkup")
    End Sub
    ''' <summary>
    ''' Select the specified range of text, conditionally if window was initially open
    ''' </summary>
    ''' <param name="Line"></param>
    ''' <param name="Column"></param>
    ''' <param name="Length"></param>
    Public Sub SelectTextConditional(ByVal Line As Integer, ByVal Column As Integer, ByVal Length As Integer)
        If mWasOpen Then
            Dim sel As TextSelection = mTextDoc.Selection
            sel.MoveToLineAndOffset(Line, Column, False)
            sel.MoveToAbsoluteOffset(sel.ActivePoint.AbsoluteCharOffset + Length, False)
            sel.MoveToLineAndOffset(Line, Column, True)
            sel = Nothing
        End If
    End Sub

    Public Sub ReplaceText(ByVal epStart As EditPoint, ByVal tpEnd As TextPoint, ByVal Text As String, Optional ByVal Flags As Integer = 0)
        ' The modify check runs before the first edit; if it throws, the flag stays False and the
        ' exception leaves this method, because the call is outside the Try.
        If mCheckedForModify = False Then
            CheckForModify()
        End If
        If mExceptionOccured = False Then
            Try
                ' Any failure is swallowed and recorded, so the caller gets no exception and later
                ' edits and saves are skipped.
                epStart.ReplaceText(tpEnd, Text, Flags)
            Catch ex As Exception
                mExceptionOccured = True
            End Try
        End If
    End Sub

    Public Sub ReplacePattern(ByVal epRangeStart As EditPoint, ByVal tpRangeEnd As TextPoint, _
            ByVal Pattern As String, ByVal Text As String, _
            Optional ByVal FindOptions As Integer = vsFindOptions.vsFindOptionsNone)
        If mCheckedForModify = False Then
            CheckForModify()
        End If
        If mExceptionOccured = False Then
            Try
                epRangeStart.ReplacePattern(tpRangeEnd, Pattern, Text, FindOptions)
            Catch ex As Exception
                mExceptionOccured = True
            End Try
        End If
    End Sub

    Public Sub Insert(ByVal ep As EditPoint, ByVal Text As String)
        If mCheckedForModify = False Then
            CheckForModify()
        End If
        If mExceptionOccured = False Then
            Try
                ep.Insert(Text)
            Catch ex As Exception
                mExceptionOccured = True
            End Try
        End If
    End Sub

    Public Sub InsertLine(ByVal ep As EditPoint, ByVal Text As String)
        ' Both InsertLine overloads append vbCrLf and go through Insert, so they share its checks.
        Insert(ep, Text & vbCrLf)
    End Sub

    Public Sub InsertLine(ByVal ep As EditPoint)
        Insert(ep, vbCrLf)
    End Sub

    Public Sub Delete(ByVal epStart As EditPoint, ByVal tpEnd As EnvDTE.TextPoint)
        If mCheckedForModify = False Then
            CheckForModify()
        End If
        If mExceptionOccured = False Then
            Try
                epStart.Delete(tpEnd)
            Catch ex As Exception
                mExceptionOccured = True
            End Try
        End If
    End Sub

    Public Sub Delete(ByVal epStart As EditPoint, ByVal Count As Integer)
        If mCheckedForModify = False Then
            CheckForModify()
        End If
        If mExceptionOccured = False Then
            Try
                epStart.Delete(Count)
            Catch ex As Exception
                mExceptionOccured = True
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Making sure file is writeable
    ''' </summary>
    Private Sub CheckForModify()
        Dim FullName As String = mWnd.Document.FullName
        CheckOutFile(FullName)
        CheckReadOnly(FullName)
        ' Set only after both calls return, so a check that throws runs again on the next edit.
        mCheckedForModify = True
    End Sub

    ''' <summary>
    ''' Save the current document, unless it was open at the start of the localization process
    ''' </summary>
    Public Sub SaveConditional()
        If mExceptionOccured = False Then
            ' Nothing is saved when the window was already open or when no window was opened.
            If mWasOpen OrElse mWnd Is Nothing Then
            Else
                Dim Doc As Document
                Doc = mWnd.Document
                Doc.Save(Doc.FullName)
                Doc = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Save this document
    ''' </summary>
    Public Sub Save()
        If mExceptionOccured = False Then
            ' Saves even when the window was already open, unlike SaveConditional.
            If mWnd IsNot Nothing Then
                Dim Doc As Document
                Doc = mWnd.Document
                Doc.Save(Doc.FullName)
                Doc = Nothing
            End If
        End If
    End Sub

    Public Function LineCount() As Integer
        Dim iRet As Integer = 0
        If mTextDoc IsNot Nothing Then
            Dim ep As EnvDTE.EditPoint = mTextDoc.StartPoint.CreateEditPoint
            ' The line number at the end of the document is the line count; 0 is returned when no
            ' TextDocument was obtained.
            ep.EndOfDocument()
            iRet = ep.Line
        End If
        Return iRet
    End Function

End Class
