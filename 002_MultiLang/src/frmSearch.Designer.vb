Partial Friend Class frmSearch
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblSearchDialog As System.Windows.Forms.Label
    Friend WithEvents lblSearchFor As System.Windows.Forms.Label
    Friend WithEvents cboSearchText As System.Windows.Forms.ComboBox
    Friend WithEvents frameWhere As System.Windows.Forms.GroupBox
    Friend WithEvents frameDirection As System.Windows.Forms.GroupBox
    Friend WithEvents frameLanguage As System.Windows.Forms.GroupBox
    Friend WithEvents optControls As System.Windows.Forms.RadioButton
    Friend WithEvents optSourceCode As System.Windows.Forms.RadioButton
    Friend WithEvents optBoth As System.Windows.Forms.RadioButton
    Friend WithEvents optDown As System.Windows.Forms.RadioButton
    Friend WithEvents optUp As System.Windows.Forms.RadioButton
    Friend WithEvents optCurrentText As System.Windows.Forms.RadioButton
    Friend WithEvents optAllLanguages As System.Windows.Forms.RadioButton
    Friend WithEvents optAllLangsAndCurrentText As System.Windows.Forms.RadioButton
    Friend WithEvents optSelectedLanguage As System.Windows.Forms.RadioButton
    Friend WithEvents cboLanguages As System.Windows.Forms.ComboBox
    Friend WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents chkSearchHidden As System.Windows.Forms.CheckBox
    Friend WithEvents chkIgnoreAnd As System.Windows.Forms.CheckBox
    Friend WithEvents chkFullString As System.Windows.Forms.CheckBox
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btSearch As System.Windows.Forms.Button
    Friend WithEvents optAdditionalResources As System.Windows.Forms.RadioButton
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.lblSearchDialog = New System.Windows.Forms.Label
        Me.lblSearchFor = New System.Windows.Forms.Label
        Me.cboSearchText = New System.Windows.Forms.ComboBox
        Me.frameWhere = New System.Windows.Forms.GroupBox
        Me.optBoth = New System.Windows.Forms.RadioButton
        Me.optSourceCode = New System.Windows.Forms.RadioButton
        Me.optControls = New System.Windows.Forms.RadioButton
        Me.frameDirection = New System.Windows.Forms.GroupBox
        Me.optUp = New System.Windows.Forms.RadioButton
        Me.optDown = New System.Windows.Forms.RadioButton
        Me.frameLanguage = New System.Windows.Forms.GroupBox
        Me.cboLanguages = New System.Windows.Forms.ComboBox
        Me.optSelectedLanguage = New System.Windows.Forms.RadioButton
        Me.optAllLangsAndCurrentText = New System.Windows.Forms.RadioButton
        Me.optAllLanguages = New System.Windows.Forms.RadioButton
        Me.optCurrentText = New System.Windows.Forms.RadioButton
        Me.chkCaseSensitive = New System.Windows.Forms.CheckBox
        Me.chkSearchHidden = New System.Windows.Forms.CheckBox
        Me.chkIgnoreAnd = New System.Windows.Forms.CheckBox
        Me.chkFullString = New System.Windows.Forms.CheckBox
        Me.btHelp = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.btSearch = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.optAdditionalResources = New System.Windows.Forms.RadioButton
        Me.frameWhere.SuspendLayout()
        Me.frameDirection.SuspendLayout()
        Me.frameLanguage.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSearchDialog
        '
        Me.lblSearchDialog.AccessibleDescription = ""
        Me.lblSearchDialog.AccessibleName = ""
        Me.lblSearchDialog.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblSearchDialog, "")
        Me.HelpProvider1.SetHelpString(Me.lblSearchDialog, "")
        Me.lblSearchDialog.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSearchDialog.Location = New System.Drawing.Point(7, 7)
        Me.lblSearchDialog.Name = "lblSearchDialog"
        Me.HelpProvider1.SetShowHelp(Me.lblSearchDialog, False)
        Me.lblSearchDialog.Size = New System.Drawing.Size(373, 35)
        Me.lblSearchDialog.TabIndex = 0
        Me.lblSearchDialog.Text = "Search"
        '
        'lblSearchFor
        '
        Me.lblSearchFor.AccessibleDescription = ""
        Me.lblSearchFor.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.lblSearchFor, "")
        Me.HelpProvider1.SetHelpString(Me.lblSearchFor, "")
        Me.lblSearchFor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSearchFor.Location = New System.Drawing.Point(7, 42)
        Me.lblSearchFor.Name = "lblSearchFor"
        Me.HelpProvider1.SetShowHelp(Me.lblSearchFor, False)
        Me.lblSearchFor.Size = New System.Drawing.Size(346, 13)
        Me.lblSearchFor.TabIndex = 1
        Me.lblSearchFor.Text = "Search for ..."
        '
        'cboSearchText
        '
        Me.cboSearchText.AccessibleDescription = ""
        Me.cboSearchText.AccessibleName = ""
        Me.cboSearchText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSearchText.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cboSearchText, "")
        Me.HelpProvider1.SetHelpString(Me.cboSearchText, "")
        Me.cboSearchText.Location = New System.Drawing.Point(7, 55)
        Me.cboSearchText.Name = "cboSearchText"
        Me.HelpProvider1.SetShowHelp(Me.cboSearchText, False)
        Me.cboSearchText.Size = New System.Drawing.Size(446, 21)
        Me.cboSearchText.TabIndex = 2
        '
        'frameWhere
        '
        Me.frameWhere.AccessibleDescription = ""
        Me.frameWhere.AccessibleName = ""
        Me.frameWhere.Controls.Add(Me.optAdditionalResources)
        Me.frameWhere.Controls.Add(Me.optBoth)
        Me.frameWhere.Controls.Add(Me.optSourceCode)
        Me.frameWhere.Controls.Add(Me.optControls)
        Me.frameWhere.ForeColor = System.Drawing.Color.Black
        Me.HelpProvider1.SetHelpKeyword(Me.frameWhere, "")
        Me.HelpProvider1.SetHelpString(Me.frameWhere, "")
        Me.frameWhere.Location = New System.Drawing.Point(7, 83)
        Me.frameWhere.Name = "frameWhere"
        Me.HelpProvider1.SetShowHelp(Me.frameWhere, False)
        Me.frameWhere.Size = New System.Drawing.Size(166, 106)
        Me.frameWhere.TabIndex = 3
        Me.frameWhere.TabStop = False
        Me.frameWhere.Text = "Where to search"
        '
        'optBoth
        '
        Me.optBoth.AccessibleDescription = ""
        Me.optBoth.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optBoth, "")
        Me.HelpProvider1.SetHelpString(Me.optBoth, "")
        Me.optBoth.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optBoth.Location = New System.Drawing.Point(7, 77)
        Me.optBoth.Name = "optBoth"
        Me.HelpProvider1.SetShowHelp(Me.optBoth, False)
        Me.optBoth.Size = New System.Drawing.Size(153, 21)
        Me.optBoth.TabIndex = 2
        Me.optBoth.Text = "in All"
        '
        'optSourceCode
        '
        Me.optSourceCode.AccessibleDescription = ""
        Me.optSourceCode.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optSourceCode, "")
        Me.HelpProvider1.SetHelpString(Me.optSourceCode, "")
        Me.optSourceCode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optSourceCode.Location = New System.Drawing.Point(7, 35)
        Me.optSourceCode.Name = "optSourceCode"
        Me.HelpProvider1.SetShowHelp(Me.optSourceCode, False)
        Me.optSourceCode.Size = New System.Drawing.Size(153, 21)
        Me.optSourceCode.TabIndex = 1
        Me.optSourceCode.Text = "in Source Code"
        '
        'optControls
        '
        Me.optControls.AccessibleDescription = ""
        Me.optControls.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optControls, "")
        Me.HelpProvider1.SetHelpString(Me.optControls, "")
        Me.optControls.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optControls.Location = New System.Drawing.Point(7, 14)
        Me.optControls.Name = "optControls"
        Me.HelpProvider1.SetShowHelp(Me.optControls, False)
        Me.optControls.Size = New System.Drawing.Size(153, 21)
        Me.optControls.TabIndex = 0
        Me.optControls.Text = "in Controls"
        '
        'frameDirection
        '
        Me.frameDirection.AccessibleDescription = ""
        Me.frameDirection.AccessibleName = ""
        Me.frameDirection.Controls.Add(Me.optUp)
        Me.frameDirection.Controls.Add(Me.optDown)
        Me.frameDirection.ForeColor = System.Drawing.Color.Black
        Me.HelpProvider1.SetHelpKeyword(Me.frameDirection, "")
        Me.HelpProvider1.SetHelpString(Me.frameDirection, "")
        Me.frameDirection.Location = New System.Drawing.Point(8, 193)
        Me.frameDirection.Name = "frameDirection"
        Me.HelpProvider1.SetShowHelp(Me.frameDirection, False)
        Me.frameDirection.Size = New System.Drawing.Size(166, 63)
        Me.frameDirection.TabIndex = 4
        Me.frameDirection.TabStop = False
        Me.frameDirection.Text = "Search Direction"
        '
        'optUp
        '
        Me.optUp.AccessibleDescription = ""
        Me.optUp.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optUp, "")
        Me.HelpProvider1.SetHelpString(Me.optUp, "")
        Me.optUp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optUp.Location = New System.Drawing.Point(7, 35)
        Me.optUp.Name = "optUp"
        Me.HelpProvider1.SetShowHelp(Me.optUp, False)
        Me.optUp.Size = New System.Drawing.Size(153, 21)
        Me.optUp.TabIndex = 4
        Me.optUp.Text = "Up"
        '
        'optDown
        '
        Me.optDown.AccessibleDescription = ""
        Me.optDown.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optDown, "")
        Me.HelpProvider1.SetHelpString(Me.optDown, "")
        Me.optDown.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optDown.Location = New System.Drawing.Point(7, 14)
        Me.optDown.Name = "optDown"
        Me.HelpProvider1.SetShowHelp(Me.optDown, False)
        Me.optDown.Size = New System.Drawing.Size(153, 21)
        Me.optDown.TabIndex = 3
        Me.optDown.Text = "Down"
        '
        'frameLanguage
        '
        Me.frameLanguage.AccessibleDescription = ""
        Me.frameLanguage.AccessibleName = ""
        Me.frameLanguage.Controls.Add(Me.cboLanguages)
        Me.frameLanguage.Controls.Add(Me.optSelectedLanguage)
        Me.frameLanguage.Controls.Add(Me.optAllLangsAndCurrentText)
        Me.frameLanguage.Controls.Add(Me.optAllLanguages)
        Me.frameLanguage.Controls.Add(Me.optCurrentText)
        Me.frameLanguage.ForeColor = System.Drawing.Color.Black
        Me.HelpProvider1.SetHelpKeyword(Me.frameLanguage, "")
        Me.HelpProvider1.SetHelpString(Me.frameLanguage, "")
        Me.frameLanguage.Location = New System.Drawing.Point(180, 83)
        Me.frameLanguage.Name = "frameLanguage"
        Me.HelpProvider1.SetShowHelp(Me.frameLanguage, False)
        Me.frameLanguage.Size = New System.Drawing.Size(273, 125)
        Me.frameLanguage.TabIndex = 5
        Me.frameLanguage.TabStop = False
        Me.frameLanguage.Text = "Language to search"
        '
        'cboLanguages
        '
        Me.cboLanguages.AccessibleDescription = ""
        Me.cboLanguages.AccessibleName = ""
        Me.cboLanguages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLanguages.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cboLanguages, "")
        Me.HelpProvider1.SetHelpString(Me.cboLanguages, "")
        Me.cboLanguages.Location = New System.Drawing.Point(7, 98)
        Me.cboLanguages.Name = "cboLanguages"
        Me.HelpProvider1.SetShowHelp(Me.cboLanguages, False)
        Me.cboLanguages.Size = New System.Drawing.Size(260, 21)
        Me.cboLanguages.TabIndex = 8
        '
        'optSelectedLanguage
        '
        Me.optSelectedLanguage.AccessibleDescription = ""
        Me.optSelectedLanguage.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optSelectedLanguage, "")
        Me.HelpProvider1.SetHelpString(Me.optSelectedLanguage, "")
        Me.optSelectedLanguage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optSelectedLanguage.Location = New System.Drawing.Point(7, 77)
        Me.optSelectedLanguage.Name = "optSelectedLanguage"
        Me.HelpProvider1.SetShowHelp(Me.optSelectedLanguage, False)
        Me.optSelectedLanguage.Size = New System.Drawing.Size(260, 21)
        Me.optSelectedLanguage.TabIndex = 7
        Me.optSelectedLanguage.Text = "Selected language"
        '
        'optAllLangsAndCurrentText
        '
        Me.optAllLangsAndCurrentText.AccessibleDescription = ""
        Me.optAllLangsAndCurrentText.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optAllLangsAndCurrentText, "")
        Me.HelpProvider1.SetHelpString(Me.optAllLangsAndCurrentText, "")
        Me.optAllLangsAndCurrentText.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optAllLangsAndCurrentText.Location = New System.Drawing.Point(7, 56)
        Me.optAllLangsAndCurrentText.Name = "optAllLangsAndCurrentText"
        Me.HelpProvider1.SetShowHelp(Me.optAllLangsAndCurrentText, False)
        Me.optAllLangsAndCurrentText.Size = New System.Drawing.Size(260, 21)
        Me.optAllLangsAndCurrentText.TabIndex = 6
        Me.optAllLangsAndCurrentText.Text = "All languages and current text"
        '
        'optAllLanguages
        '
        Me.optAllLanguages.AccessibleDescription = ""
        Me.optAllLanguages.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optAllLanguages, "")
        Me.HelpProvider1.SetHelpString(Me.optAllLanguages, "")
        Me.optAllLanguages.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optAllLanguages.Location = New System.Drawing.Point(7, 35)
        Me.optAllLanguages.Name = "optAllLanguages"
        Me.HelpProvider1.SetShowHelp(Me.optAllLanguages, False)
        Me.optAllLanguages.Size = New System.Drawing.Size(260, 20)
        Me.optAllLanguages.TabIndex = 5
        Me.optAllLanguages.Text = "All languages"
        '
        'optCurrentText
        '
        Me.optCurrentText.AccessibleDescription = ""
        Me.optCurrentText.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optCurrentText, "")
        Me.HelpProvider1.SetHelpString(Me.optCurrentText, "")
        Me.optCurrentText.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optCurrentText.Location = New System.Drawing.Point(7, 14)
        Me.optCurrentText.Name = "optCurrentText"
        Me.HelpProvider1.SetShowHelp(Me.optCurrentText, False)
        Me.optCurrentText.Size = New System.Drawing.Size(260, 21)
        Me.optCurrentText.TabIndex = 4
        Me.optCurrentText.Text = "Current text in project"
        '
        'chkCaseSensitive
        '
        Me.chkCaseSensitive.AccessibleDescription = ""
        Me.chkCaseSensitive.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.chkCaseSensitive, "")
        Me.HelpProvider1.SetHelpString(Me.chkCaseSensitive, "")
        Me.chkCaseSensitive.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkCaseSensitive.Location = New System.Drawing.Point(15, 265)
        Me.chkCaseSensitive.Name = "chkCaseSensitive"
        Me.HelpProvider1.SetShowHelp(Me.chkCaseSensitive, False)
        Me.chkCaseSensitive.Size = New System.Drawing.Size(220, 20)
        Me.chkCaseSensitive.TabIndex = 6
        Me.chkCaseSensitive.Text = "Case Sensitive"
        '
        'chkSearchHidden
        '
        Me.chkSearchHidden.AccessibleDescription = ""
        Me.chkSearchHidden.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.chkSearchHidden, "")
        Me.HelpProvider1.SetHelpString(Me.chkSearchHidden, "")
        Me.chkSearchHidden.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkSearchHidden.Location = New System.Drawing.Point(15, 325)
        Me.chkSearchHidden.Name = "chkSearchHidden"
        Me.HelpProvider1.SetShowHelp(Me.chkSearchHidden, False)
        Me.chkSearchHidden.Size = New System.Drawing.Size(220, 21)
        Me.chkSearchHidden.TabIndex = 7
        Me.chkSearchHidden.Text = "also search in hidden strings"
        '
        'chkIgnoreAnd
        '
        Me.chkIgnoreAnd.AccessibleDescription = ""
        Me.chkIgnoreAnd.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.chkIgnoreAnd, "")
        Me.HelpProvider1.SetHelpString(Me.chkIgnoreAnd, "")
        Me.chkIgnoreAnd.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkIgnoreAnd.Location = New System.Drawing.Point(15, 305)
        Me.chkIgnoreAnd.Name = "chkIgnoreAnd"
        Me.HelpProvider1.SetShowHelp(Me.chkIgnoreAnd, False)
        Me.chkIgnoreAnd.Size = New System.Drawing.Size(220, 21)
        Me.chkIgnoreAnd.TabIndex = 8
        Me.chkIgnoreAnd.Text = "Ignore && character"
        '
        'chkFullString
        '
        Me.chkFullString.AccessibleDescription = ""
        Me.chkFullString.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.chkFullString, "")
        Me.HelpProvider1.SetHelpString(Me.chkFullString, "")
        Me.chkFullString.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkFullString.Location = New System.Drawing.Point(15, 285)
        Me.chkFullString.Name = "chkFullString"
        Me.HelpProvider1.SetShowHelp(Me.chkFullString, False)
        Me.chkFullString.Size = New System.Drawing.Size(220, 21)
        Me.chkFullString.TabIndex = 9
        Me.chkFullString.Text = "Full string only"
        '
        'btHelp
        '
        Me.btHelp.AccessibleDescription = ""
        Me.btHelp.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(360, 253)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(93, 28)
        Me.btHelp.TabIndex = 10
        Me.btHelp.Text = "Help"
        '
        'btCancel
        '
        Me.btCancel.AccessibleDescription = ""
        Me.btCancel.AccessibleName = ""
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btCancel, "")
        Me.HelpProvider1.SetHelpString(Me.btCancel, "")
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(360, 287)
        Me.btCancel.Name = "btCancel"
        Me.HelpProvider1.SetShowHelp(Me.btCancel, False)
        Me.btCancel.Size = New System.Drawing.Size(93, 28)
        Me.btCancel.TabIndex = 11
        Me.btCancel.Text = "Cancel"
        '
        'btSearch
        '
        Me.btSearch.AccessibleDescription = ""
        Me.btSearch.AccessibleName = ""
        Me.btSearch.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.HelpProvider1.SetHelpKeyword(Me.btSearch, "")
        Me.HelpProvider1.SetHelpString(Me.btSearch, "")
        Me.btSearch.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btSearch.Location = New System.Drawing.Point(360, 322)
        Me.btSearch.Name = "btSearch"
        Me.HelpProvider1.SetShowHelp(Me.btSearch, False)
        Me.btSearch.Size = New System.Drawing.Size(93, 28)
        Me.btSearch.TabIndex = 12
        Me.btSearch.Text = "Search"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'optAdditionalResources
        '
        Me.optAdditionalResources.AccessibleDescription = ""
        Me.optAdditionalResources.AccessibleName = ""
        Me.optAdditionalResources.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.optAdditionalResources, "")
        Me.HelpProvider1.SetHelpString(Me.optAdditionalResources, "")
        Me.optAdditionalResources.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optAdditionalResources.Location = New System.Drawing.Point(7, 56)
        Me.optAdditionalResources.Name = "optAdditionalResources"
        Me.HelpProvider1.SetShowHelp(Me.optAdditionalResources, False)
        Me.optAdditionalResources.Size = New System.Drawing.Size(153, 21)
        Me.optAdditionalResources.TabIndex = 3
        Me.optAdditionalResources.Text = "in additional resources"
        '
        'frmSearch
        '
        Me.AcceptButton = Me.btSearch
        Me.AccessibleDescription = ""
        Me.AccessibleName = ""
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(461, 356)
        Me.Controls.Add(Me.btSearch)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.chkFullString)
        Me.Controls.Add(Me.chkIgnoreAnd)
        Me.Controls.Add(Me.chkSearchHidden)
        Me.Controls.Add(Me.chkCaseSensitive)
        Me.Controls.Add(Me.frameLanguage)
        Me.Controls.Add(Me.frameDirection)
        Me.Controls.Add(Me.frameWhere)
        Me.Controls.Add(Me.cboSearchText)
        Me.Controls.Add(Me.lblSearchFor)
        Me.Controls.Add(Me.lblSearchDialog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Search_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearch"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search"
        Me.frameWhere.ResumeLayout(False)
        Me.frameDirection.ResumeLayout(False)
        Me.frameLanguage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
