<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGlobalTranslations
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dgvTexts As System.Windows.Forms.DataGridView
    Friend WithEvents colStringID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btExcel As System.Windows.Forms.Button
    Friend WithEvents btWordIndex As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dgvTexts = New System.Windows.Forms.DataGridView()
        Me.colStringID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.btExcel = New System.Windows.Forms.Button()
        Me.btWordIndex = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        CType(Me.dgvTexts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvTexts
        '
        Me.dgvTexts.AllowUserToAddRows = False
        Me.dgvTexts.AllowUserToDeleteRows = False
        Me.dgvTexts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTexts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colStringID})
        Me.dgvTexts.Location = New System.Drawing.Point(8, 8)
        Me.dgvTexts.MultiSelect = False
        Me.dgvTexts.Name = "dgvTexts"
        Me.dgvTexts.RowHeadersVisible = False
        Me.dgvTexts.Size = New System.Drawing.Size(744, 430)
        Me.dgvTexts.TabIndex = 0
        '
        'colStringID
        '
        Me.colStringID.DataPropertyName = "StringID"
        Me.colStringID.Name = "colStringID"
        Me.colStringID.ReadOnly = True
        Me.colStringID.Width = 70
        '
        'btDelete
        '
        Me.btDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btDelete.Location = New System.Drawing.Point(8, 446)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(140, 28)
        Me.btDelete.TabIndex = 1
        Me.btDelete.Text = "Delete string"
        '
        'btExcel
        '
        Me.btExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btExcel.Location = New System.Drawing.Point(154, 446)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(140, 28)
        Me.btExcel.TabIndex = 2
        Me.btExcel.Text = "Excel Import/Export"
        '
        'btWordIndex
        '
        Me.btWordIndex.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btWordIndex.Location = New System.Drawing.Point(300, 446)
        Me.btWordIndex.Name = "btWordIndex"
        Me.btWordIndex.Size = New System.Drawing.Size(140, 28)
        Me.btWordIndex.TabIndex = 3
        Me.btWordIndex.Text = "Rebuild word index"
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btClose.Location = New System.Drawing.Point(642, 446)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(110, 28)
        Me.btClose.TabIndex = 4
        Me.btClose.Text = "Close"
        '
        'frmGlobalTranslations
        '
        Me.CancelButton = Me.btClose
        Me.ClientSize = New System.Drawing.Size(760, 482)
        Me.Controls.Add(Me.dgvTexts)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.btExcel)
        Me.Controls.Add(Me.btWordIndex)
        Me.Controls.Add(Me.btClose)
        Me.MinimizeBox = False
        Me.Name = "frmGlobalTranslations"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Global database"
        CType(Me.dgvTexts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
