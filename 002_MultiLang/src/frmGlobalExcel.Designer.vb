Partial Class frmGlobalExcel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ilForStWorksheet As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlobalExcel))
        Me.ilForStWorksheet = New System.Windows.Forms.ImageList(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btStart = New System.Windows.Forms.Button
        Me.spProgress = New MultiLang.SmoothProgress
        Me.lblTitle5 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.dgvLanguages = New System.Windows.Forms.DataGridView
        Me.Selected = New MultiLang.clsDgvCheckboxColumn
        Me.colVisibleName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colIetfTag = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colInProject = New MultiLang.clsDgvBooleanColumn
        Me.lblTitle4 = New System.Windows.Forms.Label
        Me.lblSubTitle4 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btUseProjectName = New System.Windows.Forms.Button
        Me.cboWorksheet = New System.Windows.Forms.ComboBox
        Me.lblTitle3 = New System.Windows.Forms.Label
        Me.lblSubTitle3 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btBrowse = New System.Windows.Forms.Button
        Me.txtFilename = New System.Windows.Forms.TextBox
        Me.lblTitle2 = New System.Windows.Forms.Label
        Me.lblSubTitle2 = New System.Windows.Forms.Label
        Me.btNext = New System.Windows.Forms.Button
        Me.btBack = New System.Windows.Forms.Button
        Me.btHelp = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.optExport = New System.Windows.Forms.RadioButton
        Me.optImport = New System.Windows.Forms.RadioButton
        Me.lblTitle1 = New System.Windows.Forms.Label
        Me.lblSubTitle1 = New System.Windows.Forms.Label
        Me.btFinish = New System.Windows.Forms.Button
        Me.dlgExcelFile = New System.Windows.Forms.OpenFileDialog
        Me.btAll = New System.Windows.Forms.Button
        Me.btNone = New System.Windows.Forms.Button
        Me.btInvert = New System.Windows.Forms.Button
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.dgvLanguages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ilForStWorksheet
        '
        Me.ilForStWorksheet.ImageStream = CType(resources.GetObject("ilForStWorksheet.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilForStWorksheet.TransparentColor = System.Drawing.Color.Silver
        Me.ilForStWorksheet.Images.SetKeyName(0, "")
        Me.ilForStWorksheet.Images.SetKeyName(1, "")
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'Panel5
        '
        Me.Panel5.AccessibleDescription = ""
        Me.Panel5.AccessibleName = ""
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.Controls.Add(Me.btStart)
        Me.Panel5.Controls.Add(Me.spProgress)
        Me.Panel5.Controls.Add(Me.lblTitle5)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel5, "")
        Me.HelpProvider1.SetHelpString(Me.Panel5, "")
        Me.Panel5.Location = New System.Drawing.Point(8, 472)
        Me.Panel5.Name = "Panel5"
        Me.HelpProvider1.SetShowHelp(Me.Panel5, False)
        Me.Panel5.Size = New System.Drawing.Size(460, 202)
        Me.Panel5.TabIndex = 28
        '
        'btStart
        '
        Me.btStart.AccessibleDescription = ""
        Me.btStart.AccessibleName = ""
        Me.btStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.btStart, "")
        Me.HelpProvider1.SetHelpString(Me.btStart, "")
        Me.btStart.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btStart.Location = New System.Drawing.Point(0, 132)
        Me.btStart.Name = "btStart"
        Me.HelpProvider1.SetShowHelp(Me.btStart, False)
        Me.btStart.Size = New System.Drawing.Size(220, 48)
        Me.btStart.TabIndex = 9
        Me.btStart.Text = "Start ??port"
        '
        'spProgress
        '
        Me.spProgress.AccessibleDescription = ""
        Me.spProgress.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.spProgress, "")
        Me.HelpProvider1.SetHelpString(Me.spProgress, "")
        Me.spProgress.Location = New System.Drawing.Point(0, 83)
        Me.spProgress.Maximum = 100
        Me.spProgress.Minimum = 0
        Me.spProgress.Name = "spProgress"
        Me.spProgress.ProgressBarColor = System.Drawing.SystemColors.Highlight
        Me.HelpProvider1.SetShowHelp(Me.spProgress, False)
        Me.spProgress.Size = New System.Drawing.Size(460, 21)
        Me.spProgress.TabIndex = 8
        Me.spProgress.Value = 0
        '
        'lblTitle5
        '
        Me.lblTitle5.AccessibleDescription = ""
        Me.lblTitle5.AccessibleName = ""
        Me.lblTitle5.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblTitle5, "")
        Me.HelpProvider1.SetHelpString(Me.lblTitle5, "")
        Me.lblTitle5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle5.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle5.Name = "lblTitle5"
        Me.HelpProvider1.SetShowHelp(Me.lblTitle5, False)
        Me.lblTitle5.Size = New System.Drawing.Size(460, 28)
        Me.lblTitle5.TabIndex = 7
        Me.lblTitle5.Text = "Excel Import/Export"
        '
        'Panel4
        '
        Me.Panel4.AccessibleDescription = ""
        Me.Panel4.AccessibleName = ""
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.btInvert)
        Me.Panel4.Controls.Add(Me.btNone)
        Me.Panel4.Controls.Add(Me.btAll)
        Me.Panel4.Controls.Add(Me.dgvLanguages)
        Me.Panel4.Controls.Add(Me.lblTitle4)
        Me.Panel4.Controls.Add(Me.lblSubTitle4)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel4, "")
        Me.HelpProvider1.SetHelpString(Me.Panel4, "")
        Me.Panel4.Location = New System.Drawing.Point(472, 256)
        Me.Panel4.Name = "Panel4"
        Me.HelpProvider1.SetShowHelp(Me.Panel4, False)
        Me.Panel4.Size = New System.Drawing.Size(460, 201)
        Me.Panel4.TabIndex = 26
        '
        'dgvLanguages
        '
        Me.dgvLanguages.AllowUserToAddRows = False
        Me.dgvLanguages.AllowUserToDeleteRows = False
        Me.dgvLanguages.AllowUserToResizeRows = False
        Me.dgvLanguages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvLanguages.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLanguages.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLanguages.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLanguages.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selected, Me.colVisibleName, Me.colIetfTag, Me.colInProject})
        Me.dgvLanguages.Location = New System.Drawing.Point(0, 52)
        Me.dgvLanguages.Name = "dgvLanguages"
        Me.dgvLanguages.RowHeadersVisible = False
        Me.dgvLanguages.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLanguages.Size = New System.Drawing.Size(460, 149)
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
        'colIetfTag
        '
        Me.colIetfTag.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colIetfTag.DataPropertyName = "IetfTag"
        Me.colIetfTag.HeaderText = "IETF Tag"
        Me.colIetfTag.Name = "colIetfTag"
        Me.colIetfTag.ReadOnly = True
        '
        'colInProject
        '
        Me.colInProject.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colInProject.DataPropertyName = "InProject"
        Me.colInProject.FillWeight = 40.0!
        Me.colInProject.HeaderText = "In project"
        Me.colInProject.ImageFalse = CType(resources.GetObject("colInProject.ImageFalse"), System.Drawing.Icon)
        Me.colInProject.ImageTrue = CType(resources.GetObject("colInProject.ImageTrue"), System.Drawing.Icon)
        Me.colInProject.Name = "colInProject"
        Me.colInProject.ReadOnly = True
        Me.colInProject.ShowRightBorder = True
        '
        'lblTitle4
        '
        Me.lblTitle4.AccessibleDescription = ""
        Me.lblTitle4.AccessibleName = ""
        Me.lblTitle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblTitle4, "")
        Me.HelpProvider1.SetHelpString(Me.lblTitle4, "")
        Me.lblTitle4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle4.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle4.Name = "lblTitle4"
        Me.HelpProvider1.SetShowHelp(Me.lblTitle4, False)
        Me.lblTitle4.Size = New System.Drawing.Size(460, 28)
        Me.lblTitle4.TabIndex = 7
        Me.lblTitle4.Text = "Excel Import/Export"
        '
        'lblSubTitle4
        '
        Me.lblSubTitle4.AccessibleDescription = ""
        Me.lblSubTitle4.AccessibleName = ""
        Me.lblSubTitle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblSubTitle4, "")
        Me.HelpProvider1.SetHelpString(Me.lblSubTitle4, "")
        Me.lblSubTitle4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSubTitle4.Location = New System.Drawing.Point(0, 28)
        Me.lblSubTitle4.Name = "lblSubTitle4"
        Me.HelpProvider1.SetShowHelp(Me.lblSubTitle4, False)
        Me.lblSubTitle4.Size = New System.Drawing.Size(203, 21)
        Me.lblSubTitle4.TabIndex = 5
        Me.lblSubTitle4.Text = "Select Languages"
        '
        'Panel3
        '
        Me.Panel3.AccessibleDescription = ""
        Me.Panel3.AccessibleName = ""
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.btUseProjectName)
        Me.Panel3.Controls.Add(Me.cboWorksheet)
        Me.Panel3.Controls.Add(Me.lblTitle3)
        Me.Panel3.Controls.Add(Me.lblSubTitle3)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel3, "")
        Me.HelpProvider1.SetHelpString(Me.Panel3, "")
        Me.Panel3.Location = New System.Drawing.Point(8, 256)
        Me.Panel3.Name = "Panel3"
        Me.HelpProvider1.SetShowHelp(Me.Panel3, False)
        Me.Panel3.Size = New System.Drawing.Size(460, 201)
        Me.Panel3.TabIndex = 27
        '
        'btUseProjectName
        '
        Me.btUseProjectName.AccessibleDescription = ""
        Me.btUseProjectName.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.btUseProjectName, "")
        Me.HelpProvider1.SetHelpString(Me.btUseProjectName, "")
        Me.btUseProjectName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btUseProjectName.Location = New System.Drawing.Point(257, 111)
        Me.btUseProjectName.Name = "btUseProjectName"
        Me.HelpProvider1.SetShowHelp(Me.btUseProjectName, False)
        Me.btUseProjectName.Size = New System.Drawing.Size(203, 21)
        Me.btUseProjectName.TabIndex = 11
        Me.btUseProjectName.Text = "Use Default Name"
        '
        'cboWorksheet
        '
        Me.cboWorksheet.AccessibleDescription = ""
        Me.cboWorksheet.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.cboWorksheet, "")
        Me.HelpProvider1.SetHelpString(Me.cboWorksheet, "")
        Me.cboWorksheet.Location = New System.Drawing.Point(0, 83)
        Me.cboWorksheet.Name = "cboWorksheet"
        Me.HelpProvider1.SetShowHelp(Me.cboWorksheet, False)
        Me.cboWorksheet.Size = New System.Drawing.Size(460, 21)
        Me.cboWorksheet.TabIndex = 10
        '
        'lblTitle3
        '
        Me.lblTitle3.AccessibleDescription = ""
        Me.lblTitle3.AccessibleName = ""
        Me.lblTitle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblTitle3, "")
        Me.HelpProvider1.SetHelpString(Me.lblTitle3, "")
        Me.lblTitle3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle3.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle3.Name = "lblTitle3"
        Me.HelpProvider1.SetShowHelp(Me.lblTitle3, False)
        Me.lblTitle3.Size = New System.Drawing.Size(460, 28)
        Me.lblTitle3.TabIndex = 9
        Me.lblTitle3.Text = "Excel Import/Export"
        '
        'lblSubTitle3
        '
        Me.lblSubTitle3.AccessibleDescription = ""
        Me.lblSubTitle3.AccessibleName = ""
        Me.lblSubTitle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblSubTitle3, "")
        Me.HelpProvider1.SetHelpString(Me.lblSubTitle3, "")
        Me.lblSubTitle3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSubTitle3.Location = New System.Drawing.Point(0, 28)
        Me.lblSubTitle3.Name = "lblSubTitle3"
        Me.HelpProvider1.SetShowHelp(Me.lblSubTitle3, False)
        Me.lblSubTitle3.Size = New System.Drawing.Size(307, 21)
        Me.lblSubTitle3.TabIndex = 8
        Me.lblSubTitle3.Text = "Select Worksheet"
        '
        'Panel2
        '
        Me.Panel2.AccessibleDescription = ""
        Me.Panel2.AccessibleName = ""
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.btBrowse)
        Me.Panel2.Controls.Add(Me.txtFilename)
        Me.Panel2.Controls.Add(Me.lblTitle2)
        Me.Panel2.Controls.Add(Me.lblSubTitle2)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel2, "")
        Me.HelpProvider1.SetHelpString(Me.Panel2, "")
        Me.Panel2.Location = New System.Drawing.Point(472, 8)
        Me.Panel2.Name = "Panel2"
        Me.HelpProvider1.SetShowHelp(Me.Panel2, False)
        Me.Panel2.Size = New System.Drawing.Size(460, 201)
        Me.Panel2.TabIndex = 25
        '
        'btBrowse
        '
        Me.btBrowse.AccessibleDescription = ""
        Me.btBrowse.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.btBrowse, "")
        Me.HelpProvider1.SetHelpString(Me.btBrowse, "")
        Me.btBrowse.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btBrowse.Location = New System.Drawing.Point(347, 111)
        Me.btBrowse.Name = "btBrowse"
        Me.HelpProvider1.SetShowHelp(Me.btBrowse, False)
        Me.btBrowse.Size = New System.Drawing.Size(113, 28)
        Me.btBrowse.TabIndex = 9
        Me.btBrowse.Text = "Browse"
        '
        'txtFilename
        '
        Me.txtFilename.AccessibleDescription = ""
        Me.txtFilename.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.txtFilename, "")
        Me.HelpProvider1.SetHelpString(Me.txtFilename, "")
        Me.txtFilename.Location = New System.Drawing.Point(0, 83)
        Me.txtFilename.Name = "txtFilename"
        Me.HelpProvider1.SetShowHelp(Me.txtFilename, False)
        Me.txtFilename.Size = New System.Drawing.Size(460, 20)
        Me.txtFilename.TabIndex = 8
        '
        'lblTitle2
        '
        Me.lblTitle2.AccessibleDescription = ""
        Me.lblTitle2.AccessibleName = ""
        Me.lblTitle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblTitle2, "")
        Me.HelpProvider1.SetHelpString(Me.lblTitle2, "")
        Me.lblTitle2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle2.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle2.Name = "lblTitle2"
        Me.HelpProvider1.SetShowHelp(Me.lblTitle2, False)
        Me.lblTitle2.Size = New System.Drawing.Size(460, 28)
        Me.lblTitle2.TabIndex = 7
        Me.lblTitle2.Text = "Excel Import/Export"
        '
        'lblSubTitle2
        '
        Me.lblSubTitle2.AccessibleDescription = ""
        Me.lblSubTitle2.AccessibleName = ""
        Me.lblSubTitle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblSubTitle2, "")
        Me.HelpProvider1.SetHelpString(Me.lblSubTitle2, "")
        Me.lblSubTitle2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSubTitle2.Location = New System.Drawing.Point(0, 28)
        Me.lblSubTitle2.Name = "lblSubTitle2"
        Me.HelpProvider1.SetShowHelp(Me.lblSubTitle2, False)
        Me.lblSubTitle2.Size = New System.Drawing.Size(307, 21)
        Me.lblSubTitle2.TabIndex = 5
        Me.lblSubTitle2.Text = "Enter Filename"
        '
        'btNext
        '
        Me.btNext.AccessibleDescription = ""
        Me.btNext.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.btNext, "")
        Me.HelpProvider1.SetHelpString(Me.btNext, "")
        Me.btNext.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btNext.Location = New System.Drawing.Point(268, 216)
        Me.btNext.Name = "btNext"
        Me.HelpProvider1.SetShowHelp(Me.btNext, False)
        Me.btNext.Size = New System.Drawing.Size(73, 28)
        Me.btNext.TabIndex = 24
        Me.btNext.Text = "Next >>"
        '
        'btBack
        '
        Me.btBack.AccessibleDescription = ""
        Me.btBack.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.btBack, "")
        Me.HelpProvider1.SetHelpString(Me.btBack, "")
        Me.btBack.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btBack.Location = New System.Drawing.Point(188, 216)
        Me.btBack.Name = "btBack"
        Me.HelpProvider1.SetShowHelp(Me.btBack, False)
        Me.btBack.Size = New System.Drawing.Size(73, 28)
        Me.btBack.TabIndex = 23
        Me.btBack.Text = "<< Back"
        '
        'btHelp
        '
        Me.btHelp.AccessibleDescription = ""
        Me.btHelp.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(88, 216)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(73, 28)
        Me.btHelp.TabIndex = 22
        Me.btHelp.Text = "Help"
        '
        'btCancel
        '
        Me.btCancel.AccessibleDescription = ""
        Me.btCancel.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.btCancel, "")
        Me.HelpProvider1.SetHelpString(Me.btCancel, "")
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(8, 216)
        Me.btCancel.Name = "btCancel"
        Me.HelpProvider1.SetShowHelp(Me.btCancel, False)
        Me.btCancel.Size = New System.Drawing.Size(73, 28)
        Me.btCancel.TabIndex = 21
        Me.btCancel.Text = "Cancel"
        '
        'Panel1
        '
        Me.Panel1.AccessibleDescription = ""
        Me.Panel1.AccessibleName = ""
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.optExport)
        Me.Panel1.Controls.Add(Me.optImport)
        Me.Panel1.Controls.Add(Me.lblTitle1)
        Me.Panel1.Controls.Add(Me.lblSubTitle1)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel1, "")
        Me.HelpProvider1.SetHelpString(Me.Panel1, "")
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.HelpProvider1.SetShowHelp(Me.Panel1, False)
        Me.Panel1.Size = New System.Drawing.Size(460, 201)
        Me.Panel1.TabIndex = 20
        '
        'optExport
        '
        Me.optExport.AccessibleDescription = ""
        Me.optExport.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optExport, "")
        Me.HelpProvider1.SetHelpString(Me.optExport, "")
        Me.optExport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optExport.Location = New System.Drawing.Point(7, 111)
        Me.optExport.Name = "optExport"
        Me.HelpProvider1.SetShowHelp(Me.optExport, False)
        Me.optExport.Size = New System.Drawing.Size(220, 21)
        Me.optExport.TabIndex = 9
        Me.optExport.Text = "Export"
        '
        'optImport
        '
        Me.optImport.AccessibleDescription = ""
        Me.optImport.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.optImport, "")
        Me.HelpProvider1.SetHelpString(Me.optImport, "")
        Me.optImport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optImport.Location = New System.Drawing.Point(7, 83)
        Me.optImport.Name = "optImport"
        Me.HelpProvider1.SetShowHelp(Me.optImport, False)
        Me.optImport.Size = New System.Drawing.Size(220, 21)
        Me.optImport.TabIndex = 8
        Me.optImport.Text = "Import"
        '
        'lblTitle1
        '
        Me.lblTitle1.AccessibleDescription = ""
        Me.lblTitle1.AccessibleName = ""
        Me.lblTitle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblTitle1, "")
        Me.HelpProvider1.SetHelpString(Me.lblTitle1, "")
        Me.lblTitle1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle1.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle1.Name = "lblTitle1"
        Me.HelpProvider1.SetShowHelp(Me.lblTitle1, False)
        Me.lblTitle1.Size = New System.Drawing.Size(460, 28)
        Me.lblTitle1.TabIndex = 7
        Me.lblTitle1.Text = "Excel Import/Export"
        '
        'lblSubTitle1
        '
        Me.lblSubTitle1.AccessibleDescription = ""
        Me.lblSubTitle1.AccessibleName = ""
        Me.lblSubTitle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblSubTitle1, "")
        Me.HelpProvider1.SetHelpString(Me.lblSubTitle1, "")
        Me.lblSubTitle1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSubTitle1.Location = New System.Drawing.Point(0, 28)
        Me.lblSubTitle1.Name = "lblSubTitle1"
        Me.HelpProvider1.SetShowHelp(Me.lblSubTitle1, False)
        Me.lblSubTitle1.Size = New System.Drawing.Size(307, 21)
        Me.lblSubTitle1.TabIndex = 5
        Me.lblSubTitle1.Text = "Select Import or Export"
        '
        'btFinish
        '
        Me.btFinish.AccessibleDescription = ""
        Me.btFinish.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.btFinish, "")
        Me.HelpProvider1.SetHelpString(Me.btFinish, "")
        Me.btFinish.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btFinish.Location = New System.Drawing.Point(388, 216)
        Me.btFinish.Name = "btFinish"
        Me.HelpProvider1.SetShowHelp(Me.btFinish, False)
        Me.btFinish.Size = New System.Drawing.Size(80, 28)
        Me.btFinish.TabIndex = 19
        Me.btFinish.Text = "Finish"
        '
        'dlgExcelFile
        '
        Me.dlgExcelFile.DefaultExt = "xls"
        Me.dlgExcelFile.Filter = "Excel Files (*.xls)|*.xls|All Files (*.*)|*.*"
        '
        'btAll
        '
        Me.btAll.Location = New System.Drawing.Point(238, 25)
        Me.btAll.Name = "btAll"
        Me.btAll.Size = New System.Drawing.Size(69, 21)
        Me.btAll.TabIndex = 42
        Me.btAll.Text = "All"
        Me.btAll.UseVisualStyleBackColor = True
        '
        'btNone
        '
        Me.btNone.Location = New System.Drawing.Point(313, 25)
        Me.btNone.Name = "btNone"
        Me.btNone.Size = New System.Drawing.Size(69, 21)
        Me.btNone.TabIndex = 43
        Me.btNone.Text = "None"
        Me.btNone.UseVisualStyleBackColor = True
        '
        'btInvert
        '
        Me.btInvert.Location = New System.Drawing.Point(388, 25)
        Me.btInvert.Name = "btInvert"
        Me.btInvert.Size = New System.Drawing.Size(69, 21)
        Me.btInvert.TabIndex = 44
        Me.btInvert.Text = "Invert"
        Me.btInvert.UseVisualStyleBackColor = True
        '
        'frmGlobalExcel
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(951, 752)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.btNext)
        Me.Controls.Add(Me.btBack)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btFinish)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me, "Excel_Import_and_Export_of_the_Global_Database.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGlobalExcel"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Global Translations - Excel Import/Export"
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.dgvLanguages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents dlgExcelFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btStart As System.Windows.Forms.Button
    Friend WithEvents spProgress As MultiLang.SmoothProgress
    Friend WithEvents lblTitle5 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblTitle4 As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle4 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btUseProjectName As System.Windows.Forms.Button
    Friend WithEvents cboWorksheet As System.Windows.Forms.ComboBox
    Friend WithEvents lblTitle3 As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btBrowse As System.Windows.Forms.Button
    Friend WithEvents txtFilename As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle2 As System.Windows.Forms.Label
    Friend WithEvents btNext As System.Windows.Forms.Button
    Friend WithEvents btBack As System.Windows.Forms.Button
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents optExport As System.Windows.Forms.RadioButton
    Friend WithEvents optImport As System.Windows.Forms.RadioButton
    Friend WithEvents lblTitle1 As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle1 As System.Windows.Forms.Label
    Friend WithEvents dgvLanguages As System.Windows.Forms.DataGridView
    Friend WithEvents Selected As MultiLang.clsDgvCheckboxColumn
    Friend WithEvents colVisibleName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIetfTag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInProject As MultiLang.clsDgvBooleanColumn
    Friend WithEvents btInvert As System.Windows.Forms.Button
    Friend WithEvents btNone As System.Windows.Forms.Button
    Friend WithEvents btAll As System.Windows.Forms.Button
    Friend WithEvents btFinish As System.Windows.Forms.Button
End Class
