Imports System.IO
Imports System.Text
Imports Microsoft.VisualStudio.Shell.Interop

''' <summary>
''' The add-in's global state (set by Connect and the tool window) and the helpers used across its
''' classes.
''' </summary>
Module modGlobal

#Region "Global state"

    Friend oDte As EnvDTE.DTE
    Friend oDte2 As EnvDTE80.DTE2
    Friend AddInToolWindow As EnvDTE.Window
    Friend controlToolWindow As ctlToolWindow
    Friend oOutputPane As EnvDTE.OutputWindowPane

    Friend LogFile As StreamWriter
    Friend LogName As String
    Friend VersionString As String

    Friend AddInSettings As clsAddInSettings
    Friend gdb As IGlobalDatabase

    Friend ActiveProjects As New List(Of clsProject)
    Friend ActiveLanguages As New MyCultureInfoCollection
    Friend SolutionLevelTS As ITranslationStore

    ''' <summary>
    ''' The tool window's three grids, for code outside the window.
    ''' </summary>
    Friend tgvControlsGlobal As TreeGridViewVirtual.TreeGridView
    Friend tgvSourceGlobal As TreeGridViewVirtual.TreeGridView
    Friend tgvResourcesGlobal As TreeGridViewVirtual.TreeGridView
    Friend spProgressGlobal As SmoothProgress

    Friend MTStatus As enumMtStatus = enumMtStatus.mtNotInitialised
    Friend GTStatus As enumMtStatus = enumMtStatus.mtNotInitialised
    ''' <summary>Language tags the Microsoft translator supports.</summary>
    Friend MTIetfTags As IEnumerable(Of String)
    ''' <summary>Languages the Google translator supports.</summary>
    Friend GTLanguages As IEnumerable(Of Google.Apis.Translate.v2.Data.LanguagesResource)
    Friend MTAccess As AdmAuthentication

    ''' <summary>
    ''' The choices of the copy dialog (frmCopy) and what a copy applies to; they persist between
    ''' showings. Scope1 picks the rows, Scope2 the grid.
    ''' </summary>
    Friend Structure typeCopyInfo
        Dim MLProject As clsProject
        Dim ComponentName As String
        Dim StringID As Integer
        Dim CurrentNode As clsLanguageGridRow
        Dim CurrentIndex As Integer
        Dim CurrentTab As enumTabNumbers
        Dim Scope1 As enumCopyScope
        Dim Scope2 As enumSearchMode
        Dim SourceSelect As enumCopySelect
        Dim DestSelect As enumCopySelect
        Dim SourceLang As MyCultureInfo
        Dim DestLang As MyCultureInfo
    End Structure
    Friend CopyInfo As typeCopyInfo

    ''' <summary>
    ''' The search dialog's (frmSearch) settings and history, used by Search Next/Previous.
    ''' </summary>
    Friend Structure typeSearchInfo
        Dim SearchText As String
        Dim SearchLangIetfTag As String
        Dim SearchHistory As ArrayList
        Dim Forwards As Boolean
        Dim Valid As Boolean
        Dim CaseSensitive As Boolean
        Dim MatchFullString As Boolean
        Dim IgnoreAndSigns As Boolean
        Dim SearchHidden As Boolean
        Dim SearchMode As enumSearchMode
        Dim LanguageMode As enumSearchLanguages
    End Structure
    Friend SearchInfo As typeSearchInfo

    ''' <summary>
    ''' Whether the answer of the multiple-usage dialog applies to all further texts of an
    ''' operation.
    ''' </summary>
    Friend Structure typeMultiUseInfo
        Dim ApplyToAll As Boolean
    End Structure
    Friend MultiUseInfo As typeMultiUseInfo

#End Region

#Region "Log"

    ''' <summary>
    ''' Writes a line to the log file, and to the output pane when debug messages are on. With
    ''' arguments, Format is a String.Format pattern; without, it is written as it is.
    ''' </summary>
    Friend Sub Log(ByVal Format As String, ByVal ParamArray Args() As Object)
        Dim Text As String = Format
        If Args IsNot Nothing AndAlso Args.Length > 0 Then Text = String.Format(Format, Args)
        If LogFile IsNot Nothing Then LogFile.WriteLine(Text)
        If oOutputPane IsNot Nothing AndAlso AddInSettings IsNot Nothing AndAlso AddInSettings.ShowDebugMessages Then
            oOutputPane.OutputString(Text & vbCrLf)
        End If
    End Sub

    Friend Sub LogHorizontalLine()
        Log(New String("-"c, 80))
    End Sub

    ''' <summary>
    ''' Like Log, but the message always reaches the output pane.
    ''' </summary>
    Friend Sub AddError(ByVal Format As String, ByVal ParamArray Args() As Object)
        Dim Text As String = Format
        If Args IsNot Nothing AndAlso Args.Length > 0 Then Text = String.Format(Format, Args)
        If LogFile IsNot Nothing Then LogFile.WriteLine(Text)
        If oOutputPane IsNot Nothing Then oOutputPane.OutputString(Text & vbCrLf)
    End Sub

#End Region

#Region "Project items and files"

    Private Const WebSiteProjectKind As String = "{E24C65DC-7377-472B-9ABA-BC803B73C61A}"

    ''' <summary>
    ''' The project of the item, or Nothing for an item outside any project (for example a file
    ''' opened on its own).
    ''' </summary>
    Friend Function ContainingProjectOrNothing(ByVal Pit As EnvDTE.ProjectItem) As EnvDTE.Project
        If Pit Is Nothing Then Return Nothing
        Try
            Return Pit.ContainingProject
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Kind GUID (upper case, in braces) of the item's project.
    ''' </summary>
    Friend Function ProjectKind(ByVal Pit As EnvDTE.ProjectItem) As String
        Return Pit.ContainingProject.Kind.ToUpperInvariant()
    End Function

    ''' <summary>
    ''' True for an item of a web site project (not a web application project).
    ''' </summary>
    Friend Function InWebProject(ByVal Pit As EnvDTE.ProjectItem) As Boolean
        Dim Prj As EnvDTE.Project = ContainingProjectOrNothing(Pit)
        Return Prj IsNot Nothing AndAlso String.Compare(Prj.Kind, WebSiteProjectKind, True) = 0
    End Function

    ''' <summary>
    ''' Extension of the item's name in lower case, with its dot (".vb"); "" when it has none.
    ''' </summary>
    Friend Function DotExtension(ByVal Pit As EnvDTE.ProjectItem) As String
        Return Path.GetExtension(Pit.Name).ToLowerInvariant()
    End Function

    Friend Function ProjectItemNameContains(ByVal Pit As EnvDTE.ProjectItem, ByVal Part As String) As Boolean
        Return Pit.Name.IndexOf(Part, StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' The .resx file of a form, control or page: beside the file (Form1.vb - Form1.resx), or for
    ''' ASP.NET pages in App_LocalResources (Default.aspx - App_LocalResources\Default.aspx.resx).
    ''' </summary>
    Friend Function FullPathOfResXFileForProjectItem(ByVal Pit As EnvDTE.ProjectItem, ByVal LocalResources As Boolean) As String
        Dim FullPath As String = Pit.FileNames(0)
        If LocalResources Then
            Return Path.Combine(Path.Combine(Path.GetDirectoryName(FullPath), "App_LocalResources"), Path.GetFileName(FullPath) & ".resx")
        End If
        Return Path.ChangeExtension(FullPath, ".resx")
    End Function

    Friend Function PathCombineAndFileExists(ByVal Directory As String, ByVal FileName As String, ByRef FullPath As String) As Boolean
        FullPath = Path.Combine(Directory.Trim().Trim(""""c), FileName)
        Return File.Exists(FullPath)
    End Function

    ''' <summary>
    ''' Checks the file out of source control when it is under source control and not checked out.
    ''' </summary>
    Friend Sub CheckOutFile(ByVal FileName As String)
        Dim Scc As EnvDTE.SourceControl = oDte.SourceControl
        If Scc IsNot Nothing AndAlso Scc.IsItemUnderSCC(FileName) AndAlso Not Scc.IsItemCheckedOut(FileName) Then
            Log("Checking out {0}", FileName)
            Scc.CheckOutItem(FileName)
        End If
    End Sub

    Friend Sub CheckOutProjectItem(ByVal Pit As EnvDTE.ProjectItem)
        For i As Short = 1 To Pit.FileCount
            CheckOutFile(Pit.FileNames(i))
        Next
    End Sub

    ''' <summary>
    ''' Checks out the item and the items nested under it (designer file, .resx).
    ''' </summary>
    Friend Sub CheckOutAllProjectItemFiles(ByVal Pit As EnvDTE.ProjectItem)
        CheckOutProjectItem(Pit)
        If Pit.ProjectItems IsNot Nothing Then
            For Each Child As EnvDTE.ProjectItem In Pit.ProjectItems
                CheckOutAllProjectItemFiles(Child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the file is read-only and stays so: the user is asked whether to make it
    ''' writable. A file that does not exist yet is not read-only.
    ''' </summary>
    Friend Function CheckReadOnly(ByVal FileName As String) As Boolean
        If Not File.Exists(FileName) Then Return False
        If (File.GetAttributes(FileName) And FileAttributes.ReadOnly) = 0 Then Return False
        If clsMessage.ShowMessage(String.Format(ml_string(2193, "The file {0} is read-only.{1}Do you want to make it writable?"), FileName, vbCrLf), _
                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            File.SetAttributes(FileName, File.GetAttributes(FileName) And Not FileAttributes.ReadOnly)
            Return False
        End If
        Log("File {0} is read-only", FileName)
        Return True
    End Function

    ''' <summary>
    ''' Checks the file out and returns True when it is still read-only (then it must not be
    ''' written).
    ''' </summary>
    Friend Function CheckOutAndCheckReadOnly(ByVal FileName As String) As Boolean
        CheckOutFile(FileName)
        Return CheckReadOnly(FileName)
    End Function

    ''' <summary>
    ''' Moves the file to a backup beside it (File.ext.bak, or .bak1, .bak2 ... when taken) and
    ''' returns that name in BackupPath. A missing file needs no backup: BackupPath then names no
    ''' file and the result is still True. False when the file could not be moved.
    ''' </summary>
    Friend Function RenameFileToBackup(ByVal FilePath As String, ByRef BackupPath As String) As Boolean
        BackupPath = FilePath & ".bak"
        Dim Number As Integer = 0
        Do While File.Exists(BackupPath)
            Number += 1
            BackupPath = FilePath & ".bak" & Number
        Loop
        If Not File.Exists(FilePath) Then Return True
        Try
            File.Move(FilePath, BackupPath)
            Return True
        Catch ex As Exception
            Log("Exception {0} renaming {1} to {2}", ex.GetType().ToString(), FilePath, BackupPath)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves the file's unsaved changes when it is open in the development environment, so the
    ''' file on disk is current.
    ''' </summary>
    Friend Sub SaveFileIfOpen(ByVal FilePath As String)
        If IsRunningDocument(FilePath) Then SaveDocument(FilePath)
    End Sub

    ''' <summary>
    ''' Closes the document's window frames (when open), with the __FRAMECLOSE options.
    ''' </summary>
    Friend Sub CloseDocument(ByVal FullPath As String, ByVal Options As __FRAMECLOSE)
        Try
            If oServiceProv Is Nothing Then
                oServiceProv = TryCast(oDte, Microsoft.VisualStudio.OLE.Interop.IServiceProvider)
            End If
            If oServiceProv IsNot Nothing Then
                Dim sp As New Microsoft.VisualStudio.Shell.ServiceProvider(oServiceProv)
                Dim Hierarchy As IVsUIHierarchy = Nothing
                Dim ItemID As UInteger
                Dim Frame As IVsWindowFrame = Nothing
                If Microsoft.VisualStudio.Shell.VsShellUtilities.IsDocumentOpen(sp, FullPath, Guid.Empty, Hierarchy, ItemID, Frame) Then
                    Frame.CloseFrame(CUInt(Options))
                End If
            End If
        Catch ex As Exception
            Log("Exception {0} closing {1}", ex.GetType().ToString(), FullPath)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the hidden document windows the scans opened (Pit.Open makes hidden windows),
    ''' saving their changes as the scans do. Windows the user sees stay open.
    ''' </summary>
    Friend Sub CloseNonVisibleWindows()
        Dim Hidden As New List(Of EnvDTE.Window)
        For Each Wnd As EnvDTE.Window In oDte.Windows
            If Not Wnd.Visible AndAlso Wnd.Document IsNot Nothing Then Hidden.Add(Wnd)
        Next
        For Each Wnd As EnvDTE.Window In Hidden
            Try
                Log("Closing hidden window {0}", Wnd.Caption)
                Wnd.Close(EnvDTE.vsSaveChanges.vsSaveChangesYes)
            Catch ex As Exception
                Log("Exception {0} closing hidden window", ex.GetType().ToString())
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Encoding of a text file from its byte order mark; UTF-8 without one.
    ''' </summary>
    Friend Function GetEncoding(ByVal FileName As String) As Encoding
        Dim Bom(3) As Byte
        Dim Count As Integer
        Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Count = fs.Read(Bom, 0, 4)
        End Using
        If Count >= 3 AndAlso Bom(0) = &HEF AndAlso Bom(1) = &HBB AndAlso Bom(2) = &HBF Then Return New UTF8Encoding(True)
        If Count >= 2 AndAlso Bom(0) = &HFF AndAlso Bom(1) = &HFE Then Return Encoding.Unicode
        If Count >= 2 AndAlso Bom(0) = &HFE AndAlso Bom(1) = &HFF Then Return Encoding.BigEndianUnicode
        Return New UTF8Encoding(False)
    End Function

    Friend ReadOnly LocalizableAttributeType As Type = GetType(System.ComponentModel.LocalizableAttribute)

#End Region

#Region "Strings"

    Friend Function HasContent(ByVal Text As String) As Boolean
        Return Not String.IsNullOrEmpty(Text)
    End Function

    Friend Function IsNullOrEmpty(ByVal Text As String) As Boolean
        Return String.IsNullOrEmpty(Text)
    End Function

    Friend Function MatchesNoCase(ByVal Text1 As String, ByVal Text2 As String) As Boolean
        Return String.Compare(Text1, Text2, StringComparison.OrdinalIgnoreCase) = 0
    End Function

    ''' <summary>
    ''' The string resource of that name, or Nothing when the set has none (or it is no string).
    ''' </summary>
    Friend Function GetStringFromResourceSet(ByVal ResSet As System.Resources.ResourceSet, ByVal Name As String) As String
        Return TryCast(ResSet.GetObject(Name), String)
    End Function

#End Region

#Region "Node types"

    Friend Function IsEnabled(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntEnabledBit) <> 0
    End Function

    Friend Function IsNotEnabled(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntEnabledBit) = 0
    End Function

    Friend Function IsTranslatable(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntTranslatableBit) <> 0
    End Function

    Friend Function IsNotTranslatable(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntTranslatableBit) = 0
    End Function

    ''' <summary>
    ''' A translatable row whose text is not selected for localization.
    ''' </summary>
    Friend Function IsTranslatableDisabled(ByVal nt As enumNodeType) As Boolean
        Return IsTranslatable(nt) AndAlso Not IsEnabled(nt)
    End Function

    Friend Function IsRequired(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntRequiredBit) <> 0
    End Function

    Friend Function IsControls(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntControlsGroup) <> 0
    End Function

    ''' <summary>
    ''' Rows of the source code grid, including strings of ASP.NET script blocks, attribute
    ''' parameters and named resources.
    ''' </summary>
    Friend Function IsSourceCode(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntSourceCodeGroup) <> 0
    End Function

    ''' <summary>
    ''' Rows of ASP.NET page markup (their AssociatedObject is an HtmlStringInfo); script strings
    ''' are not among them (see IsAspScript).
    ''' </summary>
    Friend Function IsAsp(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntAspGroup) <> 0
    End Function

    ''' <summary>
    ''' Strings of ASP.NET script blocks (their AssociatedObject is a SubStringInfo).
    ''' </summary>
    Friend Function IsAspScript(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntAspScriptBit) <> 0
    End Function

    Friend Function IsAttributes(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntAttributeBit) <> 0
    End Function

    Friend Function IsAdditionalResources(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntAdditionalResourcesGroup) <> 0
    End Function

    Friend Function IsNamedResourceEnabled(ByVal nt As enumNodeType) As Boolean
        Return (nt And enumNodeType.ntNamedResourceBit) <> 0 AndAlso IsEnabled(nt)
    End Function

    Friend Sub SetEnabled(ByRef nt As enumNodeType)
        If IsTranslatable(nt) Then nt = nt Or enumNodeType.ntEnabledBit
    End Sub

    Friend Sub ClearEnabled(ByRef nt As enumNodeType)
        nt = nt And Not enumNodeType.ntEnabledBit
    End Sub

#End Region

#Region "Grids"

    ''' <summary>
    ''' The tree node shown in that row of a tree grid; Nothing for another grid or no row.
    ''' </summary>
    Friend Function GetVirtualNode(ByVal Grid As DataGridView, ByVal RowIndex As Integer) As TreeGridViewVirtual.TreeGridNode
        Dim tgv As TreeGridViewVirtual.TreeGridView = TryCast(Grid, TreeGridViewVirtual.TreeGridView)
        If tgv Is Nothing OrElse RowIndex < 0 Then Return Nothing
        Return tgv.GetNodeForVirtualIndex(RowIndex)
    End Function

#End Region

#Region "Export"

    ''' <summary>
    ''' The string IDs of the project's enabled rows in all three grids, each once, ascending.
    ''' </summary>
    Friend Function ListOfUsedIDs(ByVal MLProject As clsProject) As List(Of Integer)
        Dim IDs As New SortedDictionary(Of Integer, Boolean)
        For Each Node As clsLanguageGridRow In GetEnabledNodesForProjectAllGrids(MLProject)
            If Node.StringId <> -1 Then IDs(Node.StringId) = True
        Next
        Return New List(Of Integer)(IDs.Keys)
    End Function

    ''' <summary>
    ''' The IDs of which at least one of the languages has a text whose status is selected for
    ''' export in the settings (ExcelExportStatus*; a missing text counts as "Missing").
    ''' </summary>
    Friend Function ListOfUntranslatedIds(ByVal TransStore As ITranslationStore, ByVal IDs As List(Of Integer), ByVal IetfTags As List(Of String)) As List(Of Integer)
        Dim Result As New List(Of Integer)
        For Each ID As Integer In IDs
            For Each IetfTag As String In IetfTags
                If StatusSelectedForExport(TransStore.TranslationForIDAndLang(ID, IetfTag)) Then
                    Result.Add(ID)
                    Exit For
                End If
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' As above, for every string ID of the store.
    ''' </summary>
    Friend Function ListOfUntranslatedIds(ByVal TransStore As ITranslationStore, ByVal IetfTags As List(Of String)) As List(Of Integer)
        Dim IDs As New List(Of Integer)
        For Each StringID As IStringID In TransStore.ProjectStringIDs
            IDs.Add(StringID.ID)
        Next
        Return ListOfUntranslatedIds(TransStore, IDs, IetfTags)
    End Function

    Private Function StatusSelectedForExport(ByVal Translation As ITranslation) As Boolean
        If Translation Is Nothing OrElse String.IsNullOrEmpty(Translation.Text) Then Return AddInSettings.ExcelExportStatusMissing
        Select Case Translation.Status
            Case ITranslation.enumTranslationStatus.tsOriginalText
                Return AddInSettings.ExcelExportStatusOriginal
            Case ITranslation.enumTranslationStatus.tsEdited
                Return AddInSettings.ExcelExportStatusEdited
            Case ITranslation.enumTranslationStatus.tsGlobalDatabase
                Return AddInSettings.ExcelExportStatusGlobalDB
            Case ITranslation.enumTranslationStatus.tsExcelImport
                Return AddInSettings.ExcelExportStatusExcelImp
            Case ITranslation.enumTranslationStatus.tsOnlineTranslation
                Return AddInSettings.ExcelExportStatusOnline
            Case ITranslation.enumTranslationStatus.tsImportedLocalization
                Return AddInSettings.ExcelExportStatusImported
            Case ITranslation.enumTranslationStatus.tsOutOfDate
                Return AddInSettings.ExcelExportStatusOutOfDate
            Case Else
                Return AddInSettings.ExcelExportStatusMissing
        End Select
    End Function

    ''' <summary>
    ''' Cell colour of a translation status in a spreadsheet, the same as in the status legend
    ''' (ctlStatusSelection).
    ''' </summary>
    Friend Function GetStatusColourExcel(ByVal Status As ITranslation.enumTranslationStatus) As Color
        Select Case Status
            Case ITranslation.enumTranslationStatus.tsOriginalText
                Return Color.LightBlue
            Case ITranslation.enumTranslationStatus.tsGlobalDatabase
                Return Color.Khaki
            Case ITranslation.enumTranslationStatus.tsOnlineTranslation
                Return Color.LightCoral
            Case ITranslation.enumTranslationStatus.tsExcelImport
                Return Color.PaleGreen
            Case Else
                Return Color.White
        End Select
    End Function

#End Region

#Region "Online translation"

    Friend Function OnlineTranslationStatusText(ByVal Status As enumMtStatus) As String
        Select Case Status
            Case enumMtStatus.mtAvailable
                Return ml_string(2194, "Available")
            Case enumMtStatus.mtDisabled
                Return ml_string(2195, "Disabled in the Add-In settings")
            Case enumMtStatus.mtNoConnection
                Return ml_string(2196, "No connection to the translation service")
            Case enumMtStatus.mtAccessDenied
                Return ml_string(2197, "Access to the translation service was denied")
            Case enumMtStatus.mtError
                Return ml_string(2198, "The translation service reported an error")
            Case Else
                Return ml_string(2199, "Not yet initialised")
        End Select
    End Function

    ''' <summary>
    ''' The Microsoft translator can translate from the project: it is enabled, available, and
    ''' supports the project's original language.
    ''' </summary>
    Friend Function MicrosoftTranslatorReallyAvailable(ByVal MLProject As clsProject) As Boolean
        Return AddInSettings.UseMicrosoftTranslator AndAlso MTStatus = enumMtStatus.mtAvailable _
            AndAlso MLProject IsNot Nothing AndAlso MLProject.OriginalLanguageDefined _
            AndAlso MLProject.OriginalLanguage.MicrosoftTranslatorSupport
    End Function

    Friend Function GoogleTranslatorReallyAvailable(ByVal MLProject As clsProject) As Boolean
        Return AddInSettings.UseGoogleTranslator AndAlso GTStatus = enumMtStatus.mtAvailable _
            AndAlso MLProject IsNot Nothing AndAlso MLProject.OriginalLanguageDefined _
            AndAlso MLProject.OriginalLanguage.GoogleTranslatorSupport
    End Function

#End Region

#Region "OLE conversions"

    ''' <summary>
    ''' Colours and pictures in the OLE form that the development environment and the spreadsheet
    ''' object model take.
    ''' </summary>
    Friend Class OLECvt

        Public Shared Function ToOleColor(ByVal Colour As Color) As Integer
            Return ColorTranslator.ToOle(Colour)
        End Function

        Public Shared Function Convert(ByVal Img As Image) As stdole.IPictureDisp
            Return New ImagePicture(Img)
        End Function

        Public Shared Function ToOLEPic(ByVal Img As Image) As stdole.StdPicture
            Return New ImagePicture(Img)
        End Function

        ''' <summary>
        ''' An OLE picture (PICTYPE_BITMAP) over a copy of the image, made without the Windows
        ''' OLE libraries.
        ''' </summary>
        Private Class ImagePicture
            Implements stdole.IPictureDisp, stdole.StdPicture

            Private Const HiMetricPerInch As Integer = 2540
            Private ReadOnly mBitmap As Bitmap
            Private mHBitmap As IntPtr = IntPtr.Zero

            Public Sub New(ByVal Img As Image)
                mBitmap = New Bitmap(Img)
            End Sub

            Public ReadOnly Property Handle() As Integer Implements stdole.IPictureDisp.Handle, stdole.Picture.Handle
                Get
                    If mHBitmap = IntPtr.Zero Then mHBitmap = mBitmap.GetHbitmap()
                    ' OLE_HANDLE is 32 bits wide.
                    Return BitConverter.ToInt32(BitConverter.GetBytes(mHBitmap.ToInt64()), 0)
                End Get
            End Property

            Public Property hPal() As Integer Implements stdole.IPictureDisp.hPal, stdole.Picture.hPal
                Get
                    Return 0
                End Get
                Set(ByVal value As Integer)
                End Set
            End Property

            Public ReadOnly Property Type() As Short Implements stdole.IPictureDisp.Type, stdole.Picture.Type
                Get
                    Return 1
                End Get
            End Property

            ''' <summary>
            ''' Pixels per inch; an image without a resolution (as copies are under Mono) counts
            ''' as 96.
            ''' </summary>
            Private ReadOnly Property Dpi() As Single
                Get
                    If mBitmap.HorizontalResolution > 0 Then Return mBitmap.HorizontalResolution
                    Return 96
                End Get
            End Property

            Public ReadOnly Property Width() As Integer Implements stdole.IPictureDisp.Width, stdole.Picture.Width
                Get
                    Return CInt(mBitmap.Width * HiMetricPerInch / Dpi)
                End Get
            End Property

            Public ReadOnly Property Height() As Integer Implements stdole.IPictureDisp.Height, stdole.Picture.Height
                Get
                    Return CInt(mBitmap.Height * HiMetricPerInch / Dpi)
                End Get
            End Property

            ''' <summary>
            ''' Draws the part (xSrc, ySrc, cxSrc, cySrc in HIMETRIC) into the rectangle (x, y, cx,
            ''' cy in pixels) of the device context.
            ''' </summary>
            Public Sub Render(ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, _
                              ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal cxSrc As Integer, ByVal cySrc As Integer, _
                              ByVal prcWBounds As IntPtr) Implements stdole.IPictureDisp.Render, stdole.Picture.Render
                Using g As Graphics = Graphics.FromHdc(New IntPtr(hdc))
                    g.DrawImage(mBitmap, New Rectangle(x, y, cx, cy), _
                                xSrc * Dpi / HiMetricPerInch, ySrc * Dpi / HiMetricPerInch, _
                                cxSrc * Dpi / HiMetricPerInch, cySrc * Dpi / HiMetricPerInch, GraphicsUnit.Pixel)
                End Using
            End Sub
        End Class

    End Class

#End Region

End Module
