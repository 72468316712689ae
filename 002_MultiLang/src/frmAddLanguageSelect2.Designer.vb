<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddLanguageSelect2
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddLanguageSelect2))
    Me.lblTitle = New System.Windows.Forms.Label()
    Me.dgActionList = New System.Windows.Forms.DataGridView()
    Me.ActionNameDataGridViewTextBoxColumn = New MultiLang.clsDgvMergingTextColumn()
    Me.Initial = New MultiLang.clsDgvTextImageColumn()
    Me.Final = New MultiLang.clsDgvTextImageColumn()
    Me.bsActions = New System.Windows.Forms.BindingSource(Me.components)
    Me.btHelp = New System.Windows.Forms.Button()
    Me.btClose = New System.Windows.Forms.Button()
    Me.btDoIt = New System.Windows.Forms.Button()
    Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
    CType(Me.dgActionList, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.bsActions, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lblTitle
    '
    Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitle.Location = New System.Drawing.Point(8, 8)
    Me.lblTitle.Name = "lblTitle"
    Me.lblTitle.Size = New System.Drawing.Size(555, 36)
    Me.lblTitle.TabIndex = 1
    Me.lblTitle.Text = "Add Language-Selection Dialog"
    '
    'dgActionList
    '
    Me.dgActionList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.dgActionList.AutoGenerateColumns = False
    Me.dgActionList.BackgroundColor = System.Drawing.SystemColors.Window
    Me.dgActionList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgActionList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ActionNameDataGridViewTextBoxColumn, Me.Initial, Me.Final})
    Me.dgActionList.DataSource = Me.bsActions
    Me.dgActionList.Location = New System.Drawing.Point(8, 48)
    Me.dgActionList.Name = "dgActionList"
    Me.dgActionList.RowHeadersVisible = False
    Me.dgActionList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgActionList.Size = New System.Drawing.Size(555, 207)
    Me.dgActionList.TabIndex = 2
    '
    'ActionNameDataGridViewTextBoxColumn
    '
    Me.ActionNameDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me.ActionNameDataGridViewTextBoxColumn.DataPropertyName = "ActionName"
    Me.ActionNameDataGridViewTextBoxColumn.HeaderText = "Description"
    Me.ActionNameDataGridViewTextBoxColumn.Name = "ActionNameDataGridViewTextBoxColumn"
    Me.ActionNameDataGridViewTextBoxColumn.ReadOnly = True
    Me.ActionNameDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    '
    'Initial
    '
    Me.Initial.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me.Initial.DataPropertyName = "Initial"
    Me.Initial.FillWeight = 50.0!
    Me.Initial.HeaderText = "Initial State"
    Me.Initial.Name = "Initial"
    Me.Initial.ReadOnly = True
    Me.Initial.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    '
    'Final
    '
    Me.Final.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me.Final.DataPropertyName = "Final"
    Me.Final.FillWeight = 50.0!
    Me.Final.HeaderText = "Final State"
    Me.Final.Name = "Final"
    Me.Final.ReadOnly = True
    Me.Final.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    '
    'bsActions
    '
    Me.bsActions.DataSource = GetType(MultiLang.clsActionListItem)
    '
    'btHelp
    '
    Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.btHelp.Location = New System.Drawing.Point(8, 263)
    Me.btHelp.Name = "btHelp"
    Me.btHelp.Size = New System.Drawing.Size(84, 24)
    Me.btHelp.TabIndex = 25
    Me.btHelp.Text = "Help"
    '
    'btClose
    '
    Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btClose.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.btClose.Location = New System.Drawing.Point(483, 263)
    Me.btClose.Name = "btClose"
    Me.btClose.Size = New System.Drawing.Size(80, 24)
    Me.btClose.TabIndex = 24
    Me.btClose.Text = "Close"
    '
    'btDoIt
    '
    Me.btDoIt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btDoIt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
    Me.btDoIt.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.btDoIt.Location = New System.Drawing.Point(108, 263)
    Me.btDoIt.Name = "btDoIt"
    Me.btDoIt.Size = New System.Drawing.Size(359, 24)
    Me.btDoIt.TabIndex = 23
    Me.btDoIt.Text = "Add Now"
    '
    'frmAddLanguageSelect2
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(569, 292)
    Me.Controls.Add(Me.btHelp)
    Me.Controls.Add(Me.btClose)
    Me.Controls.Add(Me.btDoIt)
    Me.Controls.Add(Me.dgActionList)
    Me.Controls.Add(Me.lblTitle)
    Me.HelpProvider1.SetHelpKeyword(Me, "The_Add__Language-Selection_Dialog__Dialog.htm")
    Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
    Me.HelpProvider1.SetHelpString(Me, "")
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmAddLanguageSelect2"
    Me.HelpProvider1.SetShowHelp(Me, True)
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Add Language-Selection Dialog"
    CType(Me.dgActionList, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.bsActions, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lblTitle As System.Windows.Forms.Label
  Friend WithEvents dgActionList As System.Windows.Forms.DataGridView
  Friend WithEvents bsActions As System.Windows.Forms.BindingSource
  Friend WithEvents btHelp As System.Windows.Forms.Button
  Friend WithEvents btClose As System.Windows.Forms.Button
  Friend WithEvents btDoIt As System.Windows.Forms.Button
  Friend WithEvents ActionName As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
  Friend WithEvents ActionNameDataGridViewTextBoxColumn As clsDgvMergingTextColumn
  Friend WithEvents Initial As clsDgvTextImageColumn
  Friend WithEvents Final As clsDgvTextImageColumn
End Class
