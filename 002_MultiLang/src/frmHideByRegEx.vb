' Presents a modal dialog that collects a regular expression and its filter options, then returns
' them through ByRef parameters. ShowFilterDialog loads the stored options from the current user's
' registry into the controls and calls LoadStrings to fill the combo box with the
' recent-expression history. It then shows the form, and on OK reads the controls back, saves the
' history and writes the options back. SetRegExString and the bInternalUpdate flag keep the combo
' text and the "full string" checkbox in step. Captions come from ml_UpdateControls, which reruns
' on every language change until the form is disposed.
Imports Microsoft.Win32

Friend Class frmHideByRegEx
    Inherits Form


    ''' <summary>
    ''' True only while SetRegExString writes cboRegEx.Text, so cboRegEx_SelectedIndexChanged
    ''' ignores the change that write may raise.
    ''' </summary>
    Private bInternalUpdate As Boolean = False

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        ml_UpdateControls()
        ' Captions are filled before subscribing, so the form is translated even if the language
        ' never changes while it is open.
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' subscribe
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    ' MODULE   : CFrmHideByRegEx
    ' *
    ' DATE AND TIME: 24.03.2008
    ' *
    ' DESCRIPTION: Form hide by regular expressions
    ' *
    Public Function ShowFilterDialog(ByRef RegExString As String, ByRef Action As enumFilterAction, ByRef CaseSensitive As Boolean, ByRef Prompted As Boolean, ByRef ComparedToWhat As enumSearchOption) As DialogResult

        Dim Key As RegistryKey

        DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' CreateSubKey opens the key or creates it, so on first use the GetValue calls return
        ' their defaults. The key stays open until Key.Close and is written only when the user
        ' confirms with OK.
        Key = Registry.CurrentUser.CreateSubKey(AddInSettings.RegKeySettings)
        '  Load the settings
        Action = Key.GetValue("FilterAction", enumFilterAction.faHide)
        Select Case Action
        Case enumFilterAction.faHide
            optHide.Checked = True
        Case enumFilterAction.faShow
            optShow.Checked = True
        Case enumFilterAction.faSelect
            optSelect.Checked = True
        Case enumFilterAction.faDeselect
            optUnselect.Checked = True
        End Select
        chkCaseSensitive.Checked = Key.GetValue("FilterCaseSensitive", False)
        chkPrompted.Checked = Key.GetValue("FilterPrompted", True)
        ComparedToWhat = Key.GetValue("FilterCompareTo", enumSearchOption.soStringOnly)
        Select Case ComparedToWhat
        Case enumSearchOption.soStringOnly
            optString.Checked = True
        Case enumSearchOption.soFullCodeLine
            optCodeLine.Checked = True
        End Select
        ' Runs after the options are applied; when history exists it may check chkFullString and
        ' replace the combo text with the newest entry.
        LoadStrings()
        ShowFilterDialog = ShowDialog()
        If ShowFilterDialog = System.Windows.Forms.DialogResult.OK Then
            ' Get settings
            If chkFullString.Checked Then
                ' Wraps the pattern in anchors only where they are missing, e.g. "abc" becomes
                ' "^abc$".
                RegExString = FullStringRegEx(cboRegEx.Text)
            Else
                RegExString = cboRegEx.Text
            End If
            If optHide.Checked Then
                Action = enumFilterAction.faHide
            ElseIf optShow.Checked Then
                Action = enumFilterAction.faShow
            ElseIf optSelect.Checked Then
                Action = enumFilterAction.faSelect
            ElseIf optUnselect.Checked Then
                Action = enumFilterAction.faDeselect
            End If
            CaseSensitive = chkCaseSensitive.Checked
            Prompted = chkPrompted.Checked
            If optString.Checked Then
                ComparedToWhat = enumSearchOption.soStringOnly
            Else
                ComparedToWhat = enumSearchOption.soFullCodeLine
            End If
            ' Save the settings
            StoreStrings(RegExString)
            Key.SetValue("FilterAction", CLng(Action))
            ' CLng turns True into -1 and False into 0.
            Key.SetValue("FilterCaseSensitive", CLng(CaseSensitive))
            Key.SetValue("FilterPrompted", CLng(Prompted))
            Key.SetValue("FilterCompareTo", CLng(ComparedToWhat))
        End If
        Key.Close()
    End Function


    Private ReadOnly Property RegExRegKey() As String
        Get
            RegExRegKey = AddInSettings.RegKeySettings & "\RecentRegEx"
        End Get
    End Property

    Private Sub cboRegEx_Click(sender As Object, e As EventArgs) Handles cboRegEx.Click
    End Sub


    ''' <summary>
    ''' Reads RegEx000, RegEx001 and so on, up to 50 entries, stopping at the first missing value,
    ''' so a gap hides every later entry.
    ''' </summary>
    Private Sub LoadStrings()

        Dim i As Integer
        Dim Value As String
        Dim Key As RegistryKey

        Key = Registry.CurrentUser.CreateSubKey(RegExRegKey)
        For i = 0 To 49
            Value = CStr(Key.GetValue(KeyString(i)))
            If Value Is Nothing Then
                Exit For
            Else
                cboRegEx.Items.Add(Value)
            End If
        Next
        Key.Close()
        If cboRegEx.Items.Count > 0 Then
            SetRegExString(CStr(cboRegEx.Items(0)))
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the history newest first: all values are deleted, NewString becomes RegEx000, and
    ''' the old items follow with empties and copies of NewString skipped, capped at 50 in total.
    ''' Example: items "a","b" with new "b" give RegEx000="b", RegEx001="a".
    ''' </summary>
    Private Sub StoreStrings(NewString As String)

        Dim i As Integer
        Dim Value As String
        Dim ValueName As String
        Dim Key As RegistryKey

        '  Delete all existing values
        Key = Registry.CurrentUser.CreateSubKey(RegExRegKey)
        For Each ValueName In Key.GetValueNames()
            Key.DeleteValue(ValueName)
        Next
        i = 0
        Key.SetValue(KeyString(i), NewString)
        i = i + 1
        For n As Integer = 0 To cboRegEx.Items.Count - 1

            Value = CStr(cboRegEx.Items(n))
            If Not String.IsNullOrEmpty(Value) Then
                If Value <> NewString Then
                    Key.SetValue(KeyString(i), Value)
                    i = i + 1
                    If i >= 50 Then Exit For
                End If
            End If
        Next
        Key.Close()
    End Sub


    ''' <summary>
    ''' Zero-pads to three digits, e.g. 7 gives "RegEx007".
    ''' </summary>
    Private Function KeyString(Index As Integer) As String

        KeyString = "RegEx" & Format(Index, "000")

    End Function

    Private Function FullStringRegEx(RegExString As String) As String
        Dim Result As String
        ' An empty pattern becomes "^$", which matches only empty strings.
        If RegExString.Length = 0 Then
            Result = "^$"
        Else
            Result = RegExString
            If Result(0) <> "^"c Then Result = "^" & Result
            If Result(Result.Length - 1) <> "$"c Then Result = Result & "$"
        End If
        FullStringRegEx = Result
    End Function


    ''' <summary>
    ''' Strips one leading "^" and one trailing "$" when both are present and returns True.
    ''' Otherwise the text is left unchanged and the result stays at its default False. "^$" becomes
    ''' "" with True; a lone "^" is too short to qualify.
    ''' </summary>
    Private Function CheckFullString(ByRef RegExString As String) As Boolean

        If RegExString.Length >= 2 AndAlso _
         RegExString(0) = "^"c AndAlso _
         RegExString(RegExString.Length - 1) = "$"c Then
            RegExString = RegExString.Substring(1, RegExString.Length - 2)
            CheckFullString = True
        End If
    End Function


    Private Sub cboRegEx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRegEx.SelectedIndexChanged
        Dim Index As Integer

        ' Skips the change raised by SetRegExString's own text write, which would otherwise
        ' reapply the already stripped text.
        If Not bInternalUpdate Then
            Index = cboRegEx.SelectedIndex
            If Index <> -1 Then
                SetRegExString(CStr(cboRegEx.Items(Index)))
            End If
        End If
    End Sub


    Private Sub SetRegExString(RegExString As String)

        ' Splits the stored pattern into the checkbox state and the bare text shown in the combo.
        bInternalUpdate = True
        chkFullString.Checked = CheckFullString(RegExString)
        cboRegEx.Text = RegExString
        bInternalUpdate = False
    End Sub


    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        Try
            ' The keyword comes from the HelpProvider setting for this form; any failure is shown
            ' in the error dialog instead of propagating.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch eX As Exception
            Dim CFormDebug As New frmError
            CFormDebug.ShowError(eX, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' ml_string takes a text number and the fallback text used when no translation is available.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Text = ml_string(767, "Filter using regular expressions")
        chkCaseSensitive.Text = ml_string(183, "Case Sensitive")
        chkFullString.Text = ml_string(186, "Full string only")
        chkPrompted.Text = ml_string(765, "Prompted")
        cmdCancel.Text = ml_string(43, "Cancel")
        cmdHelp.Text = ml_string(44, "Help")
        cmdOK.Text = ml_string(169, "Search")
        frameAction.Text = ml_string(1237, "Action")
        frameSearch.Text = ml_string(762, "Compare to")
        lblRegExCaption.Text = ml_string(756, "Search string using regular expressions")
        optCodeLine.Text = ml_string(764, "Source code line")
        optHide.Text = ml_string(761, "HIDE the source code string ")
        optSelect.Text = ml_string(759, "SELECT string for translation")
        optShow.Text = ml_string(760, "SHOW the source code string")
        optString.Text = ml_string(763, "String only")
        optUnselect.Text = ml_string(758, "DESELECT string for translaton")
    End Sub

    Private Sub frmHideByRegEx_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
        ' unsubscribe
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
