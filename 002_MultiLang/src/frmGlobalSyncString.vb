' Shows one project string next to its entry in the global text database, one grid row per
' language, and lets the user choose a copy direction for each row before applying it. SyncSingle
' sets the shared fields (project, source grid row, original language, global string id), searches
' for a global match, builds the grid through InitFromProjectAndGlobal and AddSingleItem, and then
' shows the form modally. Each grid row holds its texts and a pending Action. The buttons, icon
' clicks (CycleAction) and the context menu change that Action, and cmdSynchronize carries it out.
' The grid runs in virtual mode, so CellValueNeeded reads every displayed value from the row
' objects. Fonts are cached per name and size and released when the form is disposed.
Option Strict On
Friend Class frmGlobalSyncString
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Project whose translation store and language list are read and written; set by SyncSingle
    ''' before any handler can run.
    ''' </summary>
    Dim mMLProject As clsProject
    ''' <summary>
    ''' Id of the matched global string, or -1 when there is none. It is also set by the
    ''' other-matches search, reset by New Translation, and created on the first global write in
    ''' cmdSynchronize.
    ''' </summary>
    Dim mGlobalStringId As Integer
    ''' <summary>
    ''' Language passed to every FindMatch call, in both the first search and the other-matches
    ''' search.
    ''' </summary>
    Dim mOriginalLangId As Integer
    ''' <summary>
    ''' Source row whose StringId selects the project texts, drives the global search and receives
    ''' texts copied to the project.
    ''' </summary>
    Dim mNode As clsLanguageGridRow
    ''' <summary>
    ''' Grid row under the last mouse-up; the context-menu command acts on this row, so it must be
    ''' updated before the menu opens.
    ''' </summary>
    Dim MouseClickRow As clsGlobalSyncGridRow = Nothing
    ''' <summary>
    ''' Fonts for the text columns, one per font name and size, shared by all cells.
    ''' </summary>
    Dim mLangFonts As New Dictionary(Of String, Font)

    ''' <summary>
    ''' Localizes the captions at once and keeps them in step with later UI language switches.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        ' Paired with RemoveHandler in the Disposed handler, so language changes after disposal no
        ' longer call into this form.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' Column positions of tgvAlternatives. CellValueNeeded and MouseUp compare raw column indexes
    ''' with these values, so they must match the designer column order.
    ''' </summary>
    Private Enum enumColumns
        colGlobalLang = 0
        colGlobalText = 1
        colAction = 2
        colProjectText = 3
        colProjectLang = 4
    End Enum

    ''' <summary>
    ''' Entry point: stores the context, runs the global search, fills the grid and blocks in
    ''' ShowDialog until the form is closed.
    ''' </summary>
    Public Sub SyncSingle(ByVal MLProject As clsProject, ByVal Node As clsLanguageGridRow, ByVal OriginalLangID As Integer)
        Dim frmFindMatch As frmGlobalFindMatch
        Dim NumMatches As Integer
        Dim NumMatchesSameLanguage As Integer

        mMLProject = MLProject
        mNode = Node
        ' Reset so an id from an earlier call on the same form is not carried into this search.
        mGlobalStringId = -1
        mOriginalLangId = OriginalLangID

        frmFindMatch = Nothing
        Try
            'Perform global search to see if there is a match
            frmFindMatch = New frmGlobalFindMatch
            ' The returned id becomes the global string whose texts are shown; the total match
            ' count is read back from NumMatches below.
            mGlobalStringId = frmFindMatch.FindMatch(mMLProject, mNode.StringId, mOriginalLangId, NumMatchesSameLanguage, NumMatches)
        Finally
            frmFindMatch.Dispose()
            frmFindMatch = Nothing
        End Try

        ' Browsing other matches only makes sense when the search found more than one; with 0 or 1
        ' match the button stays off.
        cmdOtherMatches.Enabled = (NumMatches > 1)

        ' The grid is filled before ShowDialog so the first paint already has rows.
        InitFromProjectAndGlobal()
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch for each project language. It makes sure the neutral and the
    ''' specific language exist in the global database, then adds a top row for the neutral language
    ''' (once per neutral id) and for the specific language. If neither has a global text, rows are
    ''' also added for the other global languages that share the neutral. Example: a project with
    ''' de-DE and de-AT gets one "de" row, a de-DE row and a de-AT row.
    ''' </summary>
    Private Sub InitFromProjectAndGlobal()
        Dim LangRow As IGdbLanguagesRow
        Dim LangId As Integer
        Dim NeutralID As Integer
        Dim AlternativeLangId As Integer
        Dim NeutralFound As Boolean
        Dim LanguageEntryFound As Boolean
        ' Keyed by IETF tag; AddSingleItem looks texts up by the culture's Name.
        Dim ProjectTexts As Dictionary(Of String, ITranslation) = mMLProject.TranslationStore.TranslationsMapForID(mNode.StringId)

        ' Cleared so calls after Copy Now, Other Matches or New Translation replace the rows
        ' instead of appending to them.
        tgvAlternatives.Nodes.Clear()

        For Each mci As MyCultureInfo In mMLProject.Languages
            'Determine if the language exists in Gdb
            LangId = mci.GdbLanguageId
            NeutralID = mci.GdbNeutralId
            'searches through the grid entries
            NeutralFound = False
            LanguageEntryFound = False
            ' Only top rows are checked, so a neutral row already added for an earlier culture
            ' with the same neutral is not added twice.
            For Each NeutralNode As clsGlobalSyncGridRow In tgvAlternatives.Nodes
                If NeutralNode.GlobalLangID = NeutralID Then
                    LanguageEntryFound = True
                    Exit For
                End If
            Next
            'adds neutral language if it does not exist
            If Not (LanguageEntryFound) Then
                ' Registered first so FindByLanguageID below returns a row for the neutral id.
                mci.AddNeutralToGdb()
                ' AddSingleItem returns True only when the language has a global text for
                ' mGlobalStringId.
                If AddSingleItem(gdb.Languages.FindByLanguageID(NeutralID), mci, ProjectTexts) Then
                    NeutralFound = True
                End If
            End If
            ' A neutral culture has LangId equal to NeutralID and is already covered by the
            ' neutral row.
            If LangId <> NeutralID Then
                mci.AddToGdb()
                'ensures language was actually added
                If AddSingleItem(gdb.Languages.FindByLanguageID(LangId), mci, ProjectTexts) Then
                    NeutralFound = True
                End If
            End If

            ' Alternatives are offered only when neither the neutral nor the specific language
            ' holds a global text, which gives the user other texts of the same family to compare.
            If Not (NeutralFound) Then
                'add alternatives or all
                For Each LangRow In gdb.Languages.Select("NeutralID = " & CStr(NeutralID))
                    AlternativeLangId = LangRow.LanguageID
                    ' The neutral and the project's own language were handled above and are
                    ' skipped here.
                    If AlternativeLangId = NeutralID Then
                        Continue For
                    ElseIf AlternativeLangId = LangId Then
                        Continue For
                    End If

                    'searches through the grid entries
                    LanguageEntryFound = False
                    ' Languages that already have a top row, for example from an earlier project
                    ' language, are not shown again.
                    For Each NeutralNode As clsGlobalSyncGridRow In tgvAlternatives.Nodes
                        If NeutralNode.GlobalLangID = AlternativeLangId Then
                            LanguageEntryFound = True
                            Exit For
                        End If
                    Next

                    If Not LanguageEntryFound Then
                        ' The result is ignored: the row is added whether or not a global text
                        ' exists.
                        AddSingleItem(LangRow, mci, ProjectTexts)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds one top row for LangRow. The project side comes from mci and the global side from the
    ''' texts of mGlobalStringId in LangRow's language. The first global text goes on the top row
    ''' and any further ones become child rows. Sets each row's initial Action and returns True when
    ''' at least one global text exists.
    ''' </summary>
    Private Function AddSingleItem(ByVal LangRow As IGdbLanguagesRow, ByVal mci As MyCultureInfo, ByVal ProjectTexts As Dictionary(Of String, ITranslation)) As Boolean
        Dim Node As clsGlobalSyncGridRow
        Dim AlternativeNode As clsGlobalSyncGridRow
        Dim TextRow As IGdbGeneralTextsRow
        Dim index As Integer
        Dim LangIsInGdb As Boolean = False

        Dim LangId As Integer
        Dim LangText As String
        Dim LangIetfTag As String
        Dim LangName As String
        Dim GlobalText As String
        Dim ProjectText As String
        Dim ProjectAccelPos As Integer
        Dim GlobalAccelPos As Integer
        Dim GlobalTextID As Integer

        '*	get the information for that language
        '*	display it
        LangId = LangRow.LanguageID
        LangName = LangRow.LanguageName

        ' The project columns come from the project culture and the global columns from the
        ' database language, and these can differ. On a neutral "de" row, for example, the project
        ' text is the one stored under de-DE.
        LangText = mci.CultureInfo.DisplayName
        LangIetfTag = mci.CultureInfo.Name
        ProjectText = ""
        GlobalText = ""
        ProjectAccelPos = -1
        GlobalAccelPos = -1
        GlobalTextID = -1

        'reads the global text if available
        gdb.GeneralTexts_FillByStringIDAndLanguageID(mGlobalStringId, LangId)

        'Adds Languages to the Listview
        Node = New clsGlobalSyncGridRow()

        tgvAlternatives.Nodes.Add(Node)
        Node.GlobalLangName = LangName
        Node.ProjectLangName = LangText
        Node.FontName = LangRow.PreferredFont
        Node.FontSize = LangRow.PreferredSize
        Node.GlobalLangID = LangId
        Node.IetfTag = LangIetfTag

        ' Expanded so the alternative child rows are visible without a click.
        Node.Expand()
        If ProjectTexts.ContainsKey(LangIetfTag) Then
            ProjectText = ProjectTexts(LangIetfTag).Text
            'removes the accelerator position to update the values in the global db
            ProjectAccelPos = ProjectText.IndexOf("&"c)
            If (ProjectAccelPos >= 0) Then
                ProjectText = Replace(ProjectText, "&", "", 1, 1)
            End If
            Node.ProjectAccelPos = ProjectAccelPos
            Node.ProjectText = ProjectText
        End If


        ' Only the first matching global text is placed on the top row.
        If gdb.GeneralTexts.Count > 0 Then
            TextRow = gdb.GeneralTexts(0)
            LangIsInGdb = True
            GlobalText = TextRow.LanguageText
            Node.GlobalText = GlobalText
            GlobalTextID = TextRow.TextID
            Node.GlobalTextID = GlobalTextID
            ' A null accelerator position is stored as -1, the same "none" value the project side
            ' uses.
            If TextRow.IsAcceleratorPositionNull Then
                GlobalAccelPos = -1
            Else
                GlobalAccelPos = TextRow.AcceleratorPosition
            End If
            Node.GlobalAccelPos = GlobalAccelPos
        End If

        ' Initial action: no texts gives actionNull; only a global text gives actionToProject;
        ' only a project text gives actionToGlobal; both present gives actionSame when they are
        ' equal and actionNotEqual when they differ.
        If ProjectText.Length = 0 Then
            If GlobalTextID = -1 Then
                Node.Action = clsGlobalSyncGridRow.enumAction.actionNull
            Else
                Node.Action = clsGlobalSyncGridRow.enumAction.actionToProject
            End If
        Else
            If GlobalTextID = -1 Then
                Node.Action = clsGlobalSyncGridRow.enumAction.actionToGlobal
            Else
                If ProjectText = GlobalText Then
                    Node.Action = clsGlobalSyncGridRow.enumAction.actionSame
                Else
                    Node.Action = clsGlobalSyncGridRow.enumAction.actionNotEqual
                End If
            End If
        End If

        ' Starts at 1 because row 0 is already on the top row. Child rows carry no project text of
        ' their own; cmdSynchronize takes it from the parent.
        For index = 1 To gdb.GeneralTexts.Count - 1
            TextRow = gdb.GeneralTexts(index)
            'Adds Languages to the Listview
            AlternativeNode = New clsGlobalSyncGridRow()

            Node.Nodes.Add(AlternativeNode)
            AlternativeNode.ProjectLangName = LangText
            AlternativeNode.FontName = LangRow.PreferredFont
            AlternativeNode.FontSize = LangRow.PreferredSize

            GlobalText = TextRow.LanguageText
            AlternativeNode.GlobalText = GlobalText
            AlternativeNode.GlobalLangID = LangId
            AlternativeNode.IetfTag = LangIetfTag
            AlternativeNode.GlobalTextID = TextRow.TextID
            AlternativeNode.ProjectAccelPos = -1
            If TextRow.IsAcceleratorPositionNull Then
                AlternativeNode.GlobalAccelPos = -1
            Else
                AlternativeNode.GlobalAccelPos = TextRow.AcceleratorPosition
            End If

            ' When an alternative equals the project text, that child is marked Same and the
            ' parent becomes Alternative, so the match is shown on the child rather than on the
            ' top row.
            If GlobalText = ProjectText Then
                AlternativeNode.Action = clsGlobalSyncGridRow.enumAction.actionSame
                Node.Action = clsGlobalSyncGridRow.enumAction.actionAlternative
            Else
                AlternativeNode.Action = clsGlobalSyncGridRow.enumAction.actionAlternative
            End If

        Next

        ' True only when the language has at least one global text for the current global string.
        Return LangIsInGdb


    End Function


    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Setting DialogResult ends the modal ShowDialog call in SyncSingle.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Try
            ' The help topic is chosen by the keyword set on HelpProvider1 for this form.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim ThisError As New frmError
            ThisError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Cancels pending copies. ToGlobal and ToProject rows go back to None when there is no global
    ''' text and to NotEqual when there is one; all other actions stay as they are.
    ''' </summary>
    Private Sub cmdNoAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNoAction.Click
        Dim GridRows As List(Of clsGlobalSyncGridRow)
        Dim Row As clsGlobalSyncGridRow
        Dim Action As clsGlobalSyncGridRow.enumAction
        Dim TextID As Integer

        Try
            'copy to array
            GridRows = New List(Of clsGlobalSyncGridRow)
            For Each LangNode As clsGlobalSyncGridRow In tgvAlternatives.Nodes
                GridRows.Add(LangNode)
                For Each AlternativeNode As clsGlobalSyncGridRow In LangNode.Nodes
                    GridRows.Add(AlternativeNode)
                Next
            Next

            For Each Row In GridRows
                Action = Row.Action
                TextID = Row.GlobalTextID
                If Action = clsGlobalSyncGridRow.enumAction.actionToGlobal _
                        Or Action = clsGlobalSyncGridRow.enumAction.actionToProject Then
                    If TextID = -1 Then
                        Row.Action = clsGlobalSyncGridRow.enumAction.actionNone
                    Else
                        Row.Action = clsGlobalSyncGridRow.enumAction.actionNotEqual
                    End If
                    ' The grid is virtual, so a changed Action shows only after its cell is
                    ' invalidated and CellValueNeeded runs again; this is done only for rows with
                    ' a non-negative virtual index.
                    If Row.VirtualIndex >= 0 Then
                        tgvAlternatives.InvalidateCell(colAction.Index, Row.VirtualIndex)
                    End If
                End If
            Next
        Catch ex As Exception
            Dim ThisError As New frmError
            ThisError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the search again with the same arguments and rebuilds the grid for the id it returns;
    ''' the match counts are not used here.
    ''' </summary>
    Private Sub cmdOtherMatches_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOtherMatches.Click
        Dim NumMatches As Integer
        Dim NumMatchesSameLanguage As Integer

        Try
            Dim frmFindMatch As frmGlobalFindMatch = Nothing
            Try
                frmFindMatch = New frmGlobalFindMatch
                mGlobalStringId = frmFindMatch.FindMatch(mMLProject, mNode.StringId, mOriginalLangId, NumMatchesSameLanguage, NumMatches)
            Finally
                frmFindMatch.Dispose()
                frmFindMatch = Nothing
            End Try

            InitFromProjectAndGlobal()
        Catch ex As Exception
            Dim ThisError As New frmError
            ThisError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub cmdNewEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewEntry.Click
        Try
            ' Without a global id every row loses its global side, so rows with project text
            ' become ToGlobal. The next Copy Now then creates a new global string through
            ' gdb.NewStringId.
            mGlobalStringId = -1
            InitFromProjectAndGlobal()
            ' Enabled so the user can go back to searching for an existing match.
            cmdOtherMatches.Enabled = True
        Catch ex As Exception
            Dim ThisError As New frmError
            ThisError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Sets every None, NotEqual and ToProject row to ToGlobal; Null, Same and alternative states
    ''' are left alone.
    ''' </summary>
    Private Sub cmdToGlobal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdToGlobal.Click
        Dim GridRows As List(Of clsGlobalSyncGridRow)
        Dim Row As clsGlobalSyncGridRow
        Dim Action As clsGlobalSyncGridRow.enumAction

        Try
            'copy to array
            GridRows = New List(Of clsGlobalSyncGridRow)
            For Each LangNode As clsGlobalSyncGridRow In tgvAlternatives.Nodes
                GridRows.Add(LangNode)
                For Each AlternativeNode As clsGlobalSyncGridRow In LangNode.Nodes
                    GridRows.Add(AlternativeNode)
                Next
            Next

            For Each Row In GridRows
                Action = Row.Action
                If Action = clsGlobalSyncGridRow.enumAction.actionNone _
                        Or Action = clsGlobalSyncGridRow.enumAction.actionNotEqual _
                        Or Action = clsGlobalSyncGridRow.enumAction.actionToProject Then
                    Row.Action = clsGlobalSyncGridRow.enumAction.actionToGlobal
                    If Row.VirtualIndex >= 0 Then
                        tgvAlternatives.InvalidateCell(colAction.Index, Row.VirtualIndex)
                    End If
                End If
            Next
        Catch ex As Exception
            Dim frmErrNew As New frmError
            frmErrNew.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Rows with a global text become ToProject and rows without one become None, since there is
    ''' nothing to copy from.
    ''' </summary>
    Private Sub cmdToProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdToProject.Click
        Dim GridRows As List(Of clsGlobalSyncGridRow)
        Dim Row As clsGlobalSyncGridRow
        Dim Action As clsGlobalSyncGridRow.enumAction
        Dim TextID As Integer

        Try
            'copy to array
            GridRows = New List(Of clsGlobalSyncGridRow)
            For Each LangNode As clsGlobalSyncGridRow In tgvAlternatives.Nodes
                GridRows.Add(LangNode)
                For Each AlternativeNode As clsGlobalSyncGridRow In LangNode.Nodes
                    GridRows.Add(AlternativeNode)
                Next
            Next

            For Each Row In GridRows
                Action = Row.Action
                TextID = Row.GlobalTextID
                If Action = clsGlobalSyncGridRow.enumAction.actionNone _
                        Or Action = clsGlobalSyncGridRow.enumAction.actionNotEqual _
                        Or Action = clsGlobalSyncGridRow.enumAction.actionToGlobal Then
                    If TextID = -1 Then
                        Row.Action = clsGlobalSyncGridRow.enumAction.actionNone
                    Else
                        Row.Action = clsGlobalSyncGridRow.enumAction.actionToProject
                    End If
                    If Row.VirtualIndex >= 0 Then
                        tgvAlternatives.InvalidateCell(colAction.Index, Row.VirtualIndex)
                    End If
                End If
            Next
        Catch ex As Exception
            Dim ThisError As New frmError
            ThisError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Applies every row's Action. If any row copies to the project, it first checks whether the
    ''' string is used elsewhere and stops if the user declines. It then writes ToGlobal and
    ''' NewAlternative rows to the global database, stores ToProject texts in the project, refreshes
    ''' the affected nodes and rebuilds this grid.
    ''' </summary>
    Private Sub cmdSynchronize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSynchronize.Click
        Dim LangNode As clsGlobalSyncGridRow
        Dim AlternativeNode As clsGlobalSyncGridRow
        Dim Action As clsGlobalSyncGridRow.enumAction
        Dim LangID As Integer
        Dim LangRow As IGdbLanguagesRow
        Dim TextID As Integer
        Dim AccelPos As Integer
        Dim Text As String
        Dim LogMsg As String
        Dim gdbTextsRow As IGdbGeneralTextsRow
        Dim gdbIDRow As IGdbGeneralIdsRow
        Dim MCI As MyCultureInfo
        Dim GridRows As List(Of clsGlobalSyncGridRow)
        Dim Nodes As List(Of clsLanguageGridRow)
        Dim HasUsers As Boolean
        Dim Status As ITranslationStore.AddTranslationStatus
        Dim CancelLoop As Boolean
        Dim HasToProject As Boolean
        Try
            Nodes = Nothing
            HasUsers = False
            HasToProject = False
            gdbIDRow = Nothing
            CancelLoop = False

            'copy to array
            GridRows = New List(Of clsGlobalSyncGridRow)
            For Each LangNode In tgvAlternatives.Nodes
                GridRows.Add(LangNode)
                For Each AlternativeNode In LangNode.Nodes
                    GridRows.Add(AlternativeNode)
                Next
            Next

            'Checks if strings are used in other files
            'in that case it warns the user before updating the General Database
            HasToProject = False
            ' Only ToProject rows change the project, so the multiple-use check is needed only
            ' when one exists.
            For Each Row In GridRows
                If Row.Action = clsGlobalSyncGridRow.enumAction.actionToProject Then
                    HasToProject = True
                    Exit For
                End If
            Next

            If HasToProject Then
                ' Nodes is filled with the grid nodes that share the string id and is then
                ' replaced by the list CheckForMultipleUse2 returns. When HasUsers comes back
                ' True, the whole sync stops before anything is written, including the global
                ' writes.
                controlToolWindow.GetNodesForStringIdWithLineCheck(mNode.MLProject.TranslationStore, mNode.StringId, mNode, Nodes)
                Nodes = controlToolWindow.CheckForMultipleUse2(mNode, Nodes, MLString.ml_string(1395, "Texts from global database"), "", False, False, HasUsers)
                If HasUsers Then
                    Exit Sub
                End If
            End If

            ' With no match, gdbIDRow stays Nothing until the first global write creates an id.
            If mGlobalStringId > 0 Then
                gdb.GeneralIds_FillByStringID(mGlobalStringId)
                gdbIDRow = gdb.GeneralIds.FindByStringID(mGlobalStringId)
            End If

            For Each Row In GridRows
                Action = Row.Action
                LangID = Row.GlobalLangID
                ' LangRow becomes the language parent of any text row created below.
                LangRow = gdb.Languages.FindByLanguageID(LangID)

                Select Case Action
                    ' The global id is created on the first write only; later rows in the same
                    ' loop reuse it because mGlobalStringId is no longer -1.
                    Case clsGlobalSyncGridRow.enumAction.actionToGlobal, clsGlobalSyncGridRow.enumAction.actionNewAlternative
                        If mGlobalStringId = -1 Then
                            mGlobalStringId = gdb.NewStringId(LangID)
                            gdb.GeneralIds_FillByStringID(mGlobalStringId)
                            gdbIDRow = gdb.GeneralIds.FindByStringID(mGlobalStringId)
                        End If

                        'retrieving ID and Accel pos for project string
                        Dim LangNode2 As clsGlobalSyncGridRow = Nothing
                        ' Level 1 is a top row. A child row takes its project text and accelerator
                        ' from its parent, so a NewAlternative child writes the parent's project
                        ' text.
                        If Row.Level = 1 Then
                            LangNode2 = Row
                        Else
                            LangNode2 = DirectCast(Row.Parent, clsGlobalSyncGridRow)
                        End If
                        Text = LangNode2.ProjectText
                        ' A row without project text writes nothing, even when its action asks for
                        ' a global copy.
                        If Text.Length > 0 Then
                            LogMsg = "Lang=" & CStr(LangID) & vbCrLf & "G-ID=" & CStr(mGlobalStringId) & vbCrLf & "Text=" & Text
                            AccelPos = LangNode2.ProjectAccelPos
                            ' GlobalTextID -1 leads to an insert; rows from the context menu
                            ' always have -1, so they always add a new global text.
                            TextID = Row.GlobalTextID

                            gdbTextsRow = Nothing
                            If TextID <> -1 Then
                                gdbTextsRow = gdb.GeneralTexts.FindByTextID(TextID)
                            End If

                            If gdbTextsRow Is Nothing Then
                                ' The final argument is True for ToGlobal and False for
                                ' NewAlternative.
                                gdbTextsRow = gdb.GeneralTexts.AddGeneralTextsRow(gdbIDRow, LangRow, Text, AccelPos, Action = clsGlobalSyncGridRow.enumAction.actionToGlobal)
                                If AccelPos < 0 Then
                                    gdbTextsRow.SetAcceleratorPositionNull()
                                End If
                                gdb.GeneralTexts_Update(gdbTextsRow)
                                ' The id of the new row is taken as the largest text id after the
                                ' update, then stored on the grid row and used for the word index.
                                TextID = gdb.GeneralTexts_GetMaxTextID()
                                Row.GlobalTextID = TextID
                            Else
                                gdbTextsRow = gdb.GeneralTexts.FindByTextID(TextID)
                                gdbTextsRow.LanguageText = Text
                                If AccelPos < 0 Then
                                    gdbTextsRow.SetAcceleratorPositionNull()
                                Else
                                    gdbTextsRow.AcceleratorPosition = AccelPos
                                End If
                                gdb.GeneralTexts_Update(gdbTextsRow)
                            End If

                            ' The word index uses the project culture matched by the row's IETF
                            ' tag.
                            gdb.AddWordIndex(Text, LangID, mMLProject.Languages.GetByIetfTag(Row.IetfTag).CultureInfo, TextID)
                        End If

                    Case clsGlobalSyncGridRow.enumAction.actionToProject
                        Text = Row.GlobalText
                        AccelPos = Row.GlobalAccelPos
                        If AccelPos <> -1 Then
                            ' Puts back the accelerator at the stored position, undoing the
                            ' stripping done in AddSingleItem.
                            Text = InsertAccelerator(Text, AccelPos)
                        End If

                        ' After the project store reports Cancelled, the remaining ToProject rows
                        ' are skipped, but global writes continue.
                        If Not CancelLoop Then
                            MCI = mMLProject.Languages.GetByIetfTag(Row.IetfTag)
                            'mMLProject.StoreText could generate an exception here
                            Status = mMLProject.StoreText(mNode.StringId, MCI, Text, ITranslation.enumTranslationStatus.tsGlobalDatabase)
                            If Status = ITranslationStore.AddTranslationStatus.Cancelled Then
                                CancelLoop = True
                            End If
                        End If

                End Select
            Next

            If HasToProject Then
                ' Refreshes the other views of this string, but only when project texts may have
                ' changed.
                InvalidateNodes(Nodes)
            End If

            ' Rebuilt from the stored data so actions and text ids match the new state.
            InitFromProjectAndGlobal()
        Catch ex As Exception
            Dim ThisError As New frmError
            ThisError.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Turns the project text into an extra global alternative. The language row and its existing
    ''' children are set to Alternative, and a new child row is appended with the project text on
    ''' its global side and action NewAlternative, which Copy Now then inserts.
    ''' </summary>
    Private Sub cmiAddAsAlternativeTranslation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiAddAsAlternativeTranslation.Click
        Dim ParentNode As clsGlobalSyncGridRow
        Dim NewNode As clsGlobalSyncGridRow
        Dim ExistingNode As clsGlobalSyncGridRow

        Try
            If MouseClickRow Is Nothing Then
                Exit Sub
            End If

            If MouseClickRow.Level = 1 Then
                ParentNode = MouseClickRow
            Else
                ParentNode = DirectCast(MouseClickRow.Parent, clsGlobalSyncGridRow)
            End If
            ParentNode.Action = clsGlobalSyncGridRow.enumAction.actionAlternative

            For Each ExistingNode In ParentNode.Nodes
                ExistingNode.Action = clsGlobalSyncGridRow.enumAction.actionAlternative
            Next

            NewNode = New clsGlobalSyncGridRow
            ParentNode.Nodes.Add(NewNode)
            NewNode.FontName = ParentNode.FontName
            NewNode.FontSize = ParentNode.FontSize
            NewNode.GlobalText = ParentNode.ProjectText
            NewNode.GlobalLangID = ParentNode.GlobalLangID
            NewNode.IetfTag = ParentNode.IetfTag
            ' -1 makes cmdSynchronize insert a new text row instead of updating one.
            NewNode.GlobalTextID = -1
            NewNode.ProjectAccelPos = -1
            ' The project accelerator becomes the accelerator of the new global text.
            NewNode.GlobalAccelPos = ParentNode.ProjectAccelPos

            NewNode.Action = clsGlobalSyncGridRow.enumAction.actionNewAlternative
        Catch ex As Exception
            Dim ThisError As New frmError
            ThisError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Moves a row to its next action on an icon click. Null goes to ToGlobal; NotEqual goes to
    ''' ToGlobal when IsToGlobalPossible allows it, otherwise to ToProject; ToGlobal goes to None
    ''' without a global text, else ToProject; ToProject goes to NotEqual; None goes to ToProject;
    ''' Alternative goes to NewAlternative. Example for a top row without children: NotEqual,
    ''' ToGlobal, ToProject, NotEqual.
    ''' </summary>
    Private Sub CycleAction(ByVal Row As clsGlobalSyncGridRow)
        Dim EnableAlternative As Boolean = False
        Dim Action As clsGlobalSyncGridRow.enumAction
        Dim TextID As Integer
        Dim LangNode As clsGlobalSyncGridRow
        Dim AlternativeNode As clsGlobalSyncGridRow

        Action = Row.Action
        TextID = Row.GlobalTextID

        Select Case Action
            Case clsGlobalSyncGridRow.enumAction.actionNull
                Row.Action = clsGlobalSyncGridRow.enumAction.actionToGlobal

            Case clsGlobalSyncGridRow.enumAction.actionNotEqual
                If IsToGlobalPossible(Row) Then
                    Row.Action = clsGlobalSyncGridRow.enumAction.actionToGlobal
                Else
                    Row.Action = clsGlobalSyncGridRow.enumAction.actionToProject
                End If

            Case clsGlobalSyncGridRow.enumAction.actionToGlobal
                If TextID = -1 Then
                    Row.Action = clsGlobalSyncGridRow.enumAction.actionNone
                Else
                    Row.Action = clsGlobalSyncGridRow.enumAction.actionToProject
                End If

            Case clsGlobalSyncGridRow.enumAction.actionToProject
                Row.Action = clsGlobalSyncGridRow.enumAction.actionNotEqual

            Case clsGlobalSyncGridRow.enumAction.actionNone
                Row.Action = clsGlobalSyncGridRow.enumAction.actionToProject
                EnableAlternative = True

            Case clsGlobalSyncGridRow.enumAction.actionSame
                EnableAlternative = True

            Case clsGlobalSyncGridRow.enumAction.actionNewAlternative
                EnableAlternative = True

            Case clsGlobalSyncGridRow.enumAction.actionAlternative
                Row.Action = clsGlobalSyncGridRow.enumAction.actionNewAlternative
                EnableAlternative = True
        End Select

        ' When a row takes part in an alternative choice, the other rows of its language are set
        ' back. The parent (when Row is a child) and the siblings become Alternative, a competing
        ' NewAlternative becomes NewDisabled, and Same or Alternative rows stay as they are. The
        ' result is at most one pending new alternative per language.
        If EnableAlternative Then
            If Row.Level = 1 Then
                LangNode = Row
            Else
                LangNode = DirectCast(Row.Parent, clsGlobalSyncGridRow)
                Action = LangNode.Action

                Select Case Action
                    Case clsGlobalSyncGridRow.enumAction.actionAlternative, clsGlobalSyncGridRow.enumAction.actionSame
                        '// no update
                    Case clsGlobalSyncGridRow.enumAction.actionNewAlternative
                        LangNode.Action = clsGlobalSyncGridRow.enumAction.actionNewDisabled
                    Case Else
                        LangNode.Action = clsGlobalSyncGridRow.enumAction.actionAlternative
                End Select
            End If

            For Each AlternativeNode In LangNode.Nodes
                If Not AlternativeNode Is Row Then
                    Action = AlternativeNode.Action

                    Select Case Action
                        Case clsGlobalSyncGridRow.enumAction.actionAlternative, clsGlobalSyncGridRow.enumAction.actionSame
                            '// no update
                        Case clsGlobalSyncGridRow.enumAction.actionNewAlternative
                            AlternativeNode.Action = clsGlobalSyncGridRow.enumAction.actionNewDisabled
                        Case Else
                            AlternativeNode.Action = clsGlobalSyncGridRow.enumAction.actionAlternative
                    End Select
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Several states share the imNoAction picture, so Null, None, Alternative and NewDisabled look
    ''' the same in the grid.
    ''' </summary>
    Private Function ImageForAction(ByVal Action As clsGlobalSyncGridRow.enumAction) As System.Drawing.Image
        Dim ImageKey As String
        Select Case Action
            Case clsGlobalSyncGridRow.enumAction.actionNull
                ImageKey = "imNoAction"
            Case clsGlobalSyncGridRow.enumAction.actionNotEqual
                ImageKey = "imNotEquals"
            Case clsGlobalSyncGridRow.enumAction.actionToGlobal
                ImageKey = "imLeft"
            Case clsGlobalSyncGridRow.enumAction.actionToProject
                ImageKey = "imRight"
            Case clsGlobalSyncGridRow.enumAction.actionSame
                ImageKey = "imEquals"
            Case clsGlobalSyncGridRow.enumAction.actionNone
                ImageKey = "imNoAction"
            Case clsGlobalSyncGridRow.enumAction.actionNewAlternative
                ImageKey = "imNew"
            Case clsGlobalSyncGridRow.enumAction.actionAlternative
                ImageKey = "imNoAction"
            Case clsGlobalSyncGridRow.enumAction.actionNewDisabled
                ImageKey = "imNoAction"
            Case Else
                ImageKey = "imNoAction"
        End Select
        Return ilSync.Images(ImageKey)
    End Function

    ''' <summary>
    ''' An alternative needs an existing global text on the clicked row; the remaining conditions
    ''' are the same as for copying to global.
    ''' </summary>
    Private Function IsAlternativePossible(ByVal Row As clsGlobalSyncGridRow) As Boolean
        If Row.GlobalTextID = -1 Then
            Return False
        End If

        Return IsToGlobalPossible(Row)
    End Function

    ''' <summary>
    ''' Blocks a global copy for rows that are Same, Null or part of a new alternative, and for rows
    ''' without project text. A lone top row without children is always allowed. Otherwise the copy
    ''' is refused when the parent or any child of the language is Same or NewAlternative, because
    ''' the project text is then already present or queued as an alternative.
    ''' </summary>
    Private Function IsToGlobalPossible(ByVal Row As clsGlobalSyncGridRow) As Boolean
        Dim Action As clsGlobalSyncGridRow.enumAction
        Dim LangNode As clsGlobalSyncGridRow
        Dim AlternativeNode As clsGlobalSyncGridRow

        Action = Row.Action
        If Action = clsGlobalSyncGridRow.enumAction.actionSame _
                Or Action = clsGlobalSyncGridRow.enumAction.actionNull _
                Or Action = clsGlobalSyncGridRow.enumAction.actionNewAlternative _
                Or Action = clsGlobalSyncGridRow.enumAction.actionNewDisabled Then
            Return False
        End If

        If String.IsNullOrEmpty(Row.ProjectText) Then
            Return False
        End If

        If (Row.Level = 1 AndAlso Row.Nodes.Count = 0) Then
            Return True
        End If

        If Row.Level = 1 Then
            LangNode = Row
        Else
            LangNode = DirectCast(Row.Parent, clsGlobalSyncGridRow)
            Action = LangNode.Action
            If Action = clsGlobalSyncGridRow.enumAction.actionSame _
                    Or Action = clsGlobalSyncGridRow.enumAction.actionNewAlternative Then
                Return False
            End If
        End If

        For Each AlternativeNode In LangNode.Nodes
            Action = AlternativeNode.Action

            If Action = clsGlobalSyncGridRow.enumAction.actionSame _
                    Or Action = clsGlobalSyncGridRow.enumAction.actionNewAlternative Then
                Return False
            End If
        Next

        'Is possible
        Return True
    End Function

    ''' <summary>
    ''' Each number is a string id with the text used when no translation exists; it also runs on
    ''' every LanguageChanged event.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = MLString.ml_string(544, "Compare to Global Database")
        cmdClose.Text = MLString.ml_string(63, "Close")
        cmdHelp.Text = MLString.ml_string(44, "Help")
        cmdNewEntry.Text = MLString.ml_string(551, "New Translation")
        cmdNoAction.Text = MLString.ml_string(547, "don't copy")
        cmdOtherMatches.Text = MLString.ml_string(552, "Other Matches")
        cmdSynchronize.Text = MLString.ml_string(545, "Copy Now")
        cmdToGlobal.Text = MLString.ml_string(548, "to Global")
        cmdToProject.Text = MLString.ml_string(546, "to Project")
        cmiAddAsAlternativeTranslation.Text = MLString.ml_string(553, "Add as alternative translation")
        colGlobalLanguage.HeaderText = MLString.ml_string(1166, "Global Language")
        colGlobalText.HeaderText = MLString.ml_string(1167, "Global Text")
        colProjectLanguage.HeaderText = MLString.ml_string(1169, "Project Language")
        colProjectText.HeaderText = MLString.ml_string(1168, "Project Text")
        lblCopyDirection.Text = MLString.ml_string(550, "Select the copy direction")
        lblOrClickOnAnIcon.Text = MLString.ml_string(549, "or click on an icon in the grid, to cycle through the options.")
    End Sub

    ''' <summary>
    ''' Virtual mode: the grid asks for each cell, the row object is found from the virtual index,
    ''' and a missing node leaves the cell empty. Both text columns get the preferred font of the
    ''' row's global language so the script displays properly.
    ''' </summary>
    Private Sub tgvAlternatives_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles tgvAlternatives.CellValueNeeded
        Dim Node As clsGlobalSyncGridRow
        Dim GridRow As DataGridViewRow = Nothing
        Dim LangFont As Font = Nothing

        Node = DirectCast(tgvAlternatives.GetNodeForVirtualIndex(e.RowIndex), clsGlobalSyncGridRow)

        If Node Is Nothing Then
            Exit Sub
        End If

        Select Case e.ColumnIndex
            Case enumColumns.colGlobalLang
                e.Value = Node.GlobalLangName
            Case enumColumns.colGlobalText
                e.Value = Node.GlobalText
                GridRow = tgvAlternatives.Rows(e.RowIndex)
                LangFont = GetLangFont(Node)
                GridRow.Cells(e.ColumnIndex).Style.Font = LangFont
            Case enumColumns.colAction
                e.Value = ImageForAction(Node.Action)
            Case enumColumns.colProjectText
                e.Value = Node.ProjectText
                GridRow = tgvAlternatives.Rows(e.RowIndex)
                LangFont = GetLangFont(Node)
                GridRow.Cells(e.ColumnIndex).Style.Font = LangFont
            Case enumColumns.colProjectLang
                e.Value = Node.ProjectLangName
        End Select

    End Sub

    ''' <summary>
    ''' One font per name and size pair, shared by all cells. For a font name N and size 12 the key
    ''' is N followed by "|12". Fonts are created on first use and disposed only in the Disposed
    ''' handler.
    ''' </summary>
    Private Function GetLangFont(ByVal Node As clsGlobalSyncGridRow) As Font
        Dim Key As String = Node.FontName & "|" & CStr(Node.FontSize)
        Dim LangFont As Font = Nothing
        If Not mLangFonts.TryGetValue(Key, LangFont) Then
            LangFont = New Font(Node.FontName, Node.FontSize)
            mLangFonts.Add(Key, LangFont)
        End If
        Return LangFont
    End Function

    Private Sub tgvAlternatives_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgvAlternatives.MouseUp
        Dim hti As DataGridView.HitTestInfo
        Try

            ' Header and empty areas hit-test to a row index below 0 and are ignored.
            hti = tgvAlternatives.HitTest(e.X, e.Y)
            If hti.RowIndex >= 0 Then
                ' Updated for every mouse button, so the context menu always acts on the row that
                ' was clicked last.
                MouseClickRow = DirectCast(tgvAlternatives.GetNodeForVirtualIndex(hti.RowIndex), clsGlobalSyncGridRow)
                If Not MouseClickRow Is Nothing Then
                    If e.Button = MouseButtons.Right Then
                        ' The menu command is enabled per row at the moment the menu opens.
                        cmiAddAsAlternativeTranslation.Enabled = IsAlternativePossible(MouseClickRow)
                        cmPopup.Show(tgvAlternatives, e.Location)
                    ElseIf hti.ColumnIndex = enumColumns.colAction Then ' If clicked on the Action column, someone wants to toggle the action
                        ' Any other button releasing over the action column cycles the action.
                        CycleAction(MouseClickRow)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim ThisError As New frmError
            ThisError.ShowError(ex, "Unhandled error")
        End Try
    End Sub


    ''' <summary>
    ''' Ends the language subscription and disposes the cached fonts, which this form owns.
    ''' </summary>
    Private Sub frmGlobalSyncString_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
        For Each CachedFont As Font In mLangFonts.Values
            CachedFont.Dispose()
        Next
        mLangFonts.Clear()
    End Sub
End Class
