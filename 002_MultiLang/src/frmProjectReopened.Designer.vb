<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectReopened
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectReopened))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.frameControls = New System.Windows.Forms.GroupBox()
        Me.panelScanMode = New System.Windows.Forms.Panel()
        Me.rbViaDesigner = New System.Windows.Forms.RadioButton()
        Me.rbViaSource = New System.Windows.Forms.RadioButton()
        Me.rbNoControls = New System.Windows.Forms.RadioButton()
        Me.rbRestoreControls = New System.Windows.Forms.RadioButton()
        Me.rbRescanControls = New System.Windows.Forms.RadioButton()
        Me.frameSourceCode = New System.Windows.Forms.GroupBox()
        Me.rbNoSourceCode = New System.Windows.Forms.RadioButton()
        Me.rbRestoreSourceCode = New System.Windows.Forms.RadioButton()
        Me.rbRescanSourceCode = New System.Windows.Forms.RadioButton()
        Me.cbNextTime = New System.Windows.Forms.CheckBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.frameControls.SuspendLayout()
        Me.panelScanMode.SuspendLayout()
        Me.frameSourceCode.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(408, 36)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "<project>"
        '
        'frameControls
        '
        Me.frameControls.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameControls.Controls.Add(Me.panelScanMode)
        Me.frameControls.Controls.Add(Me.rbNoControls)
        Me.frameControls.Controls.Add(Me.rbRestoreControls)
        Me.frameControls.Controls.Add(Me.rbRescanControls)
        Me.frameControls.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold)
        Me.frameControls.ForeColor = System.Drawing.Color.Black
        Me.frameControls.Location = New System.Drawing.Point(8, 48)
        Me.frameControls.Name = "frameControls"
        Me.frameControls.Size = New System.Drawing.Size(473, 154)
        Me.frameControls.TabIndex = 1
        Me.frameControls.TabStop = False
        Me.frameControls.Text = "Controls"
        '
        'panelScanMode
        '
        Me.panelScanMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelScanMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelScanMode.Controls.Add(Me.rbViaDesigner)
        Me.panelScanMode.Controls.Add(Me.rbViaSource)
        Me.panelScanMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelScanMode.Location = New System.Drawing.Point(200, 28)
        Me.panelScanMode.Name = "panelScanMode"
        Me.panelScanMode.Size = New System.Drawing.Size(257, 56)
        Me.panelScanMode.TabIndex = 3
        '
        'rbViaDesigner
        '
        Me.rbViaDesigner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbViaDesigner.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbViaDesigner.Location = New System.Drawing.Point(4, 28)
        Me.rbViaDesigner.Name = "rbViaDesigner"
        Me.rbViaDesigner.Size = New System.Drawing.Size(245, 20)
        Me.rbViaDesigner.TabIndex = 1
        Me.rbViaDesigner.TabStop = True
        Me.rbViaDesigner.Text = "via designer"
        Me.rbViaDesigner.UseVisualStyleBackColor = True
        '
        'rbViaSource
        '
        Me.rbViaSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbViaSource.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbViaSource.Location = New System.Drawing.Point(4, 4)
        Me.rbViaSource.Name = "rbViaSource"
        Me.rbViaSource.Size = New System.Drawing.Size(245, 20)
        Me.rbViaSource.TabIndex = 0
        Me.rbViaSource.TabStop = True
        Me.rbViaSource.Text = "via source code"
        Me.rbViaSource.UseVisualStyleBackColor = True
        '
        'rbNoControls
        '
        Me.rbNoControls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbNoControls.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbNoControls.Location = New System.Drawing.Point(12, 116)
        Me.rbNoControls.Name = "rbNoControls"
        Me.rbNoControls.Size = New System.Drawing.Size(453, 24)
        Me.rbNoControls.TabIndex = 2
        Me.rbNoControls.TabStop = True
        Me.rbNoControls.Text = "Do not initialise"
        Me.rbNoControls.UseVisualStyleBackColor = True
        '
        'rbRestoreControls
        '
        Me.rbRestoreControls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbRestoreControls.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbRestoreControls.Location = New System.Drawing.Point(12, 88)
        Me.rbRestoreControls.Name = "rbRestoreControls"
        Me.rbRestoreControls.Size = New System.Drawing.Size(453, 24)
        Me.rbRestoreControls.TabIndex = 1
        Me.rbRestoreControls.TabStop = True
        Me.rbRestoreControls.Text = "Restore from project database"
        Me.rbRestoreControls.UseVisualStyleBackColor = True
        '
        'rbRescanControls
        '
        Me.rbRescanControls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbRescanControls.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbRescanControls.Location = New System.Drawing.Point(12, 32)
        Me.rbRescanControls.Name = "rbRescanControls"
        Me.rbRescanControls.Size = New System.Drawing.Size(249, 24)
        Me.rbRescanControls.TabIndex = 0
        Me.rbRescanControls.TabStop = True
        Me.rbRescanControls.Text = "Rescan"
        Me.rbRescanControls.UseVisualStyleBackColor = True
        '
        'frameSourceCode
        '
        Me.frameSourceCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameSourceCode.BackColor = System.Drawing.SystemColors.Control
        Me.frameSourceCode.Controls.Add(Me.rbNoSourceCode)
        Me.frameSourceCode.Controls.Add(Me.rbRestoreSourceCode)
        Me.frameSourceCode.Controls.Add(Me.rbRescanSourceCode)
        Me.frameSourceCode.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold)
        Me.frameSourceCode.ForeColor = System.Drawing.Color.Black
        Me.frameSourceCode.Location = New System.Drawing.Point(8, 210)
        Me.frameSourceCode.Name = "frameSourceCode"
        Me.frameSourceCode.Size = New System.Drawing.Size(473, 124)
        Me.frameSourceCode.TabIndex = 2
        Me.frameSourceCode.TabStop = False
        Me.frameSourceCode.Text = "Source Code"
        '
        'rbNoSourceCode
        '
        Me.rbNoSourceCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbNoSourceCode.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbNoSourceCode.Location = New System.Drawing.Point(12, 88)
        Me.rbNoSourceCode.Name = "rbNoSourceCode"
        Me.rbNoSourceCode.Size = New System.Drawing.Size(453, 24)
        Me.rbNoSourceCode.TabIndex = 3
        Me.rbNoSourceCode.TabStop = True
        Me.rbNoSourceCode.Text = "Do not initialise"
        Me.rbNoSourceCode.UseVisualStyleBackColor = True
        '
        'rbRestoreSourceCode
        '
        Me.rbRestoreSourceCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbRestoreSourceCode.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbRestoreSourceCode.Location = New System.Drawing.Point(12, 60)
        Me.rbRestoreSourceCode.Name = "rbRestoreSourceCode"
        Me.rbRestoreSourceCode.Size = New System.Drawing.Size(453, 24)
        Me.rbRestoreSourceCode.TabIndex = 2
        Me.rbRestoreSourceCode.TabStop = True
        Me.rbRestoreSourceCode.Text = "Restore from project database"
        Me.rbRestoreSourceCode.UseVisualStyleBackColor = True
        '
        'rbRescanSourceCode
        '
        Me.rbRescanSourceCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbRescanSourceCode.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbRescanSourceCode.Location = New System.Drawing.Point(12, 32)
        Me.rbRescanSourceCode.Name = "rbRescanSourceCode"
        Me.rbRescanSourceCode.Size = New System.Drawing.Size(453, 24)
        Me.rbRescanSourceCode.TabIndex = 1
        Me.rbRescanSourceCode.TabStop = True
        Me.rbRescanSourceCode.Text = "Rescan"
        Me.rbRescanSourceCode.UseVisualStyleBackColor = True
        '
        'cbNextTime
        '
        Me.cbNextTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbNextTime.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.cbNextTime.Location = New System.Drawing.Point(20, 342)
        Me.cbNextTime.Name = "cbNextTime"
        Me.cbNextTime.Size = New System.Drawing.Size(453, 24)
        Me.cbNextTime.TabIndex = 3
        Me.cbNextTime.Text = "Show this dialog next time"
        Me.cbNextTime.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btOK.Location = New System.Drawing.Point(369, 374)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(112, 28)
        Me.btOK.TabIndex = 4
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btHelp
        '
        Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btHelp.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btHelp.Location = New System.Drawing.Point(12, 374)
        Me.btHelp.Name = "btHelp"
        Me.btHelp.Size = New System.Drawing.Size(112, 28)
        Me.btHelp.TabIndex = 5
        Me.btHelp.Text = "Help"
        Me.btHelp.UseVisualStyleBackColor = True
        '
        'frmProjectReopened
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(489, 411)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.cbNextTime)
        Me.Controls.Add(Me.frameSourceCode)
        Me.Controls.Add(Me.frameControls)
        Me.Controls.Add(Me.lblTitle)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Project_Selected_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProjectReopened"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Project selected"
        Me.frameControls.ResumeLayout(False)
        Me.panelScanMode.ResumeLayout(False)
        Me.frameSourceCode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents frameControls As System.Windows.Forms.GroupBox
    Friend WithEvents rbNoControls As System.Windows.Forms.RadioButton
    Friend WithEvents rbRestoreControls As System.Windows.Forms.RadioButton
    Friend WithEvents rbRescanControls As System.Windows.Forms.RadioButton
    Friend WithEvents frameSourceCode As System.Windows.Forms.GroupBox
    Friend WithEvents rbNoSourceCode As System.Windows.Forms.RadioButton
    Friend WithEvents rbRestoreSourceCode As System.Windows.Forms.RadioButton
    Friend WithEvents rbRescanSourceCode As System.Windows.Forms.RadioButton
    Friend WithEvents cbNextTime As System.Windows.Forms.CheckBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents panelScanMode As System.Windows.Forms.Panel
    Friend WithEvents rbViaDesigner As System.Windows.Forms.RadioButton
    Friend WithEvents rbViaSource As System.Windows.Forms.RadioButton
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
