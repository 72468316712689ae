Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports MultiLang

''' <summary>
''' The global translation database in SQL Server Compact mode (the SqlServerCe stand-in), on a file made
''' from GlobalDatabaseSchema.sql as the README says: saving a project's translations from the tool window,
''' finding them for a project of another solution, a database chosen while a project is open, a language's IDs,
''' a spreadsheet imported through the global Excel dialog.
''' </summary>
Public Class GlobalDatabaseTests
    Implements IDisposable

    ''' <summary>
    ''' A folder for each test holding the database file, the copied sample solutions and the
    ''' workbook; Dispose removes it.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "mlgdb" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mFile As String = Path.Combine(mDir, "Global.sdf")
    ''' <summary>
    ''' Type name and caption of every modal form that was closed automatically; tests check its
    ''' count to show whether any dialog appeared.
    ''' </summary>
    Private ReadOnly mDialogs As New List(Of String)
    ''' <summary>
    ''' WithEvents wires mDialogTimer_Tick. A Windows Forms timer ticks on the UI thread while
    ''' messages are pumped, as during a modal dialog's loop, so it can close dialogs that would
    ''' otherwise block the test.
    ''' </summary>
    Private WithEvents mDialogTimer As New Timer With {.Interval = 300}

    Public Sub New()
        Directory.CreateDirectory(mDir)
        ' The database file is made before the settings point at it, so a tool window opened later
        ' in the test finds it.
        MakeDatabase(mFile)
        ' A new settings object replaces any earlier one; the translators, the always-scan of the
        ' global database and the reselect dialog are switched off, and the SQL Compact mode is
        ' set on the test's file.
        modGlobal.AddInSettings = New clsAddInSettings(12)
        With modGlobal.AddInSettings
            .ShowReselecedDialog = False
            .UseMicrosoftTranslator = False
            .UseGoogleTranslator = False
            .GlobalDBAlwaysScan = False
            .DefaultProjectStorage = enumProjectStorage.SingleXML
            .GlobalDBConnectionMode = clsAddInSettings.enumGbdConnectionMode.SQLServerCompact
            .GlobalDBSQLCompactFileName = mFile
        End With
        ' A dialog would wait for a user: it is noted and closed.
        mDialogTimer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mDialogTimer.Dispose()
        ' gdb is a shared global. Closing it and setting it to Nothing releases the file before
        ' its folder is deleted and leaves no open database for the next test.
        If modGlobal.gdb IsNot Nothing Then modGlobal.gdb.Close()
        modGlobal.gdb = Nothing
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>A new global database file: sqlite3 FileName &lt; GlobalDatabaseSchema.sql.</summary>
    Friend Shared Sub MakeDatabase(ByVal FileName As String)
        ' The SQLite library creates the file on Open if it does not exist; the whole schema
        ' script then runs as one command.
        Using Connection As New SqliteConnection("Data Source=" & FileName)
            Connection.Open()
            Using Command As New SqliteCommand(File.ReadAllText(Path.Combine(RepositoryFolder(), "002_MultiLang", "src", "GlobalDatabaseSchema.sql")), Connection)
                Command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function RepositoryFolder() As String
        Dim Folder As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the folder of the test binaries until one holds the sample solution; if
        ' none does, the loop passes the root and Path.Combine fails on Nothing.
        Do Until Directory.Exists(Path.Combine(Folder, "stubs", "VisualStudioHost", "Sample"))
            Folder = Path.GetDirectoryName(Folder)
        Loop
        Return Folder
    End Function

    ''' <summary>
    ''' Recursive copy. File.Copy is called without overwrite, so a target folder that already holds
    ''' the same file makes it throw; every OpenSample call in a test needs a new name.
    ''' </summary>
    Private Shared Sub CopyFolder(ByVal Source As String, ByVal Target As String)
        Directory.CreateDirectory(Target)
        For Each F As String In Directory.GetFiles(Source)
            File.Copy(F, Path.Combine(Target, Path.GetFileName(F)))
        Next
        For Each D As String In Directory.GetDirectories(Source)
            CopyFolder(D, Path.Combine(Target, Path.GetFileName(D)))
        Next
    End Sub

    Private Sub mDialogTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mDialogTimer.Tick
        ' ToList takes the open forms before any is closed, because closing changes
        ' Application.OpenForms. Only modal forms are closed, so the modeless frame of the tool
        ' window stays open.
        For Each F As Form In Application.OpenForms.Cast(Of Form)().Where(Function(X) X.Modal).ToList()
            mDialogs.Add(F.GetType().Name & ": " & F.Text)
            F.Close()
        Next
    End Sub

    ''' <summary>
    ''' A copy of the sample solution in the started tool window (which opens the global database), with
    ''' WinFormsSample chosen: original language English, German added.
    ''' </summary>
    Private Function OpenSample(ByVal Name As String) As ctlToolWindow
        ' Each call copies the sample afresh under its own name, so "A" and "B" are two separate
        ' solutions with separate project stores.
        CopyFolder(Path.Combine(RepositoryFolder(), "stubs", "VisualStudioHost", "Sample"), Path.Combine(mDir, Name))
        Dim Dte As New VisualStudioHost.DteRoot(Path.Combine(mDir, Name, "Sample.sln"))
        ' Both DTE globals point at the same host object.
        modGlobal.oDte = Dte
        modGlobal.oDte2 = Dte
        Dim Window As New ctlToolWindow With {.Dock = DockStyle.Fill}
        Dim Frame As New Form With {.Size = New Drawing.Size(900, 600)}
        Frame.Controls.Add(Window)
        ' The window sits in a shown form before InitAddInWindow runs; tests later close it with
        ' TermAddInWindow and dispose the form found by FindForm.
        Frame.Show()
        Window.InitAddInWindow()
        ' Single throws unless exactly one listed project has this name.
        Dim Project As clsProject = Window.cboProjects.Items.OfType(Of clsProject)().Single(Function(p) p.ProjectName = "WinFormsSample")
        Project.ChangeOriginalLanguage("en-US")
        Project.ScanInitializeComponents = True
        Window.cboProjects.SelectedItem = Project
        ' German is added to the project's translation store, giving the project a target language
        ' besides English.
        Project.Languages.AddToPdb(New MyCultureInfo(CultureInfo.GetCultureInfo("de-DE")), Project.TranslationStore)
        Return Window
    End Function

    ''' <summary>Opens the Tools menu (which picks the current project) and clicks one of its items.</summary>
    Private Shared Sub ClickToolsItem(ByVal Window As ctlToolWindow, ByVal ItemName As String)
        ' The private handler is invoked through reflection, as opening the menu would do, before
        ' the item's Enabled state is checked.
        GetType(ctlToolWindow).GetMethod("tsbToolsMenu_DropDownOpening", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Window, {Nothing, EventArgs.Empty})
        ' A WithEvents field named X is held in a private field "_X", which is why the name gets a
        ' leading underscore here.
        Dim Item As ToolStripMenuItem = DirectCast(GetType(ctlToolWindow).GetField("_" & ItemName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Window), ToolStripMenuItem)
        Assert.True(Item.Enabled, ItemName)
        Item.PerformClick()
    End Sub

    Private Shared Function StringIdOf(ByVal Project As clsProject, ByVal Text As String) As Integer
        Dim Rows As New List(Of clsLanguageGridRow)
        ' Gathers the translatable rows under the project's control nodes; First throws if no row
        ' has the given original text.
        modNewGridsUtil.GetTranslatableNodes(Project.RootNodeControls.Nodes, Rows)
        Return Rows.First(Function(r) r.OriginalText = Text).StringId
    End Function

    Private Function OpenDatabase() As IGlobalDatabase
        ' Always the SQL Compact implementation, opened on the test's own file.
        Dim Db As IGlobalDatabase = New GdbSqlCompact
        Db.Open(MakeSQLCompactConnectionString(mFile))
        Return Db
    End Function

    <Fact>
    Public Sub SavedTranslationsAreFoundForAProjectOfAnotherSolution()
        Dim Window As ctlToolWindow = OpenSample("A")
        ' Assert.Single checks that exactly one project is active and returns it.
        Dim Project As clsProject = Assert.Single(modGlobal.ActiveProjects)
        ' The German text is stored as edited, so saving the project has a translation to write
        ' besides the English original.
        Project.StoreText(StringIdOf(Project, "Say hello"), Project.Languages.GetByIetfTag("de-DE"), "Sag hallo", ITranslation.enumTranslationStatus.tsEdited)
        ClickToolsItem(Window, "tsmiSaveAllToGdbCurrentProject")
        ' Number of rows GeneralTexts_Fill loads after the first save; a second save must leave
        ' this count unchanged.
        Dim Texts As Integer = modGlobal.gdb.GeneralTexts_Fill()
        ' Saving again finds every text already there.
        ClickToolsItem(Window, "tsmiSaveAllToGdbCurrentProject")
        Assert.Equal(Texts, modGlobal.gdb.GeneralTexts_Fill())
        ' The first window is closed before solution B opens, so ActiveProjects then holds only
        ' B's project.
        Window.TermAddInWindow()
        Window.FindForm().Dispose()

        Window = OpenSample("B")
        Project = Assert.Single(modGlobal.ActiveProjects)
        ClickToolsItem(Window, "tsmiLookInGdbCurrentProject")
        ' B's string ID is looked up by the same original text, because the IDs of two solutions
        ' need not match.
        Dim Found As ITranslation = Project.TranslationStore.TranslationForIDAndLang(StringIdOf(Project, "Say hello"), "de-DE")
        Assert.Equal("Sag hallo", Found.Text)
        ' The status shows the text came from the global database, not from an edit in B.
        Assert.Equal(ITranslation.enumTranslationStatus.tsGlobalDatabase, Found.Status)
        Window.TermAddInWindow()
        Window.FindForm().Dispose()
        ' Neither the saves nor the lookup showed a modal dialog.
        Assert.Empty(mDialogs)
    End Sub

    <Fact>
    Public Sub DatabaseChosenInTheSettingsWhileAProjectIsOpenTakesSaveAll()
        ' No database at start (its message is closed); the project opens without one.
        modGlobal.AddInSettings.GlobalDBSQLCompactFileName = ""
        Dim Window As ctlToolWindow = OpenSample("A")
        Assert.Null(modGlobal.gdb)
        Dim Project As clsProject = Assert.Single(modGlobal.ActiveProjects)
        Dim German As MyCultureInfo = Project.Languages.GetByIetfTag("de-DE")
        Project.StoreText(StringIdOf(Project, "Say hello"), German, "Sag hallo", ITranslation.enumTranslationStatus.tsEdited)

        ' Settings: the new file, OK (tsbProperties_Click applies it).
        modGlobal.AddInSettings.GlobalDBSQLCompactFileName = mFile
        ' The private method that applies the settings is invoked through reflection; it opens the
        ' file now named in the settings while the project stays open.
        GetType(ctlToolWindow).GetMethod("InitAccordingToSetupOptions", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Window, Nothing)
        ClickToolsItem(Window, "tsmiSaveAllToGdbCurrentProject")
        ' Exactly one text row with German's neutral ID and this text shows that save all wrote
        ' into the database opened afterwards.
        Assert.Equal(1, modGlobal.gdb.GeneralTexts_FillByNeutralIDAndText(German.GdbNeutralId, "Sag hallo"))
        Window.TermAddInWindow()
        Window.FindForm().Dispose()
        Assert.Single(mDialogs)
    End Sub

    <Fact>
    Public Sub AddedLanguageKeepsItsIdsInTheFile()
        ' The database is closed and opened again so the row is read back from the file.
        modGlobal.gdb = OpenDatabase()
        Dim Austrian As New MyCultureInfo(CultureInfo.GetCultureInfo("de-AT"))
        Austrian.AddToGdb()
        modGlobal.gdb.Close()

        modGlobal.gdb = OpenDatabase()
        Dim Row As IGdbLanguagesRow = modGlobal.gdb.Languages.FindByIetfTag("de-AT")
        Assert.Equal(Austrian.GdbLanguageId, Row.LanguageID)
        ' The neutral ID is the LCID of the neutral culture, de for de-AT.
        Assert.Equal(CultureInfo.GetCultureInfo("de").LCID, Row.NeutralID)
        ' Added again, it is found, not doubled.
        Dim Again As New MyCultureInfo(CultureInfo.GetCultureInfo("de-AT"))
        ' A second culture object for the same tag must take the ID of the existing row.
        Again.AddToGdb()
        Assert.Equal(Row.LanguageID, Again.GdbLanguageId)
        ' Languages_Fill returns one row: de-AT is in the table once.
        Assert.Equal(1, modGlobal.gdb.Languages_Fill())
    End Sub

    ''' <summary>A language of the database, added as the add-in adds one.</summary>
    Private Shared Function GdbLanguage(ByVal IetfTag As String) As IGdbLanguagesRow
        Dim Language As New MyCultureInfo(CultureInfo.GetCultureInfo(IetfTag))
        Language.AddToGdb()
        Return modGlobal.gdb.Languages.FindByIetfTag(IetfTag)
    End Function

    <Fact>
    Public Sub TextWhoseAcceleratorAloneMovedIsSaved()
        modGlobal.gdb = OpenDatabase()
        Dim English As IGdbLanguagesRow = GdbLanguage("en-US")
        ' Both IDs start at -1; the second SaveString call gets whatever the first left in them,
        ' so the test expects the edit to change the same string.
        Dim StringID As Integer = -1
        Dim TextID As Integer = -1
        modGlobal.gdb.SaveString(StringID, TextID, English, "&Open")
        ' The global database window: the cell edited to "O&pen", saved and read back.
        modGlobal.gdb.SaveString(StringID, TextID, English, "O&pen")
        ' One text row for the string: moving the accelerator replaced the text instead of adding
        ' a second one.
        Assert.Equal(1, modGlobal.gdb.GeneralTexts_FillByStringID(StringID))
        Assert.Equal("O&pen", modGlobal.gdb.GeneralTexts(0).TextWithAccelerator)
    End Sub

    <Fact>
    Public Sub WordTwiceInATextGivesOneTranslationMemoryEntry()
        modGlobal.gdb = OpenDatabase()
        Dim English As IGdbLanguagesRow = GdbLanguage("en-US")
        Dim German As IGdbLanguagesRow = GdbLanguage("de-DE")
        Dim StringID As Integer = -1
        Dim TextID As Integer = -1
        modGlobal.gdb.SaveString(StringID, TextID, English, "Open the file, then close the file.")
        ' TextID goes back to -1 so the German text is saved as a new text under the same string
        ' ID.
        TextID = -1
        modGlobal.gdb.SaveString(StringID, TextID, German, "Die Datei öffnen, dann schließen.")

        ' "file" occurs twice in the English text, yet one word row is found.
        Assert.Equal(1, modGlobal.gdb.Words_FillByNeutralIdAndWordList(English.NeutralID, New Wintellect.PowerCollections.Set(Of String)({"file"})))
        Dim WordIDs As New Wintellect.PowerCollections.Set(Of Integer)({modGlobal.gdb.Words(0).WordID})
        ' One translation memory entry links that English word to the German text.
        Assert.Equal(1, modGlobal.gdb.TranslationMemory_FillByNeutralIDsAndWordList(English.NeutralID, German.NeutralID, WordIDs))
        Assert.Equal("Die Datei öffnen, dann schließen.", modGlobal.gdb.TranslationMemory(0).TargetText)
    End Sub

    <Fact>
    Public Sub SpreadsheetImportTakesTheChosenSheetAndSelectedLanguagesOnly()
        modGlobal.gdb = OpenDatabase()
        ' The chosen sheet holds English keys in column 1 and German texts; another sheet comes first.
        Dim Workbook As String = Path.Combine(mDir, "Global.xls")
        ' Late-bound automation; the test needs Excel installed.
        Dim Excel As Object = CreateObject("Excel.Application")
        Dim Book As Object = Excel.Workbooks.Add()
        ' The first sheet of the new book is the one named "Global Translations"; Worksheets.Add
        ' inserts the "Other" sheet before the active sheet, so it comes first in the book.
        Dim Sheet As Object = Book.Worksheets(1)
        Sheet.Name = "Global Translations"
        Sheet.Cells(1, 1).Value = "en-US"
        Sheet.Cells(1, 2).Value = "de-DE"
        Sheet.Cells(2, 1).Value = "Hello"
        Sheet.Cells(2, 2).Value = "Hallo"
        Dim Other As Object = Book.Worksheets.Add()
        Other.Name = "Other"
        Other.Cells(1, 1).Value = "fr-FR"
        Other.Cells(1, 2).Value = "de-DE"
        Other.Cells(2, 1).Value = "Bonjour"
        Other.Cells(2, 2).Value = "Guten Tag"
        Book.SaveAs(Workbook)
        Excel.Quit()
        ' The wizard: import, the file, its default sheet, German only (all start selected), Start, Finish.
        mDialogTimer.Stop()
        Dim Driven As Boolean = False
        Dim Closer As New Timer With {.Interval = 300}
        AddHandler Closer.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.Cast(Of Form)().Where(Function(X) X.Modal).ToList()
                                        Dim Dialog As frmGlobalExcel = TryCast(F, frmGlobalExcel)
                                        If Dialog Is Nothing Then
                                            mDialogs.Add(F.GetType().Name & ": " & F.Text)
                                            F.Close()
                                        ElseIf Not Driven Then
                                            Driven = True
                                            ' BeginInvoke runs the steps on the UI thread after
                                            ' the tick handler has returned.
                                            Dialog.BeginInvoke(Sub()
                                                                   Dialog.optImport.Checked = True
                                                                   Dialog.btNext.PerformClick()
                                                                   Dialog.txtFilename.Text = Workbook
                                                                   Dialog.btNext.PerformClick()
                                                                   ' Two more Next clicks pass the file page and accept
                                                                   ' the default sheet.
                                                                   Dialog.btNext.PerformClick()
                                                                   For Each Row As DataGridViewRow In Dialog.dgvLanguages.Rows
                                                                       ' Only the row whose IetfTag is de-DE stays
                                                                       ' selected; every other language is unchecked.
                                                                       Row.Cells(Dialog.Selected.Index).Value = (DirectCast(Row.DataBoundItem, clsImportLangListItem).IetfTag = "de-DE")
                                                                   Next
                                                                   Dialog.btNext.PerformClick()
                                                                   Dialog.btStart.PerformClick()
                                                                   Dialog.btFinish.PerformClick()
                                                               End Sub)
                                        End If
                                    Next
                                End Sub
        Closer.Start()
        Dim LanguageAdded As Boolean
        Using Dialog As New frmGlobalExcel
            ' ShowExcelDialog runs modally; Closer ticks inside its message loop.
            Assert.Equal(DialogResult.OK, Dialog.ShowExcelDialog(False, Nothing, LanguageAdded))
        End Using
        Closer.Dispose()

        Assert.Empty(mDialogs)
        Dim German As IGdbLanguagesRow = modGlobal.gdb.Languages.FindByIetfTag("de-DE")
        Assert.Equal(1, modGlobal.gdb.GeneralTexts_FillByLanguageIDAndText(German.LanguageID, "Hallo"))
        ' "Guten Tag" is only on the other sheet, so it must not be imported.
        Assert.Equal(0, modGlobal.gdb.GeneralTexts_FillByLanguageIDAndText(German.LanguageID, "Guten Tag"))
        ' The keys in column 1 are read, not imported.
        Assert.Equal(0, modGlobal.gdb.GeneralTexts_FillByLanguageIDAndText(modGlobal.gdb.Languages.FindByIetfTag("en-US").LanguageID, "Hello"))
    End Sub

End Class
