<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmRemoveLanguage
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btYes As System.Windows.Forms.Button
    Friend WithEvents btNo As System.Windows.Forms.Button
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents gbProjects As System.Windows.Forms.GroupBox
    Friend WithEvents rbAllProjects As System.Windows.Forms.RadioButton
    Friend WithEvents rbSingleProject As System.Windows.Forms.RadioButton
    Friend WithEvents lbProjectNames As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRemoveLanguage))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btYes = New System.Windows.Forms.Button()
        Me.btNo = New System.Windows.Forms.Button()
        Me.btHelp = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.gbProjects = New System.Windows.Forms.GroupBox()
        Me.lbProjectNames = New System.Windows.Forms.Label()
        Me.rbAllProjects = New System.Windows.Forms.RadioButton()
        Me.rbSingleProject = New System.Windows.Forms.RadioButton()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbProjects.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = ""
        Me.Label1.AccessibleName = ""
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, "")
        Me.HelpProvider1.SetHelpString(Me.Label1, "")
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(10, 7)
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, False)
        Me.Label1.Size = New System.Drawing.Size(497, 35)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Permanently Remove Language"
        '
        'lblLanguage
        '
        Me.lblLanguage.AccessibleDescription = ""
        Me.lblLanguage.AccessibleName = ""
        Me.lblLanguage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.lblLanguage.ForeColor = System.Drawing.Color.Red
        Me.HelpProvider1.SetHelpKeyword(Me.lblLanguage, "")
        Me.HelpProvider1.SetHelpString(Me.lblLanguage, "")
        Me.lblLanguage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblLanguage.Location = New System.Drawing.Point(10, 42)
        Me.lblLanguage.Name = "lblLanguage"
        Me.HelpProvider1.SetShowHelp(Me.lblLanguage, False)
        Me.lblLanguage.Size = New System.Drawing.Size(543, 38)
        Me.lblLanguage.TabIndex = 1
        Me.lblLanguage.Text = "<Language>"
        '
        'PictureBox1
        '
        Me.PictureBox1.AccessibleDescription = ""
        Me.PictureBox1.AccessibleName = ""
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.PictureBox1, "")
        Me.HelpProvider1.SetHelpString(Me.PictureBox1, "")
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(523, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox1, False)
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = ""
        Me.Label3.AccessibleName = ""
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, "")
        Me.HelpProvider1.SetHelpString(Me.Label3, "")
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(327, 214)
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, False)
        Me.Label3.Size = New System.Drawing.Size(216, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Do you really want to remove this language?"
        '
        'btYes
        '
        Me.btYes.AccessibleDescription = ""
        Me.btYes.AccessibleName = ""
        Me.btYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.HelpProvider1.SetHelpKeyword(Me.btYes, "")
        Me.HelpProvider1.SetHelpString(Me.btYes, "")
        Me.btYes.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btYes.Location = New System.Drawing.Point(447, 238)
        Me.btYes.Name = "btYes"
        Me.HelpProvider1.SetShowHelp(Me.btYes, False)
        Me.btYes.Size = New System.Drawing.Size(110, 28)
        Me.btYes.TabIndex = 4
        Me.btYes.Text = "Yes"
        '
        'btNo
        '
        Me.btNo.AccessibleDescription = ""
        Me.btNo.AccessibleName = ""
        Me.btNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.HelpProvider1.SetHelpKeyword(Me.btNo, "")
        Me.HelpProvider1.SetHelpString(Me.btNo, "")
        Me.btNo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btNo.Location = New System.Drawing.Point(327, 238)
        Me.btNo.Name = "btNo"
        Me.HelpProvider1.SetShowHelp(Me.btNo, False)
        Me.btNo.Size = New System.Drawing.Size(110, 28)
        Me.btNo.TabIndex = 5
        Me.btNo.Text = "No"
        '
        'btHelp
        '
        Me.btHelp.AccessibleDescription = ""
        Me.btHelp.AccessibleName = ""
        Me.btHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, "")
        Me.HelpProvider1.SetHelpString(Me.btHelp, "")
        Me.btHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btHelp.Location = New System.Drawing.Point(7, 238)
        Me.btHelp.Name = "btHelp"
        Me.HelpProvider1.SetShowHelp(Me.btHelp, False)
        Me.btHelp.Size = New System.Drawing.Size(110, 28)
        Me.btHelp.TabIndex = 6
        Me.btHelp.Text = "Help"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'gbProjects
        '
        Me.gbProjects.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbProjects.Controls.Add(Me.lbProjectNames)
        Me.gbProjects.Controls.Add(Me.rbAllProjects)
        Me.gbProjects.Controls.Add(Me.rbSingleProject)
        Me.gbProjects.Location = New System.Drawing.Point(15, 78)
        Me.gbProjects.Name = "gbProjects"
        Me.gbProjects.Size = New System.Drawing.Size(272, 148)
        Me.gbProjects.TabIndex = 7
        Me.gbProjects.TabStop = False
        '
        'lbProjectNames
        '
        Me.lbProjectNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbProjectNames.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbProjectNames.Location = New System.Drawing.Point(6, 61)
        Me.lbProjectNames.Name = "lbProjectNames"
        Me.lbProjectNames.Size = New System.Drawing.Size(260, 80)
        Me.lbProjectNames.TabIndex = 2
        '
        'rbAllProjects
        '
        Me.rbAllProjects.Location = New System.Drawing.Point(6, 38)
        Me.rbAllProjects.Name = "rbAllProjects"
        Me.rbAllProjects.Size = New System.Drawing.Size(260, 20)
        Me.rbAllProjects.TabIndex = 1
        Me.rbAllProjects.TabStop = True
        Me.rbAllProjects.Text = "All projects"
        Me.rbAllProjects.UseVisualStyleBackColor = True
        '
        'rbSingleProject
        '
        Me.rbSingleProject.Location = New System.Drawing.Point(6, 12)
        Me.rbSingleProject.Name = "rbSingleProject"
        Me.rbSingleProject.Size = New System.Drawing.Size(260, 20)
        Me.rbSingleProject.TabIndex = 0
        Me.rbSingleProject.TabStop = True
        Me.rbSingleProject.Text = "Current project"
        Me.rbSingleProject.UseVisualStyleBackColor = True
        '
        'frmRemoveLanguage
        '
        Me.AcceptButton = Me.btYes
        Me.AccessibleDescription = ""
        Me.AccessibleName = ""
        Me.CancelButton = Me.btNo
        Me.ClientSize = New System.Drawing.Size(563, 273)
        Me.Controls.Add(Me.gbProjects)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btNo)
        Me.Controls.Add(Me.btYes)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblLanguage)
        Me.Controls.Add(Me.Label1)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Remove_Language_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRemoveLanguage"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Remove Language"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbProjects.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
