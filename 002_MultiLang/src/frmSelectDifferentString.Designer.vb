Partial Class frmSelectDifferentString
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectDifferentString))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblComponentCaption = New System.Windows.Forms.Label()
        Me.lblPropertyCaption = New System.Windows.Forms.Label()
        Me.lblStringID = New System.Windows.Forms.Label()
        Me.lblProperty = New System.Windows.Forms.Label()
        Me.lblComponent = New System.Windows.Forms.Label()
        Me.lblStringIDCaption = New System.Windows.Forms.Label()
        Me.lblSelect = New System.Windows.Forms.Label()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.ilUpDown = New System.Windows.Forms.ImageList(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.dgvStrings = New System.Windows.Forms.DataGridView()
        Me.colStringID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.panelSearch = New System.Windows.Forms.Panel()
        Me.chkWholeText = New System.Windows.Forms.CheckBox()
        Me.ilWide = New System.Windows.Forms.ImageList(Me.components)
        Me.chkCaseSensitive = New System.Windows.Forms.CheckBox()
        Me.btFindPrev = New System.Windows.Forms.Button()
        Me.ilToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.btFindNext = New System.Windows.Forms.Button()
        Me.txtFind = New System.Windows.Forms.TextBox()
        Me.lblFind = New System.Windows.Forms.Label()
        CType(Me.dgvStrings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AccessibleDescription = ""
        Me.lblTitle.AccessibleName = ""
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.2!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblTitle, "")
        Me.HelpProvider1.SetHelpString(Me.lblTitle, "")
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(7, 7)
        Me.lblTitle.Name = "lblTitle"
        Me.HelpProvider1.SetShowHelp(Me.lblTitle, False)
        Me.lblTitle.Size = New System.Drawing.Size(356, 31)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Select a different String ID"
        '
        'lblComponentCaption
        '
        Me.lblComponentCaption.AccessibleDescription = ""
        Me.lblComponentCaption.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.lblComponentCaption, "")
        Me.HelpProvider1.SetHelpString(Me.lblComponentCaption, "")
        Me.lblComponentCaption.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblComponentCaption.Location = New System.Drawing.Point(7, 55)
        Me.lblComponentCaption.Name = "lblComponentCaption"
        Me.HelpProvider1.SetShowHelp(Me.lblComponentCaption, False)
        Me.lblComponentCaption.Size = New System.Drawing.Size(136, 18)
        Me.lblComponentCaption.TabIndex = 1
        Me.lblComponentCaption.Text = "Component"
        '
        'lblPropertyCaption
        '
        Me.lblPropertyCaption.AccessibleDescription = ""
        Me.lblPropertyCaption.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.lblPropertyCaption, "")
        Me.HelpProvider1.SetHelpString(Me.lblPropertyCaption, "")
        Me.lblPropertyCaption.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPropertyCaption.Location = New System.Drawing.Point(7, 80)
        Me.lblPropertyCaption.Name = "lblPropertyCaption"
        Me.HelpProvider1.SetShowHelp(Me.lblPropertyCaption, False)
        Me.lblPropertyCaption.Size = New System.Drawing.Size(136, 17)
        Me.lblPropertyCaption.TabIndex = 2
        Me.lblPropertyCaption.Text = "Property"
        '
        'lblStringID
        '
        Me.lblStringID.AccessibleDescription = ""
        Me.lblStringID.AccessibleName = ""
        Me.lblStringID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStringID.BackColor = System.Drawing.SystemColors.Window
        Me.lblStringID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me.lblStringID, "")
        Me.HelpProvider1.SetHelpString(Me.lblStringID, "")
        Me.lblStringID.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblStringID.Location = New System.Drawing.Point(147, 104)
        Me.lblStringID.Name = "lblStringID"
        Me.HelpProvider1.SetShowHelp(Me.lblStringID, False)
        Me.lblStringID.Size = New System.Drawing.Size(234, 17)
        Me.lblStringID.TabIndex = 6
        '
        'lblProperty
        '
        Me.lblProperty.AccessibleDescription = ""
        Me.lblProperty.AccessibleName = ""
        Me.lblProperty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProperty.BackColor = System.Drawing.SystemColors.Window
        Me.lblProperty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me.lblProperty, "")
        Me.HelpProvider1.SetHelpString(Me.lblProperty, "")
        Me.lblProperty.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblProperty.Location = New System.Drawing.Point(147, 80)
        Me.lblProperty.Name = "lblProperty"
        Me.HelpProvider1.SetShowHelp(Me.lblProperty, False)
        Me.lblProperty.Size = New System.Drawing.Size(234, 17)
        Me.lblProperty.TabIndex = 5
        '
        'lblComponent
        '
        Me.lblComponent.AccessibleDescription = ""
        Me.lblComponent.AccessibleName = ""
        Me.lblComponent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblComponent.BackColor = System.Drawing.SystemColors.Window
        Me.lblComponent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me.lblComponent, "")
        Me.HelpProvider1.SetHelpString(Me.lblComponent, "")
        Me.lblComponent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblComponent.Location = New System.Drawing.Point(147, 55)
        Me.lblComponent.Name = "lblComponent"
        Me.HelpProvider1.SetShowHelp(Me.lblComponent, False)
        Me.lblComponent.Size = New System.Drawing.Size(234, 18)
        Me.lblComponent.TabIndex = 4
        '
        'lblStringIDCaption
        '
        Me.lblStringIDCaption.AccessibleDescription = ""
        Me.lblStringIDCaption.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.lblStringIDCaption, "")
        Me.HelpProvider1.SetHelpString(Me.lblStringIDCaption, "")
        Me.lblStringIDCaption.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblStringIDCaption.Location = New System.Drawing.Point(7, 104)
        Me.lblStringIDCaption.Name = "lblStringIDCaption"
        Me.HelpProvider1.SetShowHelp(Me.lblStringIDCaption, False)
        Me.lblStringIDCaption.Size = New System.Drawing.Size(136, 17)
        Me.lblStringIDCaption.TabIndex = 3
        Me.lblStringIDCaption.Text = "Current String ID"
        '
        'lblSelect
        '
        Me.lblSelect.AccessibleDescription = ""
        Me.lblSelect.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.lblSelect, "")
        Me.HelpProvider1.SetHelpString(Me.lblSelect, "")
        Me.lblSelect.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSelect.Location = New System.Drawing.Point(7, 132)
        Me.lblSelect.Name = "lblSelect"
        Me.HelpProvider1.SetShowHelp(Me.lblSelect, False)
        Me.lblSelect.Size = New System.Drawing.Size(356, 17)
        Me.lblSelect.TabIndex = 7
        Me.lblSelect.Text = "Select a string from the table"
        '
        'btHelp
        '
        Me.btHelp.AccessibleDescription = ""
        Me.btHelp.AccessibleName = ""
        Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(7, 416)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(80, 28)
        Me.btHelp.TabIndex = 9
        Me.btHelp.Text = "Help"
        '
        'btOK
        '
        Me.btOK.AccessibleDescription = ""
        Me.btOK.AccessibleName = ""
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.HelpProvider1.SetHelpKeyword(Me.btOK, "")
        Me.HelpProvider1.SetHelpString(Me.btOK, "")
        Me.btOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btOK.Location = New System.Drawing.Point(301, 416)
        Me.btOK.Name = "btOK"
        Me.HelpProvider1.SetShowHelp(Me.btOK, False)
        Me.btOK.Size = New System.Drawing.Size(80, 28)
        Me.btOK.TabIndex = 10
        Me.btOK.Text = "OK"
        '
        'btCancel
        '
        Me.btCancel.AccessibleDescription = ""
        Me.btCancel.AccessibleName = ""
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btCancel, "")
        Me.HelpProvider1.SetHelpString(Me.btCancel, "")
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(215, 416)
        Me.btCancel.Name = "btCancel"
        Me.HelpProvider1.SetShowHelp(Me.btCancel, False)
        Me.btCancel.Size = New System.Drawing.Size(80, 28)
        Me.btCancel.TabIndex = 11
        Me.btCancel.Text = "Cancel"
        '
        'ilUpDown
        '
        Me.ilUpDown.ImageStream = CType(resources.GetObject("ilUpDown.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilUpDown.TransparentColor = System.Drawing.Color.Transparent
        Me.ilUpDown.Images.SetKeyName(0, "")
        Me.ilUpDown.Images.SetKeyName(1, "")
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'dgvStrings
        '
        Me.dgvStrings.AllowUserToAddRows = False
        Me.dgvStrings.AllowUserToDeleteRows = False
        Me.dgvStrings.AllowUserToResizeRows = False
        Me.dgvStrings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvStrings.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvStrings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvStrings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStrings.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colStringID, Me.colText})
        Me.dgvStrings.Location = New System.Drawing.Point(7, 152)
        Me.dgvStrings.Name = "dgvStrings"
        Me.dgvStrings.RowHeadersVisible = False
        Me.dgvStrings.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvStrings.Size = New System.Drawing.Size(373, 230)
        Me.dgvStrings.TabIndex = 13
        '
        'colStringID
        '
        Me.colStringID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colStringID.DataPropertyName = "ID"
        Me.colStringID.FillWeight = 50.0!
        Me.colStringID.HeaderText = "String ID"
        Me.colStringID.Name = "colStringID"
        Me.colStringID.ReadOnly = True
        '
        'colText
        '
        Me.colText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colText.DataPropertyName = "Text"
        Me.colText.HeaderText = "Text"
        Me.colText.Name = "colText"
        Me.colText.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn1.FillWeight = 30.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "String ID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Text"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'panelSearch
        '
        Me.panelSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelSearch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelSearch.Controls.Add(Me.chkWholeText)
        Me.panelSearch.Controls.Add(Me.chkCaseSensitive)
        Me.panelSearch.Controls.Add(Me.btFindPrev)
        Me.panelSearch.Controls.Add(Me.btFindNext)
        Me.panelSearch.Controls.Add(Me.txtFind)
        Me.panelSearch.Controls.Add(Me.lblFind)
        Me.panelSearch.Location = New System.Drawing.Point(7, 389)
        Me.panelSearch.Name = "panelSearch"
        Me.panelSearch.Size = New System.Drawing.Size(371, 26)
        Me.panelSearch.TabIndex = 16
        '
        'chkWholeText
        '
        Me.chkWholeText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkWholeText.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkWholeText.ImageIndex = 3
        Me.chkWholeText.ImageList = Me.ilWide
        Me.chkWholeText.Location = New System.Drawing.Point(317, 1)
        Me.chkWholeText.Name = "chkWholeText"
        Me.chkWholeText.Size = New System.Drawing.Size(44, 20)
        Me.chkWholeText.TabIndex = 21
        Me.chkWholeText.UseVisualStyleBackColor = True
        '
        'ilWide
        '
        Me.ilWide.ImageStream = CType(resources.GetObject("ilWide.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilWide.TransparentColor = System.Drawing.Color.White
        Me.ilWide.Images.SetKeyName(0, "CaseSensi.bmp")
        Me.ilWide.Images.SetKeyName(1, "CaseInsensi.bmp")
        Me.ilWide.Images.SetKeyName(2, "AllText.bmp")
        Me.ilWide.Images.SetKeyName(3, "PartText.bmp")
        '
        'chkCaseSensitive
        '
        Me.chkCaseSensitive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCaseSensitive.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkCaseSensitive.ImageIndex = 1
        Me.chkCaseSensitive.ImageList = Me.ilWide
        Me.chkCaseSensitive.Location = New System.Drawing.Point(267, 1)
        Me.chkCaseSensitive.Name = "chkCaseSensitive"
        Me.chkCaseSensitive.Size = New System.Drawing.Size(44, 20)
        Me.chkCaseSensitive.TabIndex = 20
        Me.chkCaseSensitive.UseVisualStyleBackColor = True
        '
        'btFindPrev
        '
        Me.btFindPrev.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFindPrev.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btFindPrev.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btFindPrev.ImageIndex = 9
        Me.btFindPrev.ImageList = Me.ilToolbar
        Me.btFindPrev.Location = New System.Drawing.Point(240, 1)
        Me.btFindPrev.Name = "btFindPrev"
        Me.btFindPrev.Size = New System.Drawing.Size(21, 20)
        Me.btFindPrev.TabIndex = 19
        Me.btFindPrev.UseVisualStyleBackColor = True
        '
        'ilToolbar
        '
        Me.ilToolbar.ImageStream = CType(resources.GetObject("ilToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilToolbar.TransparentColor = System.Drawing.Color.Silver
        Me.ilToolbar.Images.SetKeyName(0, "")
        Me.ilToolbar.Images.SetKeyName(1, "")
        Me.ilToolbar.Images.SetKeyName(2, "")
        Me.ilToolbar.Images.SetKeyName(3, "")
        Me.ilToolbar.Images.SetKeyName(4, "")
        Me.ilToolbar.Images.SetKeyName(5, "")
        Me.ilToolbar.Images.SetKeyName(6, "")
        Me.ilToolbar.Images.SetKeyName(7, "FirefoxClose.bmp")
        Me.ilToolbar.Images.SetKeyName(8, "SearchNext.bmp")
        Me.ilToolbar.Images.SetKeyName(9, "SearchPrev.bmp")
        Me.ilToolbar.Images.SetKeyName(10, "Search.bmp")
        Me.ilToolbar.Images.SetKeyName(11, "ColumnSizeMode.bmp")
        '
        'btFindNext
        '
        Me.btFindNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFindNext.FlatAppearance.BorderSize = 0
        Me.btFindNext.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btFindNext.ImageIndex = 8
        Me.btFindNext.ImageList = Me.ilToolbar
        Me.btFindNext.Location = New System.Drawing.Point(213, 1)
        Me.btFindNext.Name = "btFindNext"
        Me.btFindNext.Size = New System.Drawing.Size(21, 20)
        Me.btFindNext.TabIndex = 18
        Me.btFindNext.UseVisualStyleBackColor = True
        '
        'txtFind
        '
        Me.txtFind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFind.Location = New System.Drawing.Point(63, 1)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(144, 20)
        Me.txtFind.TabIndex = 17
        '
        'lblFind
        '
        Me.lblFind.Location = New System.Drawing.Point(1, 1)
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(56, 20)
        Me.lblFind.TabIndex = 16
        Me.lblFind.Text = "Find:"
        Me.lblFind.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmSelectDifferentString
        '
        Me.AcceptButton = Me.btOK
        Me.AccessibleDescription = ""
        Me.AccessibleName = ""
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(387, 450)
        Me.Controls.Add(Me.panelSearch)
        Me.Controls.Add(Me.dgvStrings)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.lblSelect)
        Me.Controls.Add(Me.lblStringID)
        Me.Controls.Add(Me.lblProperty)
        Me.Controls.Add(Me.lblComponent)
        Me.Controls.Add(Me.lblStringIDCaption)
        Me.Controls.Add(Me.lblPropertyCaption)
        Me.Controls.Add(Me.lblComponentCaption)
        Me.Controls.Add(Me.lblTitle)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Select_String_ID_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectDifferentString"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select a different String ID"
        CType(Me.dgvStrings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelSearch.ResumeLayout(False)
        Me.panelSearch.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblComponentCaption As System.Windows.Forms.Label
    Friend WithEvents lblPropertyCaption As System.Windows.Forms.Label
    Friend WithEvents lblStringID As System.Windows.Forms.Label
    Friend WithEvents lblProperty As System.Windows.Forms.Label
    Friend WithEvents lblComponent As System.Windows.Forms.Label
    Friend WithEvents lblStringIDCaption As System.Windows.Forms.Label
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents ilUpDown As System.Windows.Forms.ImageList
    Friend WithEvents dgvStrings As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStringID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents panelSearch As System.Windows.Forms.Panel
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents lblFind As System.Windows.Forms.Label
    Friend WithEvents ilWide As System.Windows.Forms.ImageList
    Friend WithEvents ilToolbar As System.Windows.Forms.ImageList
    Friend WithEvents chkWholeText As System.Windows.Forms.CheckBox
    Friend WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents btFindPrev As System.Windows.Forms.Button
    Friend WithEvents btFindNext As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
