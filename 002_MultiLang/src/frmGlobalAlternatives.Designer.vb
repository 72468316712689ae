<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGlobalAlternatives
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dgvTexts As System.Windows.Forms.DataGridView
    Friend WithEvents colLanguage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPreferred As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btRemove As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dgvTexts = New System.Windows.Forms.DataGridView()
        Me.colLanguage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPreferred = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btRemove = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        CType(Me.dgvTexts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvTexts
        '
        Me.dgvTexts.AllowUserToAddRows = False
        Me.dgvTexts.AllowUserToDeleteRows = False
        Me.dgvTexts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTexts.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvTexts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLanguage, Me.colText, Me.colPreferred})
        Me.dgvTexts.Location = New System.Drawing.Point(8, 8)
        Me.dgvTexts.MultiSelect = False
        Me.dgvTexts.Name = "dgvTexts"
        Me.dgvTexts.ReadOnly = True
        Me.dgvTexts.RowHeadersVisible = False
        Me.dgvTexts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTexts.Size = New System.Drawing.Size(476, 250)
        Me.dgvTexts.TabIndex = 0
        '
        'colLanguage
        '
        Me.colLanguage.DataPropertyName = "Language"
        Me.colLanguage.FillWeight = 30
        Me.colLanguage.Name = "colLanguage"
        '
        'colText
        '
        Me.colText.DataPropertyName = "Text"
        Me.colText.FillWeight = 55
        Me.colText.Name = "colText"
        '
        'colPreferred
        '
        Me.colPreferred.DataPropertyName = "Preferred"
        Me.colPreferred.FillWeight = 15
        Me.colPreferred.Name = "colPreferred"
        '
        'btRemove
        '
        Me.btRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btRemove.Location = New System.Drawing.Point(8, 266)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(110, 28)
        Me.btRemove.TabIndex = 1
        Me.btRemove.Text = "Remove"
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(258, 266)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(110, 28)
        Me.btOK.TabIndex = 2
        Me.btOK.Text = "OK"
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(374, 266)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(110, 28)
        Me.btCancel.TabIndex = 3
        Me.btCancel.Text = "Cancel"
        '
        'frmGlobalAlternatives
        '
        Me.AcceptButton = Me.btOK
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(492, 302)
        Me.Controls.Add(Me.dgvTexts)
        Me.Controls.Add(Me.btRemove)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.MinimizeBox = False
        Me.Name = "frmGlobalAlternatives"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alternative Translations"
        CType(Me.dgvTexts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
