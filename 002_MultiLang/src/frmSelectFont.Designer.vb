<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectFont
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
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblSubtitle As System.Windows.Forms.Label
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectFont))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblSubtitle = New System.Windows.Forms.Label
        Me.btHelp = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.lbFontSize = New System.Windows.Forms.ListBox
        Me.lblFontSize = New System.Windows.Forms.Label
        Me.dgvFonts = New System.Windows.Forms.DataGridView
        Me.colFont = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colExample = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgvFonts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AccessibleDescription = ""
        Me.lblTitle.AccessibleName = ""
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Info
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.lblTitle, "")
        Me.HelpProvider1.SetHelpString(Me.lblTitle, "")
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(4, 4)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.lblTitle.Name = "lblTitle"
        Me.HelpProvider1.SetShowHelp(Me.lblTitle, False)
        Me.lblTitle.Size = New System.Drawing.Size(515, 31)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Select Font"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSubtitle
        '
        Me.lblSubtitle.AccessibleDescription = ""
        Me.lblSubtitle.AccessibleName = ""
        Me.lblSubtitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubtitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.lblSubtitle, "")
        Me.HelpProvider1.SetHelpString(Me.lblSubtitle, "")
        Me.lblSubtitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSubtitle.Location = New System.Drawing.Point(4, 43)
        Me.lblSubtitle.Margin = New System.Windows.Forms.Padding(4)
        Me.lblSubtitle.Name = "lblSubtitle"
        Me.HelpProvider1.SetShowHelp(Me.lblSubtitle, False)
        Me.lblSubtitle.Size = New System.Drawing.Size(515, 26)
        Me.lblSubtitle.TabIndex = 1
        '
        'btHelp
        '
        Me.btHelp.AccessibleDescription = ""
        Me.btHelp.AccessibleName = ""
        Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(426, 259)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(93, 28)
        Me.btHelp.TabIndex = 3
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
        Me.btOK.Location = New System.Drawing.Point(426, 346)
        Me.btOK.Name = "btOK"
        Me.HelpProvider1.SetShowHelp(Me.btOK, False)
        Me.btOK.Size = New System.Drawing.Size(93, 28)
        Me.btOK.TabIndex = 4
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
        Me.btCancel.Location = New System.Drawing.Point(426, 311)
        Me.btCancel.Name = "btCancel"
        Me.HelpProvider1.SetShowHelp(Me.btCancel, False)
        Me.btCancel.Size = New System.Drawing.Size(93, 28)
        Me.btCancel.TabIndex = 5
        Me.btCancel.Text = "Cancel"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'lbFontSize
        '
        Me.lbFontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFontSize.FormattingEnabled = True
        Me.lbFontSize.IntegralHeight = False
        Me.lbFontSize.Location = New System.Drawing.Point(426, 101)
        Me.lbFontSize.Name = "lbFontSize"
        Me.HelpProvider1.SetShowHelp(Me.lbFontSize, False)
        Me.lbFontSize.Size = New System.Drawing.Size(93, 131)
        Me.lbFontSize.TabIndex = 6
        '
        'lblFontSize
        '
        Me.lblFontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFontSize.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFontSize.Location = New System.Drawing.Point(426, 77)
        Me.lblFontSize.Name = "lblFontSize"
        Me.HelpProvider1.SetShowHelp(Me.lblFontSize, False)
        Me.lblFontSize.Size = New System.Drawing.Size(90, 21)
        Me.lblFontSize.TabIndex = 7
        Me.lblFontSize.Text = "Font Size"
        '
        'dgvFonts
        '
        Me.dgvFonts.AllowUserToAddRows = False
        Me.dgvFonts.AllowUserToDeleteRows = False
        Me.dgvFonts.AllowUserToResizeRows = False
        Me.dgvFonts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFonts.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvFonts.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvFonts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFonts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFont, Me.colExample})
        Me.dgvFonts.Location = New System.Drawing.Point(4, 77)
        Me.dgvFonts.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvFonts.Name = "dgvFonts"
        Me.dgvFonts.RowHeadersVisible = False
        Me.dgvFonts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFonts.Size = New System.Drawing.Size(415, 297)
        Me.dgvFonts.TabIndex = 9
        '
        'colFont
        '
        Me.colFont.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFont.DataPropertyName = "Name"
        Me.colFont.HeaderText = "Font"
        Me.colFont.Name = "colFont"
        Me.colFont.ReadOnly = True
        '
        'colExample
        '
        Me.colExample.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colExample.HeaderText = "Example"
        Me.colExample.Name = "colExample"
        Me.colExample.ReadOnly = True
        '
        'frmSelectFont
        '
        Me.AcceptButton = Me.btOK
        Me.AccessibleDescription = ""
        Me.AccessibleName = ""
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(523, 380)
        Me.Controls.Add(Me.dgvFonts)
        Me.Controls.Add(Me.lblFontSize)
        Me.Controls.Add(Me.lbFontSize)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.lblSubtitle)
        Me.Controls.Add(Me.lblTitle)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Select_Font_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectFont"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Font"
        CType(Me.dgvFonts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbFontSize As System.Windows.Forms.ListBox
    Friend WithEvents dgvFonts As System.Windows.Forms.DataGridView
    Friend WithEvents colFont As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExample As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
End Class
