<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRescanProject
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cbDontShowInFuture As System.Windows.Forms.CheckBox
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblProjectName As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btRescan As System.Windows.Forms.Button
    Friend WithEvents btChangeProject As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRescanProject))
        Me.cbDontShowInFuture = New System.Windows.Forms.CheckBox()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblProjectName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btRescan = New System.Windows.Forms.Button()
        Me.btChangeProject = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbDontShowInFuture
        '
        Me.cbDontShowInFuture.AccessibleDescription = ""
        Me.cbDontShowInFuture.AccessibleName = ""
        Me.cbDontShowInFuture.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.cbDontShowInFuture, "")
        Me.HelpProvider1.SetHelpString(Me.cbDontShowInFuture, "")
        Me.cbDontShowInFuture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbDontShowInFuture.Location = New System.Drawing.Point(207, 291)
        Me.cbDontShowInFuture.Name = "cbDontShowInFuture"
        Me.HelpProvider1.SetShowHelp(Me.cbDontShowInFuture, False)
        Me.cbDontShowInFuture.Size = New System.Drawing.Size(356, 18)
        Me.cbDontShowInFuture.TabIndex = 11
        Me.cbDontShowInFuture.Text = "Don't show this dialog in future"
        '
        'btClose
        '
        Me.btClose.AccessibleDescription = ""
        Me.btClose.AccessibleName = ""
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btClose, "")
        Me.HelpProvider1.SetHelpString(Me.btClose, "")
        Me.btClose.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btClose.Location = New System.Drawing.Point(473, 253)
        Me.btClose.Name = "btClose"
        Me.HelpProvider1.SetShowHelp(Me.btClose, False)
        Me.btClose.Size = New System.Drawing.Size(90, 28)
        Me.btClose.TabIndex = 10
        Me.btClose.Text = "Close"
        '
        'btHelp
        '
        Me.btHelp.AccessibleDescription = ""
        Me.btHelp.AccessibleName = ""
        Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(207, 253)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(90, 28)
        Me.btHelp.TabIndex = 9
        Me.btHelp.Text = "Help"
        '
        'Panel1
        '
        Me.Panel1.AccessibleDescription = ""
        Me.Panel1.AccessibleName = ""
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Info
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lblProjectName)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel1, "")
        Me.HelpProvider1.SetHelpString(Me.Panel1, "")
        Me.Panel1.Location = New System.Drawing.Point(7, 7)
        Me.Panel1.Name = "Panel1"
        Me.HelpProvider1.SetShowHelp(Me.Panel1, False)
        Me.Panel1.Size = New System.Drawing.Size(193, 302)
        Me.Panel1.TabIndex = 8
        '
        'PictureBox1
        '
        Me.PictureBox1.AccessibleDescription = ""
        Me.PictureBox1.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.PictureBox1, "")
        Me.HelpProvider1.SetHelpString(Me.PictureBox1, "")
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(7, 142)
        Me.PictureBox1.Name = "PictureBox1"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox1, False)
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = ""
        Me.Label4.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, "")
        Me.HelpProvider1.SetHelpString(Me.Label4, "")
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(7, 163)
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, False)
        Me.Label4.Size = New System.Drawing.Size(176, 87)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "You can rescan the project at any time using the rescan button on the toolbar at " & _
            "the top of the Multi-Language Add-In's window."
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = ""
        Me.Label3.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, "")
        Me.HelpProvider1.SetHelpString(Me.Label3, "")
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(7, 80)
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, False)
        Me.Label3.Size = New System.Drawing.Size(176, 59)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Select ""Rescan"" to rescan the controls and the source code of the current project" & _
            " for strings."
        '
        'lblProjectName
        '
        Me.lblProjectName.AccessibleDescription = ""
        Me.lblProjectName.AccessibleName = ""
        Me.lblProjectName.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold)
        Me.HelpProvider1.SetHelpKeyword(Me.lblProjectName, "")
        Me.HelpProvider1.SetHelpString(Me.lblProjectName, "")
        Me.lblProjectName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblProjectName.Location = New System.Drawing.Point(7, 49)
        Me.lblProjectName.Name = "lblProjectName"
        Me.HelpProvider1.SetShowHelp(Me.lblProjectName, False)
        Me.lblProjectName.Size = New System.Drawing.Size(176, 24)
        Me.lblProjectName.TabIndex = 1
        Me.lblProjectName.Text = "Project1"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = ""
        Me.Label1.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, "")
        Me.HelpProvider1.SetHelpString(Me.Label1, "")
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(7, 10)
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, False)
        Me.Label1.Size = New System.Drawing.Size(176, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The current project is"
        '
        'lblTitle
        '
        Me.lblTitle.AccessibleDescription = ""
        Me.lblTitle.AccessibleName = ""
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.lblTitle, "")
        Me.HelpProvider1.SetHelpString(Me.lblTitle, "")
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(207, 7)
        Me.lblTitle.Name = "lblTitle"
        Me.HelpProvider1.SetShowHelp(Me.lblTitle, False)
        Me.lblTitle.Size = New System.Drawing.Size(356, 35)
        Me.lblTitle.TabIndex = 7
        Me.lblTitle.Text = "Rescan Project"
        '
        'btRescan
        '
        Me.btRescan.AccessibleDescription = ""
        Me.btRescan.AccessibleName = ""
        Me.btRescan.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.btRescan, "")
        Me.HelpProvider1.SetHelpString(Me.btRescan, "")
        Me.btRescan.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btRescan.Location = New System.Drawing.Point(207, 69)
        Me.btRescan.Name = "btRescan"
        Me.HelpProvider1.SetShowHelp(Me.btRescan, False)
        Me.btRescan.Size = New System.Drawing.Size(356, 52)
        Me.btRescan.TabIndex = 12
        Me.btRescan.Text = "Rescan"
        '
        'btChangeProject
        '
        Me.btChangeProject.AccessibleDescription = ""
        Me.btChangeProject.AccessibleName = ""
        Me.btChangeProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.btChangeProject, "")
        Me.HelpProvider1.SetHelpString(Me.btChangeProject, "")
        Me.btChangeProject.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btChangeProject.Location = New System.Drawing.Point(207, 146)
        Me.btChangeProject.Name = "btChangeProject"
        Me.HelpProvider1.SetShowHelp(Me.btChangeProject, False)
        Me.btChangeProject.Size = New System.Drawing.Size(356, 52)
        Me.btChangeProject.TabIndex = 13
        Me.btChangeProject.Text = "Change Project"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'frmRescanProject
        '
        Me.AccessibleDescription = ""
        Me.AccessibleName = ""
        Me.ClientSize = New System.Drawing.Size(569, 315)
        Me.Controls.Add(Me.btChangeProject)
        Me.Controls.Add(Me.btRescan)
        Me.Controls.Add(Me.cbDontShowInFuture)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblTitle)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Rescan_Project_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRescanProject"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Multi-Language Support"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
