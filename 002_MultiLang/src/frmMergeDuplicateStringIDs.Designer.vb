<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMergeDuplicateStringIDs
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMergeDuplicateStringIDs))
        Me.panelBottom = New System.Windows.Forms.Panel()
        Me.btDown = New System.Windows.Forms.Button()
        Me.btRight = New System.Windows.Forms.Button()
        Me.btUp = New System.Windows.Forms.Button()
        Me.btLeft = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btMerge = New System.Windows.Forms.Button()
        Me.tgvMerge = New TreeGridViewVirtual.TreeGridView()
        Me.colScope = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOriginalText = New TreeGridViewVirtual.TreeGridColumn()
        Me.panelBottom.SuspendLayout()
        CType(Me.tgvMerge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelBottom
        '
        Me.panelBottom.Controls.Add(Me.btDown)
        Me.panelBottom.Controls.Add(Me.btRight)
        Me.panelBottom.Controls.Add(Me.btUp)
        Me.panelBottom.Controls.Add(Me.btLeft)
        Me.panelBottom.Controls.Add(Me.btCancel)
        Me.panelBottom.Controls.Add(Me.btMerge)
        Me.panelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelBottom.Location = New System.Drawing.Point(0, 328)
        Me.panelBottom.Name = "panelBottom"
        Me.panelBottom.Size = New System.Drawing.Size(533, 123)
        Me.panelBottom.TabIndex = 35
        '
        'btDown
        '
        Me.btDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btDown.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btDown.Image = My.Resources.Resources.arrow_down
        Me.btDown.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btDown.Location = New System.Drawing.Point(68, 65)
        Me.btDown.Name = "btDown"
        Me.btDown.Size = New System.Drawing.Size(48, 48)
        Me.btDown.TabIndex = 13
        '
        'btRight
        '
        Me.btRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btRight.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRight.Image = My.Resources.Resources.arrow_right
        Me.btRight.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btRight.Location = New System.Drawing.Point(122, 40)
        Me.btRight.Name = "btRight"
        Me.btRight.Size = New System.Drawing.Size(48, 48)
        Me.btRight.TabIndex = 12
        '
        'btUp
        '
        Me.btUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btUp.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btUp.Image = My.Resources.Resources.arrow_up
        Me.btUp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btUp.Location = New System.Drawing.Point(68, 11)
        Me.btUp.Name = "btUp"
        Me.btUp.Size = New System.Drawing.Size(48, 48)
        Me.btUp.TabIndex = 11
        '
        'btLeft
        '
        Me.btLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btLeft.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLeft.Image = My.Resources.Resources.arrow_left
        Me.btLeft.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btLeft.Location = New System.Drawing.Point(14, 40)
        Me.btLeft.Name = "btLeft"
        Me.btLeft.Size = New System.Drawing.Size(48, 48)
        Me.btLeft.TabIndex = 10
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(326, 83)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(96, 32)
        Me.btCancel.TabIndex = 9
        Me.btCancel.Text = "Cancel"
        '
        'btMerge
        '
        Me.btMerge.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btMerge.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btMerge.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btMerge.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btMerge.Location = New System.Drawing.Point(430, 83)
        Me.btMerge.Name = "btMerge"
        Me.btMerge.Size = New System.Drawing.Size(96, 32)
        Me.btMerge.TabIndex = 8
        Me.btMerge.Text = "Merge"
        '
        'tgvMerge
        '
        Me.tgvMerge.AllowUserToAddRows = False
        Me.tgvMerge.AllowUserToDeleteRows = False
        Me.tgvMerge.AllowUserToResizeRows = False
        Me.tgvMerge.BackgroundColor = System.Drawing.SystemColors.Window
        Me.tgvMerge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tgvMerge.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.tgvMerge.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colScope, Me.colOriginalText})
        Me.tgvMerge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgvMerge.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgvMerge.ImageList = Nothing
        Me.tgvMerge.Location = New System.Drawing.Point(0, 0)
        Me.tgvMerge.Name = "tgvMerge"
        Me.tgvMerge.ReadOnly = True
        Me.tgvMerge.RowHeadersVisible = False
        Me.tgvMerge.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.tgvMerge.ShowHiddenNodes = False
        Me.tgvMerge.Size = New System.Drawing.Size(533, 328)
        Me.tgvMerge.TabIndex = 34
        '
        'colScope
        '
        Me.colScope.HeaderText = "Scope"
        Me.colScope.MinimumWidth = 50
        Me.colScope.Name = "colScope"
        Me.colScope.ReadOnly = True
        Me.colScope.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colOriginalText
        '
        Me.colOriginalText.DefaultNodeImage = Nothing
        Me.colOriginalText.HeaderText = "Original Text"
        Me.colOriginalText.MinimumWidth = 100
        Me.colOriginalText.Name = "colOriginalText"
        Me.colOriginalText.ReadOnly = True
        Me.colOriginalText.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOriginalText.Width = 200
        '
        'frmMergeDuplicateStringIDs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(533, 451)
        Me.Controls.Add(Me.tgvMerge)
        Me.Controls.Add(Me.panelBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMergeDuplicateStringIDs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Merge duplicate translations"
        Me.panelBottom.ResumeLayout(False)
        CType(Me.tgvMerge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tgvMerge As TreeGridViewVirtual.TreeGridView
    Friend WithEvents panelBottom As Panel
    Friend WithEvents btCancel As Button
    Friend WithEvents btMerge As Button
    Friend WithEvents btLeft As Button
    Friend WithEvents btDown As Button
    Friend WithEvents btRight As Button
    Friend WithEvents btUp As Button
    Friend WithEvents colScope As DataGridViewTextBoxColumn
    Friend WithEvents colOriginalText As TreeGridViewVirtual.TreeGridColumn
End Class
