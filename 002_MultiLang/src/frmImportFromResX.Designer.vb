Partial Class frmImportFromResX
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    Friend WithEvents groupComponents As System.Windows.Forms.GroupBox
    Friend WithEvents btCompInvert As System.Windows.Forms.Button
    Friend WithEvents btCompNone As System.Windows.Forms.Button
    Friend WithEvents btCompAll As System.Windows.Forms.Button
    Friend WithEvents groupLanguages As System.Windows.Forms.GroupBox
    Friend WithEvents btLangInvert As System.Windows.Forms.Button
    Friend WithEvents btLangNone As System.Windows.Forms.Button
    Friend WithEvents btLangAll As System.Windows.Forms.Button
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvLanguages As System.Windows.Forms.DataGridView
    Friend WithEvents Selected As clsDgvCheckboxColumn
    Friend WithEvents colVisibleName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvComponents As System.Windows.Forms.DataGridView
    Friend WithEvents colComponentSelected As clsDgvCheckboxColumn
    Friend WithEvents colComponentName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportFromResX))
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.btLangInvert = New System.Windows.Forms.Button()
        Me.btLangNone = New System.Windows.Forms.Button()
        Me.btLangAll = New System.Windows.Forms.Button()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btImport = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.groupComponents = New System.Windows.Forms.GroupBox()
        Me.dgvComponents = New System.Windows.Forms.DataGridView()
        Me.colComponentSelected = New MultiLang.clsDgvCheckboxColumn()
        Me.colComponentName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btCompInvert = New System.Windows.Forms.Button()
        Me.btCompNone = New System.Windows.Forms.Button()
        Me.btCompAll = New System.Windows.Forms.Button()
        Me.groupLanguages = New System.Windows.Forms.GroupBox()
        Me.dgvLanguages = New System.Windows.Forms.DataGridView()
        Me.Selected = New MultiLang.clsDgvCheckboxColumn()
        Me.colVisibleName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.groupComponents.SuspendLayout()
        CType(Me.dgvComponents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupLanguages.SuspendLayout()
        CType(Me.dgvLanguages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'btLangInvert
        '
        Me.btLangInvert.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.btLangInvert, "")
        Me.HelpProvider1.SetHelpString(Me.btLangInvert, "")
        Me.btLangInvert.Image = CType(resources.GetObject("btLangInvert.Image"), System.Drawing.Image)
        Me.btLangInvert.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btLangInvert.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btLangInvert.Location = New System.Drawing.Point(204, 32)
        Me.btLangInvert.Name = "btLangInvert"
        Me.HelpProvider1.SetShowHelp(Me.btLangInvert, False)
        Me.btLangInvert.Size = New System.Drawing.Size(90, 24)
        Me.btLangInvert.TabIndex = 9
        Me.btLangInvert.Text = "Invert"
        '
        'btLangNone
        '
        Me.btLangNone.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.btLangNone, "")
        Me.HelpProvider1.SetHelpString(Me.btLangNone, "")
        Me.btLangNone.Image = CType(resources.GetObject("btLangNone.Image"), System.Drawing.Image)
        Me.btLangNone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btLangNone.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btLangNone.Location = New System.Drawing.Point(108, 32)
        Me.btLangNone.Name = "btLangNone"
        Me.HelpProvider1.SetShowHelp(Me.btLangNone, False)
        Me.btLangNone.Size = New System.Drawing.Size(90, 24)
        Me.btLangNone.TabIndex = 8
        Me.btLangNone.Text = "None"
        '
        'btLangAll
        '
        Me.btLangAll.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.btLangAll, "")
        Me.HelpProvider1.SetHelpString(Me.btLangAll, "")
        Me.btLangAll.Image = My.Resources.Resources.selectall
        Me.btLangAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btLangAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btLangAll.Location = New System.Drawing.Point(12, 32)
        Me.btLangAll.Name = "btLangAll"
        Me.HelpProvider1.SetShowHelp(Me.btLangAll, False)
        Me.btLangAll.Size = New System.Drawing.Size(90, 24)
        Me.btLangAll.TabIndex = 7
        Me.btLangAll.Text = "All"
        '
        'btHelp
        '
        Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btHelp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(9, 384)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(96, 32)
        Me.btHelp.TabIndex = 17
        Me.btHelp.Text = "Help"
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.btCancel, "")
        Me.HelpProvider1.SetHelpString(Me.btCancel, "")
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(429, 384)
        Me.btCancel.Name = "btCancel"
        Me.HelpProvider1.SetShowHelp(Me.btCancel, False)
        Me.btCancel.Size = New System.Drawing.Size(96, 32)
        Me.btCancel.TabIndex = 16
        Me.btCancel.Text = "Cancel"
        '
        'btImport
        '
        Me.btImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btImport.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btImport.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.btImport, "")
        Me.HelpProvider1.SetHelpString(Me.btImport, "")
        Me.btImport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btImport.Location = New System.Drawing.Point(533, 384)
        Me.btImport.Name = "btImport"
        Me.HelpProvider1.SetShowHelp(Me.btImport, False)
        Me.btImport.Size = New System.Drawing.Size(96, 32)
        Me.btImport.TabIndex = 15
        Me.btImport.Text = "Import"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.SystemColors.Info
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, "")
        Me.HelpProvider1.SetHelpString(Me.Label1, "")
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(5, 5)
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, False)
        Me.Label1.Size = New System.Drawing.Size(624, 33)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Import from ResX files"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'groupComponents
        '
        Me.groupComponents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupComponents.Controls.Add(Me.dgvComponents)
        Me.groupComponents.Controls.Add(Me.btCompInvert)
        Me.groupComponents.Controls.Add(Me.btCompNone)
        Me.groupComponents.Controls.Add(Me.btCompAll)
        Me.groupComponents.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupComponents.ForeColor = System.Drawing.Color.Black
        Me.groupComponents.Location = New System.Drawing.Point(325, 45)
        Me.groupComponents.Name = "groupComponents"
        Me.groupComponents.Size = New System.Drawing.Size(308, 330)
        Me.groupComponents.TabIndex = 19
        Me.groupComponents.TabStop = False
        Me.groupComponents.Text = "Select Components"
        '
        'dgvComponents
        '
        Me.dgvComponents.AllowUserToAddRows = False
        Me.dgvComponents.AllowUserToDeleteRows = False
        Me.dgvComponents.AllowUserToResizeRows = False
        Me.dgvComponents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvComponents.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvComponents.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvComponents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvComponents.ColumnHeadersVisible = False
        Me.dgvComponents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colComponentSelected, Me.colComponentName})
        Me.dgvComponents.Location = New System.Drawing.Point(12, 62)
        Me.dgvComponents.Name = "dgvComponents"
        Me.dgvComponents.RowHeadersVisible = False
        Me.dgvComponents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvComponents.Size = New System.Drawing.Size(282, 256)
        Me.dgvComponents.TabIndex = 42
        '
        'colComponentSelected
        '
        Me.colComponentSelected.DataPropertyName = "Selected"
        Me.colComponentSelected.HeaderText = ""
        Me.colComponentSelected.ImageChecked = CType(resources.GetObject("colComponentSelected.ImageChecked"), System.Drawing.Icon)
        Me.colComponentSelected.ImageUnchecked = CType(resources.GetObject("colComponentSelected.ImageUnchecked"), System.Drawing.Icon)
        Me.colComponentSelected.MinimumWidth = 21
        Me.colComponentSelected.Name = "colComponentSelected"
        Me.colComponentSelected.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colComponentSelected.ShowRightBorder = False
        Me.colComponentSelected.Width = 21
        '
        'colComponentName
        '
        Me.colComponentName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colComponentName.DataPropertyName = "InternalName"
        Me.colComponentName.HeaderText = "Language"
        Me.colComponentName.Name = "colComponentName"
        Me.colComponentName.ReadOnly = True
        '
        'btCompInvert
        '
        Me.btCompInvert.AccessibleDescription = ""
        Me.btCompInvert.AccessibleName = ""
        Me.btCompInvert.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCompInvert.Image = CType(resources.GetObject("btCompInvert.Image"), System.Drawing.Image)
        Me.btCompInvert.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCompInvert.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCompInvert.Location = New System.Drawing.Point(204, 32)
        Me.btCompInvert.Name = "btCompInvert"
        Me.btCompInvert.Size = New System.Drawing.Size(90, 24)
        Me.btCompInvert.TabIndex = 24
        Me.btCompInvert.Text = "Invert"
        '
        'btCompNone
        '
        Me.btCompNone.AccessibleDescription = ""
        Me.btCompNone.AccessibleName = ""
        Me.btCompNone.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCompNone.Image = CType(resources.GetObject("btCompNone.Image"), System.Drawing.Image)
        Me.btCompNone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCompNone.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCompNone.Location = New System.Drawing.Point(108, 32)
        Me.btCompNone.Name = "btCompNone"
        Me.btCompNone.Size = New System.Drawing.Size(90, 24)
        Me.btCompNone.TabIndex = 23
        Me.btCompNone.Text = "None"
        '
        'btCompAll
        '
        Me.btCompAll.AccessibleDescription = ""
        Me.btCompAll.AccessibleName = ""
        Me.btCompAll.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCompAll.Image = My.Resources.Resources.selectall
        Me.btCompAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCompAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCompAll.Location = New System.Drawing.Point(12, 32)
        Me.btCompAll.Name = "btCompAll"
        Me.btCompAll.Size = New System.Drawing.Size(90, 24)
        Me.btCompAll.TabIndex = 22
        Me.btCompAll.Text = "All"
        '
        'groupLanguages
        '
        Me.groupLanguages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.groupLanguages.Controls.Add(Me.dgvLanguages)
        Me.groupLanguages.Controls.Add(Me.btLangInvert)
        Me.groupLanguages.Controls.Add(Me.btLangNone)
        Me.groupLanguages.Controls.Add(Me.btLangAll)
        Me.groupLanguages.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupLanguages.ForeColor = System.Drawing.Color.Black
        Me.groupLanguages.Location = New System.Drawing.Point(5, 45)
        Me.groupLanguages.Name = "groupLanguages"
        Me.groupLanguages.Size = New System.Drawing.Size(308, 330)
        Me.groupLanguages.TabIndex = 18
        Me.groupLanguages.TabStop = False
        Me.groupLanguages.Text = "Select Languages"
        '
        'dgvLanguages
        '
        Me.dgvLanguages.AllowUserToAddRows = False
        Me.dgvLanguages.AllowUserToDeleteRows = False
        Me.dgvLanguages.AllowUserToResizeRows = False
        Me.dgvLanguages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLanguages.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLanguages.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLanguages.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLanguages.ColumnHeadersVisible = False
        Me.dgvLanguages.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selected, Me.colVisibleName})
        Me.dgvLanguages.Location = New System.Drawing.Point(12, 62)
        Me.dgvLanguages.Name = "dgvLanguages"
        Me.dgvLanguages.RowHeadersVisible = False
        Me.dgvLanguages.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLanguages.Size = New System.Drawing.Size(282, 256)
        Me.dgvLanguages.TabIndex = 41
        '
        'Selected
        '
        Me.Selected.DataPropertyName = "Selected"
        Me.Selected.HeaderText = ""
        Me.Selected.ImageChecked = CType(resources.GetObject("Selected.ImageChecked"), System.Drawing.Icon)
        Me.Selected.ImageUnchecked = CType(resources.GetObject("Selected.ImageUnchecked"), System.Drawing.Icon)
        Me.Selected.MinimumWidth = 21
        Me.Selected.Name = "Selected"
        Me.Selected.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Selected.ShowRightBorder = False
        Me.Selected.Width = 21
        '
        'colVisibleName
        '
        Me.colVisibleName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colVisibleName.DataPropertyName = "VisibleName"
        Me.colVisibleName.HeaderText = "Language"
        Me.colVisibleName.Name = "colVisibleName"
        Me.colVisibleName.ReadOnly = True
        '
        'frmImportFromResX
        '
        Me.AccessibleDescription = ""
        Me.AccessibleName = ""
        Me.ClientSize = New System.Drawing.Size(638, 421)
        Me.Controls.Add(Me.groupComponents)
        Me.Controls.Add(Me.groupLanguages)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btImport)
        Me.Controls.Add(Me.Label1)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Import_from_ResX_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportFromResX"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import from ResX files"
        Me.groupComponents.ResumeLayout(False)
        CType(Me.dgvComponents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupLanguages.ResumeLayout(False)
        CType(Me.dgvLanguages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
