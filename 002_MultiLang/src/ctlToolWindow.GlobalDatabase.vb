' Builds and flattens the tool window's grid rows of translatable properties, switches the status
' area among a tip label, a progress bar and the project list, and exchanges translations with the
' global database held in gdb. InsertPropertyFromInitCompScan places property rows under a
' component row or under one of its control rows. MakeFlatPropertiesList3 collapses such trees
' into one sorted level per component. FindGlobalTranslations and FindGlobalTextsNewStringID copy
' global translations into a project for strings with fewer translations than the project has
' languages. SaveAllToGlobalDB pushes the project's texts the other way. Both bulk operations show
' the progress bar and restore the project list in a Finally block.
#Region "Imports statements"

Imports System.Globalization
Imports System.Reflection
Imports EnvDTE
Imports EnvDTE80
Imports Microsoft.VisualStudio
Imports Microsoft.VisualStudio.Shell
Imports Microsoft.VisualStudio.Shell.Design.Serialization
Imports PowerCollections

#End Region

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Adds one property row found while scanning a component, unless a row for the same property
    ''' or resource name already exists under the control. CtrlNode is ByRef so the caller keeps the
    ''' matched control row; repeated calls for the same control then skip the search over
    ''' CompNode's children.
    ''' </summary>
    Private Sub InsertPropertyFromInitCompScan(ByRef CtrlNode As clsLanguageGridRow, _
                                               ByVal CompNode As clsLanguageGridRow, _
                                               ByVal foc As clsFormOrControl, _
                                               ByVal CtrlName As String, _
                                               ByVal PropName As String, _
                                               ByVal ResName2 As String, _
                                               ByVal FullName As String, _
                                               ByVal CplrName As String, _
                                               ByVal ExtendedProp As Boolean, _
                                               ByVal ItemLevel As Integer, _
                                               ByVal Text As String)

        ' These flags are filled by GetStringID and read after it: IsNew sets enabled or disabled,
        ' Found becomes IsHidden, and InProjectDB decides whether the text is first stored as a
        ' new property.
        Dim Found As Boolean = False
        Dim IsNew As Boolean = False
        Dim InProjectDB As Boolean = False

        Dim StringId As Integer = -1
        Dim FormName As String

        FormName = foc.InternalName
        StringId = modDbUtil.GetStringID(foc.MLProject, FormName, FullName, ResName2, IsNew, Found, InProjectDB, False, String.IsNullOrEmpty(Text), False)

        ' With no string ID and no text there is nothing to show or store, so no row is created.
        If StringId = -1 AndAlso String.IsNullOrEmpty(Text) Then Exit Sub

        Dim prop As ControlsNodeInfo
        Dim newNode As clsLanguageGridRow

        ' Drops a cached control row that belongs to a different control, so the lookup below runs
        ' again.
        If CtrlNode Is Nothing OrElse CtrlNode.Name <> CtrlName Then
            CtrlNode = Nothing
        End If

        If CtrlNode Is Nothing Then
            ' Only direct children of the component that are control rows are searched; the first
            ' row with a matching name wins.
            For Each aPropNode As clsLanguageGridRow In CompNode.Nodes
                If aPropNode.NodeType = enumNodeType.ntControl AndAlso aPropNode.Name = CtrlName Then
                    CtrlNode = aPropNode
                    Exit For
                End If
            Next
        End If

        If CtrlNode IsNot Nothing Then
            For Each aPropNode As clsLanguageGridRow In CtrlNode.Nodes

                prop = DirectCast(aPropNode.AssociatedObject, ControlsNodeInfo)

                ' prop is cast before the name test because the resource-name test below also
                ' needs it.
                If aPropNode.Name = PropName Then
                    ' The property is already defined
                    prop.CompilerName = CplrName
                    Exit Sub
                End If

                ' A different property name with the same resource name counts as a duplicate, so
                ' no second row is added.
                If ResName2 = prop.ResourceName Then Exit Sub
            Next
        End If

        prop = New ControlsNodeInfo
        With prop
            .SimpleName = PropName
            ' -1 marks the property as not belonging to an array element.
            .ArrayIndexOrCount = -1
            .ResourceName = ResName2
            .CompilerName = CplrName
        End With

        Dim PropType As enumNodeType

        ' A property with text that the project database doesn't hold yet is stored there as a new
        ' property. The node is then treated as new, so it is created enabled; a property the user
        ' deselected stays disabled (IsNew receives GetStringID's Selected).
        If Not InProjectDB AndAlso foc.MLProject.OriginalLanguageDefined AndAlso Not String.IsNullOrEmpty(Text) Then
            StringId = modDbUtil.NewPropertyWithString(foc.MLProject, FormName, FullName, ResName2, Text, foc)
            ' The string has been saved to the database.
            ' IsNew is set so the correct message will be created
            IsNew = True
        End If

        ' The row type comes from two choices: extended or simple, and new (enabled) or not
        ' (disabled). For example, ExtendedProp = False with IsNew = False gives
        ' ntSimplePropertyDisabled.
        If ExtendedProp Then
            If IsNew Then
                PropType = enumNodeType.ntExtendedProperty
            Else
                PropType = enumNodeType.ntExtendedPropertyDisabled
            End If
        Else
            If IsNew Then
                ' This is a common property for a translatable control
                ' Only staring texts get good defaults
                PropType = enumNodeType.ntSimpleProperty
            Else
                PropType = enumNodeType.ntSimplePropertyDisabled
            End If
        End If

        ' With no control row, the property hangs directly under the component and shows its
        ' FullName. Under a control it shows only PropName, because the parent row already names
        ' the control.
        If CtrlNode Is Nothing Then
            ' Add directly to component
            newNode = New clsLanguageGridRow(PropType, foc.MLProject, FullName, FormName, prop)
            ' Append an "A" to make sure this type property will come before the property added to a control
            newNode.SortKey = "A" & FullName
            CompNode.Nodes.Add(newNode)
        Else
            newNode = New clsLanguageGridRow(PropType, foc.MLProject, PropName, FormName, prop)
            ' Append a "B" to give precedence over properties without brackets
            newNode.SortKey = "B" & FullName
            ' Add as node to control
            CtrlNode.Nodes.Add(newNode)
        End If

        ' These values are set after the row is created for both branches. MakeFlatPropertiesList3
        ' later keeps only rows with a non-empty OriginalText and may rename them to FullName.
        newNode.OriginalText = Text
        newNode.IsHidden = Found
        newNode.FullName = FullName
        newNode.StringId = StringId

    End Sub

    ''' <summary>
    ''' Moves every translatable descendant of Node that has original text, at any depth, to the end
    ''' of ComponentNode's children, and detaches all the others. Children are walked from last to
    ''' first so RemoveAt does not shift rows not yet visited. Grandchildren are flattened before
    ''' their parent is moved, so the rows are appended bottom-up and in reverse order. The caller
    ''' sorts them afterwards.
    ''' </summary>
    Private Sub FlattenNode(ByVal Node As clsLanguageGridRow, ByVal ComponentNode As clsLanguageGridRow)

        Dim i As Integer
        Dim n As clsLanguageGridRow

        For i = Node.Nodes.Count - 1 To 0 Step -1

            n = CType(Node.Nodes(i), clsLanguageGridRow)

            If n.Nodes.Count > 0 Then FlattenNode(n, ComponentNode)

            Node.Nodes.RemoveAt(i)

            ' A row that is detached but not added here, being untranslatable or empty, leaves the
            ' tree entirely.
            If IsTranslatable(n.NodeType) AndAlso n.OriginalText.Length > 0 Then ComponentNode.Nodes.Add(n)

        Next

    End Sub 'FlattenNode

    ''' <summary>
    ''' Walks the tree and, at each component row, turns its subtree into one level of translatable
    ''' rows that have text. Non-component rows are only descended into. IsRecursive is True only
    ''' for the inner calls, so the grid's virtual rows are renumbered once, after the whole tree
    ''' has changed.
    ''' </summary>
    Private Sub MakeFlatPropertiesList3(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, Optional ByVal IsRecursive As Boolean = False)

        Dim n As clsLanguageGridRow
        Dim FormNode As clsLanguageGridRow
        Dim PropNode As clsLanguageGridRow

        For Each n In Nodes
            If n.NodeType = enumNodeType.ntComponent Then
                ' The descending index is taken from the count before FlattenNode appends rows.
                ' Those appended rows sit above i and are never visited or removed by this loop.
                For i As Integer = n.Nodes.Count - 1 To 0 Step -1
                    FormNode = CType(n.Nodes(i), clsLanguageGridRow)
                    If FormNode.Nodes.Count > 0 Then FlattenNode(FormNode, n)
                    ' The form or control row itself is kept only if it is translatable with text.
                    ' Its descendants have already been moved up by FlattenNode.
                    If IsNotTranslatable(FormNode.NodeType) OrElse FormNode.OriginalText.Length = 0 Then n.Nodes.RemoveAt(i)
                Next

                ' In the flat list a row no longer sits under its control, so control and ASP rows
                ' take their full name. HTML string resources keep their own name.
                For Each PropNode In n.Nodes
                    If IsControls(PropNode.NodeType) OrElse _
                        (IsAsp(PropNode.NodeType) AndAlso PropNode.NodeType <> enumNodeType.ntHtmlStringResource) Then PropNode.Name = PropNode.FullName
                Next PropNode

                ' Web projects use their own order; other projects sort alphabetically.
                If n.MLProject.WebProject Then
                    n.Nodes.Sort(AddressOf clsLanguageGridRow.WebSort)
                Else
                    n.Nodes.Sort(AddressOf clsLanguageGridRow.CompareAlphaLSorted)
                End If
            Else
                MakeFlatPropertiesList3(n.Nodes, True)
            End If
        Next n

        If Not IsRecursive Then Nodes.Owner.Grid.NumberVirtualRows()

    End Sub


    ''' <summary>
    ''' The tip label, project combo and progress bar share one status area; each of these three
    ''' helpers shows exactly one of them. This one also resets the bar to an empty 0 to 100 range
    ''' before InitProgressBar sets it up.
    ''' </summary>
    Private Sub ShowProgressBar()

        lblTip.Visible = False
        cboProjects.Visible = False

        spProgress.Visible = True
        With spProgress
            .Text = ""
            .Value = 0
            .Maximum = 100
            .Minimum = 0
            .Refresh()
        End With
    End Sub


    Private Sub ShowProjectsList()

        lblTip.Visible = False
        spProgress.Visible = False
        cboProjects.Visible = True

    End Sub


    Private Sub ShowTip(ByVal Tip As String)

        lblTip.Text = Tip
        spProgress.Visible = False
        cboProjects.Visible = False
        lblTip.Visible = True

    End Sub


    ''' <summary>
    ''' For each enabled node with original text whose string has fewer translations than the
    ''' project has languages, looks the text up in the global database and fills the missing
    ''' languages. Nodes from all grids are processed, and the progress bar advances once per node,
    ''' including skipped ones. The Finally block restores the project list on every exit, including
    ''' the early ones before the bar is shown.
    ''' </summary>
    Private Sub FindGlobalTranslations(ByVal MLProject As clsProject)

        Dim GdbNeId As Integer
        Dim stId As Integer
        Dim OriginalLng As MyCultureInfo
        Dim lng As MyCultureInfo

        Dim OriginalText As String
        Dim NeTextWithoutAccelerator As String
        Dim FoundGnNeutralId As Integer

        Dim node As clsLanguageGridRow
        Dim newText As String

        Try

            Log("FindGlobalTranslations")

            ' Try to fidn translations for every language, originating from a global database entry
            OriginalLng = MLProject.OriginalLanguage
            ' Both an original language and an open global database are needed for the lookup.
            If OriginalLng Is Nothing Then Exit Sub
            If gdb Is Nothing Then Exit Sub

            ' Passed to UpdateLanguageString; if it is True afterwards, the whole run ends through
            ' Exit Try.
            Dim LanguagesOnly As Boolean = False

            Dim LngCount As Integer = MLProject.Languages.Count

            ' Resets this shared setting at the start of every run.
            MultiUseInfo.ApplyToAll = False

            'get enabled Nodes for project on all Grids. Can not make any differences
            'between Form/Module/Class strings and others.
            Dim Nodes As List(Of clsLanguageGridRow) = GetEnabledNodesForProjectAllGrids(MLProject)

            Log("{0} enabled nodes", Nodes.Count)

            If Nodes.Count = 0 Then Exit Sub

            ' Put fallback languages first
            Dim Languages As New List(Of MyCultureInfo)
            Dim LanguagesWithEmptyFallback As New List(Of MyCultureInfo)
            ' Languages with an empty FallbackIetfTag are visited first, then those that have a
            ' fallback. The fallback comparison below reads the fallback language's stored
            ' translation. The original language is never a target.
            For Each lng In MLProject.Languages
                If Not MLProject.IsOriginalLanguage(lng) Then
                    If lng.FallbackIetfTag.Length = 0 Then
                        Languages.Add(lng)
                    Else
                        LanguagesWithEmptyFallback.Add(lng)
                    End If
                End If
            Next
            Languages.AddRange(LanguagesWithEmptyFallback)
            LanguagesWithEmptyFallback = Nothing

            ShowProgressBar()
            InitProgressBar(Nodes.Count, MLString.ml_string(1224, "Inserting global translations"))

            For Each node In Nodes

                OriginalText = node.OriginalText

                If Len(OriginalText) > 0 Then

                    Dim cnt As Integer = MLProject.TranslationStore.CountForId(node.StringId)

                    Log("ID={0} Translation count={1} Language count={2} Text={3}", _
                                   node.StringId, _
                                   cnt, LngCount, OriginalText)

                    ' Example: 3 project languages and 2 stored translations give 2 < 3, so the
                    ' database is searched. A complete set is skipped without any query.
                    If cnt < LngCount Then
                        ' This is no complete set
                        ' No language has the final translation
                        ' Search the global database only if necessary
                        GdbNeId = OriginalLng.GdbLanguageId
                        FoundGnNeutralId = OriginalLng.GdbNeutralId
                        ' Removes only the first "&", the accelerator marker. For example, "&Open"
                        ' is searched as "Open".
                        NeTextWithoutAccelerator = Replace(OriginalText, "&", "", 1, 1)

                        ' Cleared first, so that when the stripped text is empty and no query
                        ' runs, rows from the previous node cannot count as a hit.
                        gdb.GeneralTexts.Clear()
                        If Not String.IsNullOrEmpty(NeTextWithoutAccelerator) Then
                            Log("Search GDB for LanguageID={0} Text={1}", _
                                           FoundGnNeutralId, NeTextWithoutAccelerator)
                            gdb.GeneralTexts_FillByNeutralIDAndText(FoundGnNeutralId, NeTextWithoutAccelerator)
                        End If
                        If gdb.GeneralTexts.Count = 0 Then
                            ' Search in other languages
                            Log("Not found")

                            ' Find the global db id from translations in other languages
                            ' Even if not the original or prefixed translation
                            ' is available, the original translation may be found in the global db
                            For Each t As ITranslation In MLProject.TranslationStore.TranslationsForID(node.StringId)
                                If Not MLProject.IsOriginalLanguage(t.IetfTag) Then
                                    lng = MLProject.Languages.GetByIetfTag(t.IetfTag)
                                    FoundGnNeutralId = lng.GdbNeutralId
                                    NeTextWithoutAccelerator = t.Text
                                    If Not String.IsNullOrEmpty(NeTextWithoutAccelerator) Then
                                        NeTextWithoutAccelerator = Replace(NeTextWithoutAccelerator, "&", "", 1, 1)
                                        If Not String.IsNullOrEmpty(NeTextWithoutAccelerator) Then
                                            gdb.GeneralTexts_FillByNeutralIDAndText(FoundGnNeutralId, NeTextWithoutAccelerator)
                                            If gdb.GeneralTexts.Count > 0 Then
                                                Log("Found LanguageID={0} Text={1}", _
                                                               FoundGnNeutralId, NeTextWithoutAccelerator)
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                        If gdb.GeneralTexts.Count > 0 Then

                            ' We found an entry in the global db, or even more
                            ' Now search for all translations of the global db id found
                            stId = gdb.GeneralTexts(0).StringID
                            Log("Getting translations for global database string ID = {0}", stId)
                            gdb.GeneralTextsNeutral_FillByStringIDPreferredOnly(stId)

                            For Each lng In Languages
                                GdbNeId = lng.GdbLanguageId
                                FoundGnNeutralId = lng.GdbNeutralId
                                Dim ts2 As ITranslation = MLProject.TranslationStore.TranslationForIDAndLang(node.StringId, lng.IetfTag)
                                If ts2 Is Nothing Then ' Only search if not in db
                                    Log("Looking for translation with LanguageID {0}", GdbNeId)
                                    ' An exact language ID match is preferred; otherwise any row
                                    ' for the same neutral language is accepted, and the first row
                                    ' is taken.
                                    Dim GdbNerows() As IGdbGeneralTextsNeutralRow = _
                                        gdb.GeneralTextsNeutral.Select("LanguageID = " & GdbNeId)
                                    If GdbNerows.Length = 0 Then
                                        Log("Looking for translation with NeutralID {0}", FoundGnNeutralId)
                                        GdbNerows = gdb.GeneralTextsNeutral.Select("NeutralID = " & FoundGnNeutralId)
                                    End If
                                    If GdbNerows.Length > 0 Then
                                        Log("Found")
                                        ' The accelerator-bearing form is used only when the
                                        ' project's original text has an "&"; otherwise the plain
                                        ' text is used.
                                        If OriginalText.Contains("&") Then
                                            newText = GdbNerows(0).TextWithAccelerator
                                        Else
                                            newText = GdbNerows(0).LanguageText
                                        End If
                                        ' Trailing whitespace is trimmed only when the text ends
                                        ' in at least five spaces; shorter trailing spaces are
                                        ' kept.
                                        If newText.EndsWith("     ") Then
                                            newText = newText.TrimEnd()
                                        End If

                                        Log("New text = {0}", newText)

                                        ' Find current text
                                        Dim fallText As ITranslation = Nothing
                                        Dim fallLangTag As String = lng.FallbackIetfTag
                                        If fallLangTag.Length > 0 Then
                                            fallText = MLProject.TranslationStore.TranslationForIDAndLang(node.StringId, fallLangTag)
                                        End If
                                        'Do not use global definitions that are identical to fallback text

                                        If fallText Is Nothing OrElse newText <> fallText.Text Then

                                            UpdateLanguageString(node, newText, ITranslation.enumTranslationStatus.tsGlobalDatabase, lng, True, enumMultipleUsageBehaviour.MultipleUsageAlwaysForGlobalOrOnline, False, LanguagesOnly)
                                            If LanguagesOnly Then Exit Try

                                        Else
                                            Log("Not using this translation, because it is identical to fallback text for language {0}", fallLangTag)
                                        End If
                                    Else
                                        Log("Not Found")
                                    End If
                                End If
                            Next

                        End If
                    End If
                End If

                IncrementProgressBar()

            Next 'node

        Finally

            ShowProjectsList()

        End Try


    End Sub


    ''' <summary>
    ''' Single-node form of FindGlobalTranslations, for a node that has just received a string ID.
    ''' It looks up only the original text, through GeneralTextsNeutral, with no search through
    ''' other languages. It stores results directly with StoreText and shows no progress.
    ''' </summary>
    Private Sub FindGlobalTextsNewStringID(ByVal Node As clsLanguageGridRow)

        Dim MLProject As clsProject
        Dim GdbNeId As Integer
        Dim stId As Integer
        Dim OriginalLng As MyCultureInfo
        Dim lng As MyCultureInfo

        Dim Result As ITranslationStore.AddTranslationStatus

        Dim OriginalText As String
        Dim NeTextWithoutAccelerator As String
        Dim FoundGnNeutralId As Integer
        Dim stringId As Integer = Node.StringId

        Dim newText As String

        MLProject = Node.MLProject

        ' Try to fidn translations for every language, originating from a global database entry
        OriginalLng = MLProject.OriginalLanguage
        If OriginalLng Is Nothing Then Exit Sub
        If gdb Is Nothing Then Exit Sub

        OriginalText = Node.OriginalText
        If OriginalText.Length > 0 Then

            ' Runs only while some language still lacks a translation for this string ID.
            If MLProject.Languages.Count > MLProject.TranslationStore.CountForId(stringId) Then

                ' Put fallback languages first
                Dim Languages As New List(Of MyCultureInfo)
                Dim LanguagesWithEmptyFallback As New List(Of MyCultureInfo)
                For Each lng In MLProject.Languages
                    If Not MLProject.IsOriginalLanguage(lng) Then
                        If lng.FallbackIetfTag.Length = 0 Then
                            Languages.Add(lng)
                        Else
                            LanguagesWithEmptyFallback.Add(lng)
                        End If
                    End If
                Next
                Languages.AddRange(LanguagesWithEmptyFallback)
                LanguagesWithEmptyFallback = Nothing

                GdbNeId = OriginalLng.GdbLanguageId
                FoundGnNeutralId = OriginalLng.GdbNeutralId
                NeTextWithoutAccelerator = Replace(OriginalText, "&", "", 1, 1)
                ' The first "&" is stripped as in FindGlobalTranslations. There is no empty-text
                ' check here before the query.
                gdb.GeneralTextsNeutral_FillByNeutralIDAndText(FoundGnNeutralId, NeTextWithoutAccelerator)

                If gdb.GeneralTextsNeutral.Count > 0 Then

                    stId = gdb.GeneralTextsNeutral(0).StringID
                    gdb.GeneralTextsNeutral_FillByStringIDPreferredOnly(stId)

                    For Each lng In Languages

                        GdbNeId = lng.GdbLanguageId
                        FoundGnNeutralId = lng.GdbNeutralId
                        Dim ts2 As ITranslation = MLProject.TranslationStore.TranslationForIDAndLang(stringId, lng.IetfTag)
                        If ts2 Is Nothing Then ' Only search if not in db

                            ' As in FindGlobalTranslations: match on language ID first, then on
                            ' neutral ID, and take the first row.
                            Dim GdbNerows() As IGdbGeneralTextsNeutralRow = _
                                gdb.GeneralTextsNeutral.Select("LanguageID = " & GdbNeId)
                            If GdbNerows.Length = 0 Then
                                GdbNerows = gdb.GeneralTextsNeutral.Select("NeutralID = " & FoundGnNeutralId)
                            End If
                            If GdbNerows.Length > 0 Then

                                If OriginalText.Contains("&") Then
                                    newText = GdbNerows(0).TextWithAccelerator
                                Else
                                    newText = GdbNerows(0).LanguageText
                                End If
                                If newText.EndsWith("     ") Then
                                    newText = newText.TrimEnd()
                                End If

                                ' Find current text
                                Dim fallText As ITranslation = Nothing
                                Dim fallLangTag As String = lng.FallbackIetfTag
                                If fallLangTag.Length > 0 Then
                                    fallText = MLProject.TranslationStore.TranslationForIDAndLang(stringId, fallLangTag)
                                End If

                                'Do not use global definitions that are identical to fallback text
                                If fallText Is Nothing OrElse newText <> fallText.Text Then

                                    Result = MLProject.StoreText(stringId, lng, newText, ITranslation.enumTranslationStatus.tsGlobalDatabase)
                                    ' A cancelled store stops the remaining languages for this
                                    ' node.
                                    If Result = ITranslationStore.AddTranslationStatus.Cancelled Then Exit For

                                End If

                            End If
                        End If
                    Next 'lng (translations from lngs)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes every non-empty original-language text, and all its translations, to the global
    ''' database. Each text gets an existing global string ID or a new one. A text row is added per
    ''' language only when that exact text is not already stored. Errors on one text are reported
    ''' and the loop continues; any other error ends the run. The project list is restored in
    ''' Finally.
    ''' </summary>
    Private Sub SaveAllToGlobalDB(ByVal MLProject As clsProject)

        Try

            If gdb Is Nothing Then
                clsMessage.ShowMessage(MLString.ml_string(867, "Global database not available. Database file or connection string must be configured via the Add-In setup dialog."), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim IdOrigLang, GnNeIdOrigLang As Integer
            Dim FoundGnLanguageId As Integer
            Dim lng As MyCultureInfo

            IdOrigLang = MLProject.OriginalLanguage.GdbLanguageId
            GnNeIdOrigLang = MLProject.OriginalLanguage.GdbNeutralId

            For Each lng In MLProject.Languages
                ' Every project language is added to the database before texts referring to it are
                ' written.
                lng.AddToGdb()
            Next

            Dim translations As ICollection(Of ITranslation)
            translations = MLProject.TranslationStore.TranslationsForLang(MLProject.OriginalIetfTag, ITranslationStore.SortTranslations.stNone)

            ShowProgressBar()
            InitProgressBar(translations.Count, MLString.ml_string(597, "Saving translations to Global Database"))

            For Each t As ITranslation In translations
                Dim textID As Integer = t.ID
                Dim textText As String = t.Text
                If Not String.IsNullOrEmpty(textText) Then

                    textText = Replace(textText, "&", "", 1, 1)
                    If Not String.IsNullOrEmpty(textText) Then

                        gdb.GeneralTexts_FillByNeutralIDAndText(GnNeIdOrigLang, textText)

                        Dim StId As Integer

                        If gdb.GeneralTexts.Count > 0 Then

                            StId = -1

                            ' Chooses the global string among matches. An exact original-language
                            ' row wins at once. Otherwise the last row with the neutral ID wins,
                            ' else the first row. Example with the original ID 12 and neutral ID
                            ' 9: rows [7, 9, 9] give the third row; rows [7, 12] give the second
                            ' row.
                            For Each gtr As IGdbGeneralTextsRow In gdb.GeneralTexts
                                If gtr.LanguageID = IdOrigLang Then
                                    'Prefer entries with same language
                                    StId = gtr.StringID
                                    Exit For
                                End If

                                If gtr.LanguageID = GnNeIdOrigLang Then
                                    'Prefer entries with same language neutral id
                                    StId = gtr.StringID
                                ElseIf StId = -1 Then
                                    'First entry
                                    StId = gtr.StringID
                                End If

                            Next

                        Else
                            ' No global match, so a new global string ID is allocated for the
                            ' original language.
                            StId = gdb.NewStringId(IdOrigLang)
                        End If


                        ' Covers every translation of this project string, the original language
                        ' included, so all of them attach to the same global string ID.
                        For Each t2 As ITranslation In MLProject.TranslationStore.TranslationsForID(textID)
                            textText = t2.Text
                            ' Get the language
                            Dim lng2 As MyCultureInfo = MLProject.Languages.GetByIetfTag(t2.IetfTag)
                            FoundGnLanguageId = lng2.GdbLanguageId
                            ' i is the accelerator position in the unstripped text and is stored
                            ' with the row. For example, "&Save" gives i = 0 and the text "Save";
                            ' with no "&", i is -1.
                            Dim i As Integer = textText.IndexOf("&"c)
                            If i >= 0 Then textText = Replace(textText, "&", "", 1, 1)

                            If textText.Length > 0 Then

                                Dim sqlInfo As String = "Error saving to global database" & vbNewLine & _
                                    "Lang=" & FoundGnLanguageId & vbNewLine & _
                                    "G-ID=" & StId & vbNewLine & _
                                    "Text=" & textText
                                Try
                                    'There have been cases of prefixed text being deleted from the database on network problems
                                    'It is not clear whether this happened due to the prefix insertion in AddTranslation.

                                    gdb.GeneralTexts_FillByStringIDAndLanguageIDAndText(StId, FoundGnLanguageId, textText)

                                    If gdb.GeneralTexts.Count = 0 Then

                                        gdb.GeneralTexts_FillByStringIDAndLanguageID(StId, FoundGnLanguageId)
                                        ' PreferredTranslation is True only when the global string has no text at
                                        ' all yet in this language.
                                        Dim PreferredTranslation As Boolean = gdb.GeneralTexts.Count = 0

                                        ' A text row needs the global string's ID row. Without
                                        ' one, the text is skipped.
                                        gdb.GeneralIds_FillByStringID(StId)
                                        If gdb.GeneralIds.Count > 0 Then
                                            Dim idR As IGdbGeneralIdsRow = gdb.GeneralIds(0)
                                            Dim lngR As IGdbLanguagesRow = gdb.Languages.FindByIetfTag(t2.IetfTag)
                                            Dim textR As IGdbGeneralTextsRow = gdb.GeneralTexts.AddGeneralTextsRow(idR, lngR, textText, i, PreferredTranslation)
                                            ' -1 means no accelerator, so the position is stored
                                            ' as null rather than -1.
                                            If i < 0 Then textR.SetAcceleratorPositionNull()
                                            gdb.GeneralTexts_Update(textR)
                                            ' The word index is keyed by the largest TextID read
                                            ' after the update, which is taken as the ID of the
                                            ' row just written.
                                            Dim maxTextId As Integer = gdb.GeneralTexts_GetMaxTextID()
                                            gdb.AddWordIndex(textText, lng2.GdbNeutralId, lng2.CultureInfo, maxTextId)
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' Reports the failing language, global ID and text, then
                                    ' carries on with the next translation.
                                    ShowErrorAndCleanUp(ex, sqlInfo, True)
                                End Try

                            End If
                        Next

                    End If

                End If

                IncrementProgressBar()

            Next

        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
            Exit Sub
        Finally
            ShowProjectsList()
        End Try

    End Sub


    ''' <summary>
    ''' Refreshes the control's texts through ml_UpdateControls whenever the language changes.
    ''' </summary>
    Private Sub LanguageChangedHandler()

        ml_UpdateControls()

    End Sub

End Class
